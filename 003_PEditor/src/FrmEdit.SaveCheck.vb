' Checks the program being edited before it is saved and, when every check passes, writes a few
' header values back into g_PgmData1. SaveCheck reads limits from g_PrgInit.PrgInit, formats and
' alarm flags from g_PgmData1.HedDBInf, the step grid g_PgmData1.str_Data and several form
' controls. It runs its checks in a fixed order: alarm limits, step count, per-step values and
' combinations, total time, repeat counts, memo, program name, then start values. The first
' failing check shows a localized message box and returns False, and the checks after it never
' run. The memo, exit targets and start values are stored into g_PgmData1.DataIdxInf along the
' way, and out-of-range start values in modes 0 and 1 are replaced in the controls themselves. Any
' exception, such as a step cell that is not a number, is shown as its message and also yields
' False.
Partial Public Class FrmEdit
    Inherits System.Windows.Forms.Form


    '***************************************************************************************
    '* Function   : 保存時の条件をチェックする
    '* Argument   : None
    '* Return     : 正常   ... True
    '*            : 異常   ... False
    '***************************************************************************************
    Private Function SaveCheck() As Boolean

        ' Declared outside the Try so it keeps the number of the last used step for the whole
        ' function. It stays 0 when every row from 1 to 99 is empty, and the step-count check
        ' further down rejects that.
        Dim lngGetStepCnt As Integer = 0
        Try

            '***** 変数定義 *****
            Dim blnGetPress As Boolean = False
            ' Decides whether the pressure alarm controls are validated. The scan of used steps
            ' below sets it.
            Dim blnGetWallTempErr As Boolean = False
            ' Temperature limits are taken from the configuration unchanged. The humidity and
            ' pressure limits below are first passed through GetRoundDownVal with the header's
            ' format value for that quantity, so comparisons and messages use the value
            ' GetRoundDownVal returns rather than the raw configuration number.
            Dim sngTempMax As Single = g_PrgInit.PrgInit.lngTempMax
            Dim sngTempMin As Single = g_PrgInit.PrgInit.lngTempMin
            ' The Warn bounds limit what the alarm controls may hold. The plain bounds are the
            ' ones that step values and start values are checked against, after the enabled alarm
            ' settings have narrowed them.
            Dim sngWarnTempMax As Single = g_PrgInit.PrgInit.sngWarnTempMax
            Dim sngWarnTempMin As Single = g_PrgInit.PrgInit.sngWarnTempMin
            ' Humidity values use lngHumiFormat and pressure values use lngPressFormat, both for
            ' this conversion and later when the bounds are formatted into error messages.
            Dim sngHumiMax As Single = CSng(GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMax, g_PgmData1.HedDBInf.lngHumiFormat))
            Dim sngHumiMin As Single = CSng(GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMin, g_PgmData1.HedDBInf.lngHumiFormat))
            Dim sngWarnHumiMax As Single = CSng(GetRoundDownVal(g_PrgInit.PrgInit.lngWarnHumiMax, g_PgmData1.HedDBInf.lngHumiFormat))
            Dim sngWarnHumiMin As Single = CSng(GetRoundDownVal(g_PrgInit.PrgInit.lngWarnHumiMin, g_PgmData1.HedDBInf.lngHumiFormat))
            Dim sngPressMax As Single = CSng(GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData1.HedDBInf.lngPressFormat))
            Dim sngPressMin As Single = CSng(GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData1.HedDBInf.lngPressFormat))
            Dim sngWarnPressMax As Single = CSng(GetRoundDownVal(g_PrgInit.PrgInit.lngWarnPressMax, g_PgmData1.HedDBInf.lngPressFormat))
            Dim sngWarnPressMin As Single = CSng(GetRoundDownVal(g_PrgInit.PrgInit.lngWarnPressMin, g_PgmData1.HedDBInf.lngPressFormat))

            '***** 使用するステップ数をカウント *****
            For CaseCnt As Integer = 99 To 1 Step -1
                ' Rows are scanned from 99 down to 1, and columns 1 to 28 of each row. The first
                ' row found with any non-empty cell is taken as the last used step. For example,
                ' if row 5 has a value and rows 6 to 99 are empty, lngGetStepCnt becomes 5, and
                ' rows 1 to 4 are then checked as used steps even if some of them are blank.
                For lngStepCnt As Integer = 1 To 28 'ADD 2016/09/01
                    If g_PgmData1.str_Data(CaseCnt, lngStepCnt) <> "" Then
                        lngGetStepCnt = CaseCnt
                        ' This leaves only the column loop. The outer loop is stopped by the test
                        ' just below once a row has been found.
                        Exit For
                    End If
                Next
                ' Once a used row is found, the row loop ends, so lower rows are never looked at
                ' for the count.
                If lngGetStepCnt > 0 Then
                    Exit For
                End If
            Next

            '項目有効判定
            If g_PrgInit.PrgInit.lngPrgDataType = 0 Then
                ' For configuration types 0, 5 and 3 with lngHumi equal to 1, blnGetPress is set.
                ' That flag alone decides whether the humidity alarm controls are validated
                ' further down.
                If g_PrgInit.PrgInit.lngType = 0 OrElse g_PrgInit.PrgInit.lngType = 5 OrElse g_PrgInit.PrgInit.lngType = 3 Then
                    If g_PrgInit.PrgInit.lngHumi = 1 Then
                        blnGetPress = True
                    End If
                End If

                '項目有効判定
                For lngStepCnt As Integer = 1 To lngGetStepCnt
                    ' For types 1 and 3 with lngPress equal to 1, finding any used step whose
                    ' PressCtrl is the USUALCTRL text or empty turns on the pressure alarm checks.
                    ' With no used steps the loop body never runs, and the flag stays False.
                    If g_PrgInit.PrgInit.lngType = 1 OrElse g_PrgInit.PrgInit.lngType = 3 Then
                        If g_PrgInit.PrgInit.lngPress = 1 Then
                            ' PressCtrl is compared with localized text from rm, so a cell matches
                            ' only if it holds exactly the string rm returns for USUALCTRL in the
                            ' current language.
                            If g_PgmData1.str_Data(lngStepCnt, enmPGDATA.PressCtrl) = rm.getString("USUALCTRL") OrElse g_PgmData1.str_Data(lngStepCnt, enmPGDATA.PressCtrl) = "" Then
                                blnGetWallTempErr = True
                            End If
                        End If
                    End If
                    ' The first matching step is enough, so the scan stops there.
                    If blnGetWallTempErr Then
                        Exit For
                    End If
                Next

                '****** Upper・Lower温度の値が、Upper・Lower温湿度入力可能テーブル設定範囲内かチェック *****
                If g_PgmData1.HedDBInf.blnWarnMax(0) = True AndAlso g_PgmData1.HedDBInf.blnWarnMin(0) = True Then
                    ' With both temperature alarms enabled, the lower alarm may not exceed the
                    ' upper one; equal values pass. Index 0 of blnWarnMax and blnWarnMin means
                    ' temperature here and in the narrowing below, index 1 humidity, and index 6
                    ' pressure.
                    If Me.NUD_WarnTempMin.Value > Me.NUD_WarnTempMax.Value Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("T_SET_WARNTEMP_ERR") & vbCrLf & rm.getString("T_SET_ERR2")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        SaveCheck = False
                        Exit Function
                    End If
                End If

                '上限警報値入力あり時
                If g_PgmData1.HedDBInf.blnWarnMax(0) = True Then
                    ' The upper alarm must lie inside the Warn bounds, inclusive at both ends. For
                    ' example, with Warn bounds of -40 to 150, an upper alarm of 160 fails, and
                    ' the message shows both bounds formatted with the header's temperature
                    ' format.
                    If (sngWarnTempMax < Me.NUD_WarnTempMax.Value) OrElse (Me.NUD_WarnTempMax.Value < sngWarnTempMin) Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNTEMPABS") & " " & rm.getString("UPPER") & " " & rm.getString("T_RANGE_ERR")) & vbCrLf & vbCrLf & MsgStrAdjustment(rm.getString("READ_TEMP") & "：" & GetRoundDownVal(sngWarnTempMin, g_PgmData1.HedDBInf.lngTempFormat).ToString(g_PgmData1.HedDBInf.strTempFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(sngWarnTempMax, g_PgmData1.HedDBInf.lngTempFormat).ToString(g_PgmData1.HedDBInf.strTempFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        SaveCheck = False
                        Exit Function
                    End If
                End If

                '下限警報値入力あり時
                If g_PgmData1.HedDBInf.blnWarnMin(0) = True Then
                    ' The lower alarm is held to the same inclusive Warn bounds, not to the upper
                    ' alarm value. The ordering of the two alarms is handled only by the paired
                    ' check above, and only when both are enabled.
                    If (Me.NUD_WarnTempMin.Value < sngWarnTempMin) OrElse (sngWarnTempMax < Me.NUD_WarnTempMin.Value) Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNTEMPABS") & " " & rm.getString("LOWER") & " " & rm.getString("T_RANGE_ERR")) & vbCrLf & vbCrLf & MsgStrAdjustment(rm.getString("READ_TEMP") & "：" & GetRoundDownVal(sngWarnTempMin, g_PgmData1.HedDBInf.lngTempFormat).ToString(g_PgmData1.HedDBInf.strTempFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(sngWarnTempMax, g_PgmData1.HedDBInf.lngTempFormat).ToString(g_PgmData1.HedDBInf.strTempFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        SaveCheck = False
                        Exit Function
                    End If
                End If

                ' Humidity alarm checks follow the same three steps as temperature: ordering
                ' first, then the upper alarm, then the lower alarm. They are gated by blnGetPress
                ' rather than by the humidity alarm flags alone.
                If blnGetPress = True Then
                    If g_PgmData1.HedDBInf.blnWarnMax(1) = True AndAlso g_PgmData1.HedDBInf.blnWarnMin(1) = True Then
                        If Me.NUD_WarnHumiMin.Value > Me.NUD_WarnHumiMax.Value Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_SET_WARNHUMI_ERR") & vbCrLf & rm.getString("T_SET_ERR2")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If

                    '上限設定値入力あり時
                    If g_PgmData1.HedDBInf.blnWarnMax(1) = True Then
                        ' The humidity Warn bounds here are the values after GetRoundDownVal. The
                        ' message shows them passed through GetRoundDownVal again with
                        ' strHumiFormat.
                        If (sngWarnHumiMax < Me.NUD_WarnHumiMax.Value) OrElse (Me.NUD_WarnHumiMax.Value < sngWarnHumiMin) Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNHUMIABS") & " " & rm.getString("UPPER") & " " & rm.getString("T_RANGE_ERR")) & vbCrLf & vbCrLf & MsgStrAdjustment(rm.getString("READ_HUMI") & "：" & GetRoundDownVal(sngWarnHumiMin, g_PgmData1.HedDBInf.lngHumiFormat).ToString(g_PgmData1.HedDBInf.strHumiFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(sngWarnHumiMax, g_PgmData1.HedDBInf.lngHumiFormat).ToString(g_PgmData1.HedDBInf.strHumiFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If

                    '下限設定値入力あり時
                    If g_PgmData1.HedDBInf.blnWarnMin(1) = True Then
                        If (Me.NUD_WarnHumiMin.Value < sngWarnHumiMin) OrElse (sngWarnHumiMax < Me.NUD_WarnHumiMin.Value) Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNHUMIABS") & " " & rm.getString("LOWER") & " " & rm.getString("T_RANGE_ERR")) & vbCrLf & vbCrLf & MsgStrAdjustment(rm.getString("READ_HUMI") & "：" & GetRoundDownVal(sngWarnHumiMin, g_PgmData1.HedDBInf.lngHumiFormat).ToString(g_PgmData1.HedDBInf.strHumiFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(sngWarnHumiMax, g_PgmData1.HedDBInf.lngHumiFormat).ToString(g_PgmData1.HedDBInf.strHumiFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If
                End If

                '機器種別が「温度・湿度制御」以外の場合で、かつ圧力センサが「OFF」以外の時
                If blnGetWallTempErr Then
                    ' Pressure alarm checks use index 6 and run only when the step scan set
                    ' blnGetWallTempErr. For other configuration types, or when no step uses
                    ' USUALCTRL or an empty PressCtrl, these controls are not validated here.
                    If g_PgmData1.HedDBInf.blnWarnMax(6) = True AndAlso g_PgmData1.HedDBInf.blnWarnMin(6) = True Then
                        If Me.NUD_WarnPressMin.Value > Me.NUD_WarnPressMax.Value Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_SET_WARNPRESS_ERR") & vbCrLf & rm.getString("T_SET_ERR2")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If

                    '上限設定値入力あり時
                    If g_PgmData1.HedDBInf.blnWarnMax(6) = True Then
                        ' The upper pressure alarm must lie inside the pressure Warn bounds,
                        ' inclusive at both ends.
                        If (sngWarnPressMax < Me.NUD_WarnPressMax.Value) OrElse (Me.NUD_WarnPressMax.Value < sngWarnPressMin) Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNPRESSABS") & " " & rm.getString("UPPER") & " " & rm.getString("T_RANGE_ERR")) & vbCrLf & vbCrLf & MsgStrAdjustment(rm.getString("READ_PRESS") & "：" & GetRoundDownVal(sngWarnPressMin, g_PgmData1.HedDBInf.lngPressFormat).ToString(g_PgmData1.HedDBInf.strPressFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(sngWarnPressMax, g_PgmData1.HedDBInf.lngPressFormat).ToString(g_PgmData1.HedDBInf.strPressFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If

                    '下限設定値入力あり時
                    If g_PgmData1.HedDBInf.blnWarnMin(6) = True Then
                        ' The lower pressure alarm is held to the same inclusive Warn bounds as
                        ' the upper one.
                        If (Me.NUD_WarnPressMin.Value < sngWarnPressMin) OrElse (sngWarnPressMax < Me.NUD_WarnPressMin.Value) Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNPRESSABS") & " " & rm.getString("LOWER") & " " & rm.getString("T_RANGE_ERR")) & vbCrLf & vbCrLf & MsgStrAdjustment(rm.getString("READ_PRESS") & "：" & GetRoundDownVal(sngWarnPressMin, g_PgmData1.HedDBInf.lngPressFormat).ToString(g_PgmData1.HedDBInf.strPressFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(sngWarnPressMax, g_PgmData1.HedDBInf.lngPressFormat).ToString(g_PgmData1.HedDBInf.strPressFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If
                End If
            End If

            'ADD 2016/09/01
            '********************************************
            '* ステップ数が0以下である
            '********************************************
            If lngGetStepCnt < 1 Then
                ' An all-empty program is rejected here, after the alarm checks. Alarm errors are
                ' therefore reported first, even when no step is filled in.
                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_NOT")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                SaveCheck = False
                Exit Function
            End If
            '***** ADD END 2016/09/01 *****

            '***** その他設定 *****
            Dim lngTempMax As Single            '上限温度
            '読出温度＞設定温度の場合
            If g_PgmData1.HedDBInf.blnWarnMax(0) Then
                ' With the upper alarm enabled, the upper temperature limit is the smaller of the
                ' configured maximum and the alarm value. For example, a maximum of 100 with an
                ' upper alarm of 80 gives 80; with the alarm disabled it stays 100. Steps and the
                ' start temperature are checked against this narrowed value.
                lngTempMax = If(Convert.ToSingle(Me.NUD_WarnTempMax.Value) > sngTempMax, sngTempMax, Me.NUD_WarnTempMax.Value)

            Else
                lngTempMax = sngTempMax
            End If

            Dim lngTempMin As Single            '下限温度
            '読出温度＜設定温度の場合
            If g_PgmData1.HedDBInf.blnWarnMin(0) Then
                ' The lower limit takes the larger of the configured minimum and the lower alarm,
                ' so enabling an alarm can only shrink the usable range. For example, a minimum of
                ' -40 with a lower alarm of -20 gives -20.
                lngTempMin = If(Convert.ToSingle(Me.NUD_WarnTempMin.Value) > sngTempMin, Me.NUD_WarnTempMin.Value, sngTempMin)
            Else
                lngTempMin = sngTempMin
            End If

            ' This limit is held as Single, like the temperature and pressure limits. The value
            ' that steps are compared against, and that the messages show, therefore keeps any
            ' fractional part.
            Dim lngHumiMax As Single              '上限湿度
            If g_PgmData1.HedDBInf.blnWarnMax(1) Then
                ' Humidity narrowing starts from the value GetRoundDownVal returned, so the result
                ' is the smaller of that maximum and the upper humidity alarm.
                lngHumiMax = If(Convert.ToSingle(Me.NUD_WarnHumiMax.Value) > sngHumiMax, sngHumiMax, Me.NUD_WarnHumiMax.Value)
            Else
                lngHumiMax = sngHumiMax
            End If

            Dim lngHumiMin As Single              '下限湿度
            If g_PgmData1.HedDBInf.blnWarnMin(1) Then
                ' The lower humidity limit is the larger of the converted minimum and the lower
                ' humidity alarm, when that alarm is enabled.
                lngHumiMin = If(Convert.ToSingle(Me.NUD_WarnHumiMin.Value) > sngHumiMin, Me.NUD_WarnHumiMin.Value, sngHumiMin)
            Else
                lngHumiMin = sngHumiMin
            End If

            Dim lngPressMax As Single              '上限圧力
            If g_PgmData1.HedDBInf.blnWarnMax(6) Then
                ' Pressure narrowing works the same way with index 6. These values bound the
                ' per-step pressure and the start pressure.
                lngPressMax = If(Convert.ToSingle(Me.NUD_WarnPressMax.Value) > sngPressMax, sngPressMax, Me.NUD_WarnPressMax.Value)
            Else
                lngPressMax = sngPressMax
            End If

            Dim lngPressMin As Single              '下限圧力
            If g_PgmData1.HedDBInf.blnWarnMin(6) Then
                lngPressMin = If(Convert.ToSingle(Me.NUD_WarnPressMin.Value) > sngPressMin, Me.NUD_WarnPressMin.Value, sngPressMin)
            Else
                lngPressMin = sngPressMin
            End If

            '***** 数値入力から６項目が有効かチェック *****
            For lngStepCnt As Integer = 1 To lngGetStepCnt
                '温度の入力されているステップがあるかどうかチェック
                If g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Temp) = "" Then
                    ' Every used step must have something in the temperature column. The NAS text
                    ' or NOTHING counts as filled here; it only makes the temperature unset for
                    ' the checks below. The step number in the message is the row index.
                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_OP_TEMP")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    SaveCheck = False
                    Exit Function

                End If

                Dim blnGetTempSet As Boolean
                ' A value counts as set only when it is not empty, not the literal NOTHING and not
                ' the localized NAS text. The three flags that follow also require their quantity
                ' to be enabled in the configuration, so a value in a disabled column is treated
                ' as unset.
                If g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Temp) <> rm.getString("NAS") AndAlso g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Temp) <> "NOTHING" _
                        AndAlso g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Temp) <> "" Then
                    blnGetTempSet = True
                Else
                    blnGetTempSet = False
                End If

                Dim blnGetHumiSetting As Boolean
                ' Humidity counts as set only when lngHumi is 1.
                If (g_PrgInit.PrgInit.lngHumi = 1) AndAlso (g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Humi) <> rm.getString("NAS") AndAlso g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Humi) <> "NOTHING" _
                        AndAlso g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Humi) <> "") Then
                    blnGetHumiSetting = True
                Else
                    blnGetHumiSetting = False
                End If

                Dim blnGetPressSetting As Boolean
                ' Pressure counts as set only when lngPress is 1.
                If (g_PrgInit.PrgInit.lngPress = 1) AndAlso (g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Press) <> rm.getString("NAS") AndAlso g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Press) <> "NOTHING" _
                    AndAlso g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Press) <> "") Then
                    blnGetPressSetting = True
                Else
                    blnGetPressSetting = False
                End If

                Dim blnGetWallTempSet As Boolean
                ' Wall temperature counts as set only when lngWallTemp is 1.
                If (g_PrgInit.PrgInit.lngWallTemp = 1) AndAlso (g_PgmData1.str_Data(lngStepCnt, enmPGDATA.WallTemp) <> rm.getString("NAS") AndAlso g_PgmData1.str_Data(lngStepCnt, enmPGDATA.WallTemp) <> "NOTHING" _
                    AndAlso g_PgmData1.str_Data(lngStepCnt, enmPGDATA.WallTemp) <> "") Then
                    blnGetWallTempSet = True
                Else
                    blnGetWallTempSet = False
                End If

                '温度
                If g_PrgInit.PrgInit.lngPrgDataType = 0 Then
                    ' Numeric range checks on step values run only for data type 0. For other data
                    ' types the step values are not compared with limits, though the combination
                    ' checks below still run.
                    If blnGetTempSet = True Then
                        '入力デ?タがシステム設定上下限温度内に収まっているか
                        If ((CType(g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Temp), Single) < lngTempMin) OrElse (lngTempMax < CType(g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Temp), Single))) Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_TEMP_ERR")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt & vbCrLf & rm.getString("T_STEP_ERR2_1") & rm.getString("TEMP") & rm.getString("T_STEP_ERR2_2") & rm.getString("TEMP") & rm.getString("T_STEP_ERR2_3") & vbCrLf & vbCrLf & MsgStrAdjustment(rm.getString("READ_TEMP") & "：" & GetRoundDownVal(lngTempMin, g_PgmData1.HedDBInf.lngTempFormat).ToString(g_PgmData1.HedDBInf.strTempFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(lngTempMax, g_PgmData1.HedDBInf.lngTempFormat).ToString(g_PgmData1.HedDBInf.strTempFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If

                    '湿度
                    If g_PrgInit.PrgInit.lngType <> 1 Then
                        If blnGetHumiSetting = True Then
                            ' Humidity is range-checked for every configuration type except 1,
                            ' against the narrowed humidity limits.
                            If ((CType(g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Humi), Single) < lngHumiMin) OrElse (lngHumiMax < CType(g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Humi), Single))) Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_HUMI_ERR")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt & vbCrLf & rm.getString("T_STEP_ERR2_1") & rm.getString("HUMI") & rm.getString("T_STEP_ERR2_2") & rm.getString("HUMI") & rm.getString("T_STEP_ERR2_3") & vbCrLf & vbCrLf & MsgStrAdjustment(rm.getString("READ_HUMI") & "：" & GetRoundDownVal(lngHumiMin, g_PgmData1.HedDBInf.lngHumiFormat).ToString(g_PgmData1.HedDBInf.strHumiFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(lngHumiMax, g_PgmData1.HedDBInf.lngHumiFormat).ToString(g_PgmData1.HedDBInf.strHumiFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                SaveCheck = False
                                Exit Function
                            End If
                        End If
                    End If

                    If g_PrgInit.PrgInit.lngType <> 0 And g_PrgInit.PrgInit.lngType <> 5 Then
                        '圧力
                        If blnGetPressSetting = True Then
                            ' Pressure is range-checked for type 3 in all cases. For type 1 it is
                            ' checked only when PressCtrl is none of OFF_F, AIREXPOSURE, VACUUMING
                            ' or INERT. Types 0 and 5 never reach this point because of the test
                            ' above.
                            If (g_PrgInit.PrgInit.lngType = 1 AndAlso g_PgmData1.str_Data(lngStepCnt, enmPGDATA.PressCtrl) <> rm.getString("OFF_F") _
                                    AndAlso g_PgmData1.str_Data(lngStepCnt, enmPGDATA.PressCtrl) <> rm.getString("AIREXPOSURE") _
                                    AndAlso g_PgmData1.str_Data(lngStepCnt, enmPGDATA.PressCtrl) <> rm.getString("VACUUMING") _
                                    AndAlso g_PgmData1.str_Data(lngStepCnt, enmPGDATA.PressCtrl) <> rm.getString("INERT")) OrElse g_PrgInit.PrgInit.lngType = 3 Then
                                If ((CType(g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Press), Single) < lngPressMin) OrElse (lngPressMax < CType(g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Press), Single))) Then
                                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_PRESS_ERR")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt & vbCrLf & rm.getString("T_STEP_ERR2_1") & rm.getString("PRESS") & rm.getString("T_STEP_ERR2_2") & rm.getString("PRESS") & rm.getString("T_STEP_ERR2_3") & vbCrLf & vbCrLf & MsgStrAdjustment(rm.getString("READ_PRESS") & "：" & GetRoundDownVal(lngPressMin, g_PgmData1.HedDBInf.lngPressFormat).ToString(g_PgmData1.HedDBInf.strPressFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(lngPressMax, g_PgmData1.HedDBInf.lngPressFormat).ToString(g_PgmData1.HedDBInf.strPressFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                    SaveCheck = False
                                    Exit Function
                                End If
                            End If
                        End If
                    End If
                End If


                '***** 数値入力から５項目が有効かチェック *****
                '*****  ステップ実行チェック *****
                'ADD 2016/09/01
                '全ての設定パラメータが無効-----その他の項目を設定しようとした瞬間、チェック爆弾の材料となる.
                If (blnGetTempSet = False) AndAlso (blnGetHumiSetting = False) AndAlso (blnGetPressSetting = False) AndAlso (blnGetWallTempSet = False) AndAlso (g_PrgInit.PrgInit.lngType <> 1) AndAlso (g_PrgInit.PrgInit.lngCompact <> 1) Then

                    If g_PrgInit.PrgInit.lngPress = 1 Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_ERROR_TEMP_PRESS_NON")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Else
                        MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_ERROR_TEMP_NON")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    End If

                    SaveCheck = False
                    Exit Function
                End If

                '温度なし、湿度のみ
                If blnGetTempSet = False AndAlso blnGetHumiSetting AndAlso blnGetPressSetting = False AndAlso blnGetWallTempSet = False Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_ERROR_HUM_TEMP_NON")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    SaveCheck = False
                    Exit Function
                End If

                '温度、湿度、圧力なし、壁温度のみ
                If blnGetTempSet = False AndAlso blnGetHumiSetting = False AndAlso blnGetPressSetting = False AndAlso blnGetWallTempSet Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_ERROR_WALL_TEMP_NON")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    SaveCheck = False
                    Exit Function
                End If

                'サンプル温度のチェック
                If blnGetTempSet = False AndAlso g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Sample) = rm.getString("ON_F") AndAlso blnGetHumiSetting = False Then
                    ' Pressure alone with Sample ON is rejected. Pressure with wall temperature is
                    ' not caught here; it is rejected later with the wall-temperature message.
                    If blnGetPressSetting AndAlso blnGetWallTempSet = False Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_ERROR_SAMPLE_TEMP_NON")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        SaveCheck = False
                        Exit Function
                    End If
                End If

                'サンプル温度のチェック UNISET_MINUSでは、不許可項目
                If g_PrgInit.PrgInit.lngPrgDataType = 0 Then
                    If blnGetTempSet Then

                        '温度入力あり 「サンプル」入力有り
                        If g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Sample) = rm.getString("ON_F") AndAlso blnGetHumiSetting AndAlso blnGetPressSetting = False AndAlso blnGetWallTempSet = False Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_SAMPLE_ERR")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If
                End If

                'サンプル温度のチェック UNISET_MINUSでは、不許可項目
                If g_PrgInit.PrgInit.lngPrgDataType = 0 Then
                    If blnGetTempSet Then
                        '温度入力あり 「サンプル」入力有り
                        If g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Sample) = rm.getString("ON_F") AndAlso blnGetHumiSetting = False AndAlso blnGetPressSetting AndAlso blnGetWallTempSet = False Then
                            ' Temperature with pressure alone under Sample ON has its own message.
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_SAMPLE_ERR1")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If
                End If

                'サンプル温度のチェック UNISET_MINUSでは、不許可項目
                If g_PrgInit.PrgInit.lngPrgDataType = 0 Then
                    If blnGetTempSet Then
                        '温度入力あり 「サンプル」入力有り
                        If g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Sample) = rm.getString("ON_F") AndAlso blnGetHumiSetting = False AndAlso blnGetPressSetting = False AndAlso blnGetWallTempSet Then
                            ' Temperature with wall temperature alone under Sample ON has its own
                            ' message.
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_SAMPLE_ERR2")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If
                End If

                If blnGetTempSet = False Then
                    ' Humidity with pressure, but without temperature or wall temperature, reuses
                    ' the humidity-alone message.
                    If blnGetHumiSetting AndAlso blnGetPressSetting AndAlso blnGetWallTempSet = False Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_ERROR_HUM_TEMP_NON")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        SaveCheck = False
                        Exit Function
                    End If
                End If

                If blnGetTempSet = False Then
                    ' Humidity with wall temperature, without temperature or pressure, also reuses
                    ' the humidity-alone message.
                    If blnGetHumiSetting AndAlso blnGetPressSetting = False Then
                        If blnGetWallTempSet Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_ERROR_HUM_TEMP_NON")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If
                End If

                ' Pressure with wall temperature, without temperature or humidity, reuses the
                ' wall-temperature message.
                If blnGetTempSet = False AndAlso blnGetHumiSetting = False Then
                    If blnGetPressSetting Then
                        If blnGetWallTempSet Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_ERROR_WALL_TEMP_NON")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If
                End If

                'サンプルチェック1
                If blnGetTempSet AndAlso (g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Sample) = rm.getString("OFF_F") OrElse g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Sample) = "") Then
                    ' With temperature set and Sample OFF or empty, humidity plus pressure without
                    ' wall temperature is allowed only when lngHumiPressCtrl is not 0. Unlike the
                    ' Sample ON checks, this one is not limited to data type 0.
                    If blnGetHumiSetting AndAlso blnGetPressSetting AndAlso blnGetWallTempSet = False AndAlso g_PrgInit.PrgInit.lngHumiPressCtrl = 0 Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_HUMI_ERR1")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        SaveCheck = False
                        Exit Function
                    End If
                End If

                'サンプルチェック2
                If g_PrgInit.PrgInit.lngPrgDataType = 0 Then
                    If blnGetTempSet Then
                        ' With Sample ON and temperature set, humidity with pressure is allowed
                        ' only when lngHumiPressCtrl is not 0. With the earlier Sample ON checks,
                        ' such a step passes as temperature alone. Otherwise, when
                        ' lngHumiPressCtrl is not 0, it can pass as temperature with humidity plus
                        ' pressure, wall temperature or both.
                        If g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Sample) = rm.getString("ON_F") AndAlso blnGetHumiSetting AndAlso blnGetPressSetting Then
                            If blnGetWallTempSet = False Then
                                If g_PrgInit.PrgInit.lngHumiPressCtrl = 0 Then '湿度圧力制御 0:一般制御 1:併用制御
                                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_SAMPLE_ERR")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                    SaveCheck = False
                                    Exit Function
                                End If
                            End If
                        End If
                    End If
                End If

                'サンプルチェック3
                If g_PrgInit.PrgInit.lngPrgDataType = 0 Then
                    If blnGetTempSet Then
                        ' Humidity with wall temperature but no pressure, under Sample ON, follows
                        ' the same lngHumiPressCtrl rule.
                        If g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Sample) = rm.getString("ON_F") AndAlso blnGetHumiSetting AndAlso blnGetPressSetting = False Then
                            If blnGetWallTempSet AndAlso g_PrgInit.PrgInit.lngHumiPressCtrl = 0 Then '湿度圧力制御 0:一般制御 1:併用制御
                                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_SAMPLE_ERR")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                SaveCheck = False
                                Exit Function
                            End If
                        End If
                    End If
                End If

                'サンプルチェック4
                If g_PrgInit.PrgInit.lngPrgDataType = 0 Then
                    If blnGetTempSet Then
                        ' Pressure with wall temperature but no humidity, under Sample ON, is
                        ' rejected whatever lngHumiPressCtrl is.
                        If g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Sample) = rm.getString("ON_F") AndAlso blnGetHumiSetting = False AndAlso blnGetPressSetting Then
                            If blnGetWallTempSet Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_SAMPLE_ERR1")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                SaveCheck = False
                                Exit Function
                            End If
                        End If
                    End If
                End If

                '温度なし、湿度・圧力・壁温度あり
                If blnGetTempSet = False Then
                    If blnGetHumiSetting AndAlso blnGetPressSetting Then
                        If blnGetWallTempSet Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_ERROR_HUM_TEMP_NON")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If
                End If

                'サンプルチェック5
                If blnGetTempSet AndAlso (g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Sample) = rm.getString("OFF_F") OrElse g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Sample) = "") Then
                    ' With Sample OFF or empty, all four quantities set are rejected when
                    ' lngHumiPressCtrl is 0, the same as the three-quantity case above.
                    If blnGetHumiSetting AndAlso blnGetPressSetting Then
                        If blnGetWallTempSet AndAlso g_PrgInit.PrgInit.lngHumiPressCtrl = 0 Then '湿度圧力制御 0:一般制御 1:併用制御
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_HUMI_ERR1")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If
                End If

                'サンプルチェック6
                If g_PrgInit.PrgInit.lngPrgDataType = 0 Then
                    ' With Sample ON, all four quantities set are rejected when lngHumiPressCtrl
                    ' is 0.
                    If blnGetTempSet AndAlso g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Sample) = rm.getString("ON_F") AndAlso blnGetHumiSetting Then
                        If blnGetPressSetting AndAlso blnGetWallTempSet Then
                            If g_PrgInit.PrgInit.lngHumiPressCtrl = 0 Then '湿度圧力制御 0:一般制御 1:併用制御
                                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_SAMPLE_ERR")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                SaveCheck = False
                                Exit Function
                            End If
                        End If
                    End If
                End If

                '時間入力チェック
                If (g_PrgInit.PrgInit.lngPress <> 1 OrElse g_PgmData1.str_Data(lngStepCnt, enmPGDATA.PressCtrl) <> rm.getString("INERT")) AndAlso g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Time) = "" Then
                    ' The time is required unless pressure is enabled and the step's PressCtrl is
                    ' INERT. Only an empty string is caught here; a malformed string fails during
                    ' parsing below.
                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_OP_TIME")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    SaveCheck = False
                    Exit Function
                End If

                '時間が最大値、最小値の範囲からはみ出ないか？
                If (g_PrgInit.PrgInit.lngPress <> 1 OrElse g_PgmData1.str_Data(lngStepCnt, enmPGDATA.PressCtrl) <> rm.getString("INERT")) AndAlso _
                    (CLng(g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Time).Substring(0, g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length)) * 3600 + CLng(g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Time).Substring(g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2)) * 60 + CLng(g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Time).Substring(g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2)) > g_PgmData1.HedDBInf.lngTimeMax OrElse _
                      CLng(g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Time).Substring(0, g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length)) * 3600 + CLng(g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Time).Substring(g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2)) * 60 + CLng(g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Time).Substring(g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2)) < g_PgmData1.HedDBInf.lngTimeMin) Then

                    ' The time text is read at fixed offsets as hours, minutes and seconds, and
                    ' the hour field is as wide as the digits of lngTimeMax_Hour. With
                    ' lngTimeMax_Hour = 999, "012:34:56" gives 12*3600 + 34*60 + 56 = 45296
                    ' seconds, which is compared inclusively with lngTimeMin and lngTimeMax. A
                    ' shorter string or non-digits throw into the Catch.
                    Dim strTimeMax As String = g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString + " " + rm.getstring("HOUR") + " " + g_PgmData1.HedDBInf.lngTimeMax_Min.ToString + " " + rm.getstring("MIN")
                    ' Seconds are added to the displayed range only when pressure is enabled. The
                    ' comparison above always counts them.
                    If g_PrgInit.PrgInit.lngPress = 1 Then
                        strTimeMax += " " + g_PgmData1.HedDBInf.lngTimeMax_Sec.ToString + " " + rm.getstring("SEC")
                    End If
                    Dim strTimeMin As String = g_PgmData1.HedDBInf.lngTimeMin_Hour.ToString + " " + rm.getstring("HOUR") + " " + g_PgmData1.HedDBInf.lngTimeMin_Min.ToString + " " + rm.getstring("MIN") + " "
                    If g_PrgInit.PrgInit.lngPress = 1 Then
                        strTimeMin += " " + g_PgmData1.HedDBInf.lngTimeMin_Sec.ToString + " " + rm.getstring("SEC")
                    End If

                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_TIME_ERR1")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt & vbCrLf & vbCrLf & MsgStrAdjustment(rm.getString("T_STEP_TIME_ERR2") & "：" & strTimeMin & " " & rm.getString("KARA") & " " & strTimeMax), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    SaveCheck = False
                    Exit Function
                End If

                'ADD 2010/12/09
                If g_PrgInit.PrgInit.lngPrgDataType = 0 AndAlso g_PrgInit.PrgInit.lngType <> 1 AndAlso g_PrgInit.PrgInit.lngSample = 1 Then
                    ' Deviation limits are checked only for data type 0, a type other than 1,
                    ' lngSample equal to 1, and Sample ON. DevMax must lie in 0 to 50 inclusive.
                    ' Empty or NOTHING skips the check, and other non-numeric text throws into the
                    ' Catch.
                    If g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Sample) = rm.getString("ON_F") Then
                        '温度
                        If g_PgmData1.str_Data(lngStepCnt, enmPGDATA.DevMax) <> "" AndAlso g_PgmData1.str_Data(lngStepCnt, enmPGDATA.DevMax) <> "NOTHING" Then
                            If (CType(g_PgmData1.str_Data(lngStepCnt, enmPGDATA.DevMax), Single) < 0 OrElse CType(g_PgmData1.str_Data(lngStepCnt, enmPGDATA.DevMax), Single) > 50) Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_DEVMAX_ERR")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                SaveCheck = False
                                Exit Function
                            End If
                        End If
                    End If
                End If

                'ADD 2010/12/09
                If g_PrgInit.PrgInit.lngPrgDataType = 0 AndAlso g_PrgInit.PrgInit.lngType <> 1 AndAlso g_PrgInit.PrgInit.lngSample = 1 Then
                    If g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Sample) = rm.getString("ON_F") Then
                        '温度
                        If g_PgmData1.str_Data(lngStepCnt, enmPGDATA.DevMin) <> "" AndAlso g_PgmData1.str_Data(lngStepCnt, enmPGDATA.DevMin) <> "NOTHING" Then
                            ' DevMin must lie in -50 to 0 inclusive, under the same conditions as
                            ' DevMax.
                            If (CType(g_PgmData1.str_Data(lngStepCnt, enmPGDATA.DevMin), Single) < -50 OrElse CType(g_PgmData1.str_Data(lngStepCnt, enmPGDATA.DevMin), Single) > 0) Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_DEVMIN_ERR")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                SaveCheck = False
                                Exit Function
                            End If
                        End If
                    End If
                End If

                '温度ソークの値が有効か？
                If (g_PgmData1.str_Data(lngStepCnt, enmPGDATA.TempK) = rm.getString("ON_F")) OrElse _
                    (g_PgmData1.str_Data(lngStepCnt, enmPGDATA.HumiK) = rm.getString("ON_F")) OrElse _
                        (g_PgmData1.str_Data(lngStepCnt, enmPGDATA.PressK) = rm.getString("ON_F")) OrElse _
                            (g_PgmData1.str_Data(lngStepCnt, enmPGDATA.WallTempK) = rm.getString("ON_F")) Then
                    ' Soak may not be ON while any of the four K columns is ON. When all the K
                    ' columns are off, Soak is not restricted.
                    If (g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Soak) = rm.getString("ON_F")) Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_SOAK_ERR1")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        SaveCheck = False
                        Exit Function
                    End If
                End If

                ' The remaining per-step checks apply only to configuration type 1.
                If g_PrgInit.PrgInit.lngType = 1 Then
                    ' With pressure enabled, Vent may not be ON while PressCtrl is VACUUMING,
                    ' AIREXPOSURE, INERT or OFF_F.
                    If g_PrgInit.PrgInit.lngPress = 1 Then
                        If (g_PgmData1.str_Data(lngStepCnt, enmPGDATA.PressCtrl) = rm.getString("VACUUMING")) OrElse _
                                (g_PgmData1.str_Data(lngStepCnt, enmPGDATA.PressCtrl) = rm.getString("AIREXPOSURE")) OrElse _
                                    (g_PgmData1.str_Data(lngStepCnt, enmPGDATA.PressCtrl) = rm.getString("INERT")) OrElse _
                                        (g_PgmData1.str_Data(lngStepCnt, enmPGDATA.PressCtrl) = rm.getString("OFF_F")) Then
                            If (g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Vent) = rm.getString("ON_F")) Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_VENT_ERR")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                SaveCheck = False
                                Exit Function
                            End If
                        End If
                    End If
                    ' The inert checks depend on the PressCtrl text alone, not on lngPress, and
                    ' they run only when InertCnt has a value. InertCnt must lie in 1 to 99
                    ' inclusive. CLng rounds fractional text, so 0.6 becomes 1 and passes.
                    If g_PgmData1.str_Data(lngStepCnt, enmPGDATA.PressCtrl) = rm.getString("INERT") Then
                        If g_PgmData1.str_Data(lngStepCnt, enmPGDATA.InertCnt) <> "" AndAlso g_PgmData1.str_Data(lngStepCnt, enmPGDATA.InertCnt) <> "NOTHING" Then

                            'ADD 20161222
                            If (CLng(g_PgmData1.str_Data(lngStepCnt, enmPGDATA.InertCnt)) < 1) OrElse (CLng(g_PgmData1.str_Data(lngStepCnt, enmPGDATA.InertCnt)) > 99) Then

                                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_INERTCNT_ERR")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                SaveCheck = False
                                Exit Function
                            End If

                            ' InertMax and InertMin are compared with the raw pressure limits from
                            ' g_PrgInit, not with the rounded or alarm-narrowed ones. They are
                            ' checked only when InertCnt is filled in. A blank or non-numeric
                            ' value throws and is reported by the Catch below.
                            If CSng(g_PgmData1.str_Data(lngStepCnt, enmPGDATA.InertMax)) < g_PrgInit.PrgInit.lngPressMin OrElse CSng(g_PgmData1.str_Data(lngStepCnt, enmPGDATA.InertMax)) > g_PrgInit.PrgInit.lngPressMax Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_INERTMAX_ERR")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                SaveCheck = False
                                Exit Function
                            End If

                            ' InertMin is held to the same raw configuration pressure limits as
                            ' InertMax.
                            If CSng(g_PgmData1.str_Data(lngStepCnt, enmPGDATA.InertMin)) < g_PrgInit.PrgInit.lngPressMin OrElse CSng(g_PgmData1.str_Data(lngStepCnt, enmPGDATA.InertMin)) > g_PrgInit.PrgInit.lngPressMax Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_INERTMIN_ERR")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                SaveCheck = False
                                Exit Function
                            End If
                        End If
                    End If

                    '定圧制御は放出以外は選択できない
                    If g_PgmData1.str_Data(lngStepCnt, enmPGDATA.PressCtrl) = rm.getString("USUALCTRL") OrElse g_PgmData1.str_Data(lngStepCnt, enmPGDATA.PressCtrl) = "" OrElse g_PgmData1.str_Data(lngStepCnt, enmPGDATA.PressCtrl) = "NOTHING" Then
                        ' When PressCtrl is USUALCTRL, empty or NOTHING, the step must have a
                        ' pressure value; NAS, empty or NOTHING in the Press column is rejected.
                        ' Because the humidity and pressure flags are not used here, this check
                        ' runs even when pressure is disabled in the configuration.
                        If g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Press) = rm.getString("NAS") OrElse g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Press) = "" OrElse g_PgmData1.str_Data(lngStepCnt, enmPGDATA.Press) = "NOTHING" Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_PRESSCTRL_ERR")) & vbCrLf & rm.getString("STEP_N") & "：" & lngStepCnt, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            SaveCheck = False
                            Exit Function
                        End If
                    End If
                End If

            Next

            '***** 時間削除後に中止し、保存したデ?タが読める様にする為*****
            '総時間=0は保存しない
            If g_PgmData1.lng_SumTime = 0 Then
                ' A total time of zero in g_PgmData1.lng_SumTime is refused. The upper limit is
                ' detected from the text shown in txt_SumTime: when it equals the localized SUM
                ' string, the program is also refused.
                MessageBox.Show(MsgStrAdjustment(rm.getString("T_TIME_ERR")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                SaveCheck = False
                Exit Function
            ElseIf txt_SumTime.Text = rm.getString("SUM") Then
                '総時間=1000時間以上は保存しない
                MessageBox.Show(MsgStrAdjustment(rm.getString("T_COUNT_SUM")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                SaveCheck = False
                Exit Function
            End If

            '繰り返し1,2 (0)の場合、値＞0、終了STEPが使用ステップ数を超える場合は保存しない
            If g_PgmData1.DataIdxInf.Count(0).lngCountSet = 0 Then

                ' For repeat 1, when lngCountSet is 0, a count above 0 whose end step in
                ' NUD_Count1T lies past the last used step is refused. For example, with 5 used
                ' steps an end step of 6 fails and 5 passes. A count of 0 skips the test.
                If Me.NUD_Count1.Value > 0 AndAlso Me.NUD_Count1T.Value > lngGetStepCnt Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_COUNT_MAX1")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    SaveCheck = False
                    Exit Function
                End If
            End If

            If g_PgmData1.DataIdxInf.Count(1).lngCountSet = 0 Then

                ' Repeat 2 follows the same rule, using index 1 and its own controls.
                If Me.NUD_Count2.Value > 0 AndAlso Me.NUD_Count2T.Value > lngGetStepCnt Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_COUNT_MAX2")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    SaveCheck = False
                    Exit Function
                End If
            End If

            'プログラムメモ情報の入力文字数が上限を超えていないかチェック
            If System.Text.Encoding.GetEncoding(932).GetByteCount(txt_PrgMemo.Text.Trim) > gc_lngPRGMemoMax Then
                ' The trimmed memo is measured in bytes of code page 932, so a character that
                ' needs two bytes counts twice against gc_lngPRGMemoMax. When it fits, the trimmed
                ' text is stored in DataIdxInf.strMemo at once, even if a later check then fails.
                MessageBox.Show(MsgStrAdjustment(rm.getString("T_MEMO_ERR")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                SaveCheck = False
                Exit Function
            Else
                '上記、全てのチェックにてＯＫの場合
                g_PgmData1.DataIdxInf.strMemo = txt_PrgMemo.Text.Trim
            End If

            'プログラム名に指定できない文字を使用していないかチェック
            Dim strPrgName As String
            ' The trimmed name is used for every check, so leading and trailing spaces never count
            ' against the limits.
            strPrgName = txt_PrgName.Text.Trim
            Dim strNameByte As String
            ' Holds the code page 932 byte count as text; the test below compares it as a number.
            strNameByte = CStr(System.Text.Encoding.GetEncoding(932).GetByteCount(strPrgName))

            'プログラム名文字数(半角)が上限を超えていないかチェック
            If (strPrgName.Length > gc_lngPRGNameMax) OrElse (strPrgName.Length <> CDbl(strNameByte)) OrElse (strPrgName.Length <= 0) Then
                ' The name must be 1 to gc_lngPRGNameMax characters long, and its byte count must
                ' equal its character count. That rejects any character that takes more than one
                ' byte in that encoding.
                MessageBox.Show(MsgStrAdjustment(rm.getString("T_NAME_ERR")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                SaveCheck = False
                Exit Function
            End If
            'プログラム名チェック開始
            For lngCnt As Integer = 0 To Len(strPrgName) - 1

                '入力可能文字か?
                If Not (strPrgName.Chars(lngCnt) = "!"c) And Not (strPrgName.Chars(lngCnt) = "#"c) And Not (strPrgName.Chars(lngCnt) = "$"c) And Not (strPrgName.Chars(lngCnt) = "%"c) _
                    And Not (strPrgName.Chars(lngCnt) = "&"c) And Not (strPrgName.Chars(lngCnt) = "'"c) And Not (strPrgName.Chars(lngCnt) = "("c) And Not (strPrgName.Chars(lngCnt) = ")"c) _
                    And Not (strPrgName.Chars(lngCnt) = "="c) And Not (strPrgName.Chars(lngCnt) = ";"c) And Not (strPrgName.Chars(lngCnt) = "."c) And Not (strPrgName.Chars(lngCnt) = "+"c) _
                    And Not (strPrgName.Chars(lngCnt) = "_"c) And Not (strPrgName.Chars(lngCnt) = "-"c) And Not (strPrgName.Chars(lngCnt) = " "c) And strPrgName.Chars(lngCnt) <> vbBack _
                    AndAlso ((strPrgName.Chars(lngCnt) < "A"c Or strPrgName.Chars(lngCnt) > "Z"c) And (strPrgName.Chars(lngCnt) < "a"c Or strPrgName.Chars(lngCnt) > "z"c) _
                        And (AscW(strPrgName.Chars(lngCnt)) < &HFF69 Or AscW(strPrgName.Chars(lngCnt)) > &HFF6F) _
                        And (AscW(strPrgName.Chars(lngCnt)) < &HFF71 Or AscW(strPrgName.Chars(lngCnt)) > &HFF9F) _
                    And (strPrgName.Chars(lngCnt) < "0"c Or strPrgName.Chars(lngCnt) > "9"c)) Then '半角記号ﾟ未対応により対応
                    ' Each character must be A-Z, a-z, 0-9, one of the listed punctuation marks, a
                    ' space, vbBack, or inside one of the two fixed AscW ranges; anything else
                    ' shows the same name error. For example, "TEST-01" passes and "A/B" fails at
                    ' the slash.
                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_NAME_ERR")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    SaveCheck = False
                    Exit Function
                End If

            Next
            '終了処理で「NextStep」を選択時、Exit_PGNo、Exit_PGStep 
            If cmb_Exit_Syori.SelectedIndex = 3 Then
                ' With exit option index 3, the exit target becomes this program number and step
                ' 1. With index 2, only lngExit_ConNo is set. Any other choice leaves all three
                ' exit fields as they were.
                g_PgmData1.DataIdxInf.lngExit_PGNo = NUD_PGMNo.Value
                g_PgmData1.DataIdxInf.lngExit_PGStep = 1
                '終了処理を「繰り返し」にしたいた時にはExit_ConNo
            ElseIf cmb_Exit_Syori.SelectedIndex = 2 Then
                g_PgmData1.DataIdxInf.lngExit_ConNo = NUD_ConNo.Value

            End If

            'Start温度
            If g_PrgInit.PrgInit.lngPrgDataType = 0 Then
                ' Start values are handled only for data type 0. With index 2, the value must
                ' already lie inside the narrowed temperature range and is refused otherwise. With
                ' indexes 0 and 1, an out-of-range value is corrected instead of refused.
                If cmb_StartTemp.SelectedIndex = 2 Then
                    If (CSng(Me.NUD_StartTemp.Value) < lngTempMin) OrElse (lngTempMax < CSng(Me.NUD_StartTemp.Value)) Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("ERROR_START_TEMP")) & vbCrLf & rm.getString("T_STEP_ERR2_1") & rm.getString("TEMP") & rm.getString("T_STEP_ERR2_2") & rm.getString("TEMP") & rm.getString("T_STEP_ERR2_3") & vbCrLf & vbCrLf & MsgStrAdjustment(rm.getString("READ_TEMP") & "：" & GetRoundDownVal(lngTempMin, g_PgmData1.HedDBInf.lngTempFormat).ToString(g_PgmData1.HedDBInf.strTempFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(lngTempMax, g_PgmData1.HedDBInf.lngTempFormat).ToString(g_PgmData1.HedDBInf.strTempFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        SaveCheck = False
                        Exit Function
                    End If
                End If
                If cmb_StartTemp.SelectedIndex = 0 OrElse cmb_StartTemp.SelectedIndex = 1 Then
                    If (Convert.ToSingle(Me.NUD_StartTemp.Value) < lngTempMin) OrElse (lngTempMax < Convert.ToSingle(Me.NUD_StartTemp.Value)) Then
                        ' The replacement is 23 when 23 lies inside the narrowed range, and
                        ' lngTempMin otherwise. For example, with a range of 30 to 100 and a start
                        ' of 10, 23 is outside, so the control becomes 30 and lngStart(0) is
                        ' stored as 30000. Assigning a value outside the control's own Minimum or
                        ' Maximum throws into the Catch.
                        If (lngTempMin) > 23 OrElse 23 > (lngTempMax) Then
                            Me.NUD_StartTemp.Value = lngTempMin
                        Else
                            Me.NUD_StartTemp.Value = 23
                        End If
                        ' The stored start is the control value times 1000, converted with CLng,
                        ' so 23.5 is stored as 23500.
                        g_PgmData1.DataIdxInf.lngStart(0) = CLng(Me.NUD_StartTemp.Value * 1000) 'ADD 2010/9/8

                        ' Skips the ordinary store below, which would write the same value again.
                        GoTo START_HUMI

                    End If

                End If
                ' Index 2 values that passed, in-range values for indexes 0 and 1, and any other
                ' index all reach this store unchanged.
                g_PgmData1.DataIdxInf.lngStart(0) = CLng(Me.NUD_StartTemp.Value * 1000) 'ADD 2010/9/8

START_HUMI:
                'Start湿度
                If g_PrgInit.PrgInit.lngType <> 1 Then
                    ' Humidity start handling runs for every type except 1, with humidity enabled.
                    ' It follows the temperature pattern against the narrowed humidity limits,
                    ' using 60 as the replacement when 60 fits and lngHumiMin otherwise.
                    If g_PrgInit.PrgInit.lngHumi = 1 Then
                        If Me.cmb_StartHumi.SelectedIndex = 2 Then
                            If (Me.NUD_StartHumi.Value < lngHumiMin) OrElse (lngHumiMax < Me.NUD_StartHumi.Value) Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("ERROR_START_HUM")) & vbCrLf & rm.getString("T_STEP_ERR2_1") & rm.getString("HUMI") & rm.getString("T_STEP_ERR2_2") & rm.getString("HUMI") & rm.getString("T_STEP_ERR2_3") & vbCrLf & vbCrLf & MsgStrAdjustment(rm.getString("READ_HUMI") & "：" & GetRoundDownVal(lngHumiMin, g_PgmData1.HedDBInf.lngHumiFormat).ToString(g_PgmData1.HedDBInf.strHumiFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(lngHumiMax, g_PgmData1.HedDBInf.lngHumiFormat).ToString(g_PgmData1.HedDBInf.strHumiFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                SaveCheck = False
                                Exit Function
                            End If
                        End If
                    End If
                    If g_PrgInit.PrgInit.lngHumi = 1 Then
                        If Me.cmb_StartHumi.SelectedIndex = 0 OrElse Me.cmb_StartHumi.SelectedIndex = 1 Then
                            If (Me.NUD_StartHumi.Value < lngHumiMin) OrElse (Me.NUD_StartHumi.Value > lngHumiMax) Then
                                If (lngHumiMin > 60 OrElse 60 > lngHumiMax) Then
                                    Me.NUD_StartHumi.Value = lngHumiMin
                                Else
                                    Me.NUD_StartHumi.Value = 60
                                End If
                                g_PgmData1.DataIdxInf.lngStart(1) = CLng(Me.NUD_StartHumi.Value * 1000) 'ADD 2010/9/8

                                GoTo START_PRESS
                            End If
                        End If
                    End If
                    ' Reached when no correction jumped past it. It stores lngStart(1) even when
                    ' humidity is disabled, as long as the type is not 1.
                    g_PgmData1.DataIdxInf.lngStart(1) = CLng(Me.NUD_StartHumi.Value * 1000) 'ADD 2010/9/8
                End If
START_PRESS:
                'Start圧力
                If g_PrgInit.PrgInit.lngType <> 0 And g_PrgInit.PrgInit.lngType <> 5 Then
                    ' Pressure start handling runs for types other than 0 and 5, with pressure
                    ' enabled, and checks against the narrowed pressure limits.
                    If g_PrgInit.PrgInit.lngPress = 1 Then
                        If Me.cmb_StartPress.SelectedIndex = 2 Then
                            If (Convert.ToSingle(Me.NUD_StartPress.Value) < lngPressMin) OrElse (lngPressMax < Convert.ToSingle(Me.NUD_StartPress.Value)) Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("ERROR_START_PRESS")) & vbCrLf & rm.getString("T_STEP_ERR2_1") & rm.getString("PRESS") & rm.getString("T_STEP_ERR2_2") & rm.getString("PRESS") & rm.getString("T_STEP_ERR2_3") & vbCrLf & vbCrLf & MsgStrAdjustment(rm.getString("READ_PRESS") & "：" & GetRoundDownVal(lngPressMin, g_PgmData1.HedDBInf.lngPressFormat).ToString(g_PgmData1.HedDBInf.strPressFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(lngPressMax, g_PgmData1.HedDBInf.lngPressFormat).ToString(g_PgmData1.HedDBInf.strPressFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                SaveCheck = False
                                Exit Function
                            End If
                        End If
                    End If
                    If g_PrgInit.PrgInit.lngPress = 1 Then
                        If Me.cmb_StartPress.SelectedIndex = 0 OrElse Me.cmb_StartPress.SelectedIndex = 1 Then
                            If (Convert.ToSingle(Me.NUD_StartPress.Value) < lngPressMin) OrElse (Convert.ToSingle(Me.NUD_StartPress.Value) > lngPressMax) Then
                                Dim sngPressTemp As Single
                                ' The replacement is 101.3 for type 3 and 1013 for other types. It
                                ' is used only when it lies inside the narrowed range; otherwise
                                ' lngPressMin is used.
                                If 3 = g_PrgInit.PrgInit.lngType Then
                                    sngPressTemp = 101.3F
                                Else
                                    sngPressTemp = 1013.0F
                                End If
                                If (lngPressMin > sngPressTemp OrElse sngPressTemp > lngPressMax) Then
                                    Me.NUD_StartPress.Value = lngPressMin
                                Else
                                    Me.NUD_StartPress.Value = sngPressTemp
                                End If
                                g_PgmData1.DataIdxInf.lngStart(6) = CLng(Me.NUD_StartPress.Value * 1000)

                                ' Jumps straight to the success return, skipping the ordinary
                                ' pressure store.
                                GoTo SET_COUNT

                            End If

                        End If

                    End If

                    ' Stored at index 6, the same index the alarm flags use for pressure. It is
                    ' written even when pressure is disabled, as long as the type is neither 0 nor
                    ' 5.
                    g_PgmData1.DataIdxInf.lngStart(6) = CLng(Me.NUD_StartPress.Value * 1000)
                End If
            End If
SET_COUNT:

            ' Reached only after every check has passed. That includes data types other than 0,
            ' where all start handling is skipped.
            SaveCheck = True
        Catch ex As Exception
            ' Any exception raised by the checks, such as a step value that is not numeric or a
            ' time string too short for the fixed offsets, is shown with its own message under the
            ' fixed ERROR caption, and the save is refused.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            SaveCheck = False
        End Try
    End Function
End Class
