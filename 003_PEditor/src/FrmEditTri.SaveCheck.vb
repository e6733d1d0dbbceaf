Namespace EditTri
Partial Public Class FrmEditTri
    Inherits System.Windows.Forms.Form

#Region "内部処理"

    ''' <summary>【登録処理】 保存前の入力チェック</summary>
    ''' <returns>【登録処理】 SaveCheck(Boolean) True:エラーなし／False:エラーあり</returns>
    ''' <remarks></remarks>
    Private Function SaveCheck() As Boolean
        ' Reused by the step loops and by the name character loop.
        Dim i As Integer                'カウンタ

        '段数（温度）
        Dim intSteps As Integer = 0

        ' Each check that fails shows one message box and returns at once, so the user sees only
        ' the first problem found. The order is: warning limits (temperature-type data only),
        ' whether any step exists, step 1 sync, the per-step checks from step 1 upward, total
        ' time, the two repeat settings, memo, name, exit settings and start values. The memo, the
        ' exit settings and the start values are written into g_PgmData3 or into form controls
        ' before later checks run. A False result can therefore still leave those writes in place.
        Try
            ' blnHumi and blnPress only decide whether the humidity and vacuum warning-limit
            ' checks run. The per-step checks do not use them; they read the g_PrgInit flags and
            ' the step texts directly.
            Dim blnHumi As Boolean = False  '湿度データ有無
            Dim blnPress As Boolean = False '真空データ有無

            'データが存在するステップ数を求める
            For i = 99 To 1 Step -1
                ' A step counts as present when any of its columns 1 to 28 is non-empty.
                ' intSteps is the highest such step, scanning from 99 down. Blank steps below
                ' it are still checked in the step loop and fail the temperature-entry check.
                For j As Integer = 1 To 28
                    ' str_Data is read with step indexes 1 to 99 and column indexes 1 to 28, so it
                    ' must be at least that large. A cell holding only spaces counts as present
                    ' because it is not empty. For example, if steps 1 to 4 and step 7 hold text,
                    ' intSteps becomes 7.
                    If g_PgmData3.str_Data(i, j) <> "" Then
                        intSteps = i
                        Exit For
                    End If
                Next
                ' Exit For at 29 only leaves the column loop, so this check is what stops the
                ' step loop at the first hit.
                If intSteps > 0 Then
                    Exit For
                End If
            Next

            '設定範囲
            Dim sngTempMax As Single = g_PrgInit.PrgInit.lngTempMax         '温度上限
            Dim sngTempMin As Single = g_PrgInit.PrgInit.lngTempMin         '温度下限
            ' The warning bounds read here only validate the values typed into the NUD_Warn
            ' controls. The step limits computed further down use the NUD values themselves, not
            ' these bounds.
            Dim sngTempWarnMax As Single = g_PrgInit.PrgInit.sngWarnTempMax '温度警報上限
            Dim sngTempWarnMin As Single = g_PrgInit.PrgInit.sngWarnTempMin '温度警報下限
            ' Humidity and vacuum limits pass through GetRoundDownVal with their header
            ' format. Temperature limits are taken from g_PrgInit as they are.
            Dim sngHumiMax As Single = CSng(GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMax, g_PgmData3.HedDBInf.lngHumiFormat))          '湿度上限
            ' All eight humidity and vacuum limits are computed for every program, even when
            ' humidity or vacuum control is off. Only the checks that use them depend on the type
            ' flags. An exception from GetRoundDownVal here ends in the Catch.
            Dim sngHumiMin As Single = CSng(GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMin, g_PgmData3.HedDBInf.lngHumiFormat))          '湿度下限
            Dim sngHumiWarnMax As Single = CSng(GetRoundDownVal(g_PrgInit.PrgInit.lngWarnHumiMax, g_PgmData3.HedDBInf.lngHumiFormat))  '湿度警報上限
            Dim sngHumiWarnMin As Single = CSng(GetRoundDownVal(g_PrgInit.PrgInit.lngWarnHumiMin, g_PgmData3.HedDBInf.lngHumiFormat))  '湿度警報下限
            Dim sngPressMax As Single = CSng(GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData3.HedDBInf.lngPressFormat))       '真空上限
            Dim sngPressMin As Single = CSng(GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData3.HedDBInf.lngPressFormat))       '真空下限
            Dim sngPressWarnMax As Single = CSng(GetRoundDownVal(g_PrgInit.PrgInit.lngWarnPressMax, g_PgmData3.HedDBInf.lngPressFormat)) '真空警報上限
            Dim sngPressWarnMin As Single = CSng(GetRoundDownVal(g_PrgInit.PrgInit.lngWarnPressMin, g_PgmData3.HedDBInf.lngPressFormat)) '真空警報下限

            '****** データタイプが温度有りのタイプならば *****
            If g_PrgInit.PrgInit.lngPrgDataType = 0 Then
                '温度制御
                If g_PrgInit.PrgInit.lngType = 0 OrElse g_PrgInit.PrgInit.lngType = 4 OrElse g_PrgInit.PrgInit.lngType = 3 Then
                    '湿度制御あり
                    If g_PrgInit.PrgInit.lngHumi = 1 Then
                        ' Humidity warnings are validated only for temperature-type data on types
                        ' 0, 3 or 4 with lngHumi equal to 1. On type 1, or with lngHumi not 1,
                        ' they are not validated here. They can still tighten the step limits
                        ' further down when their blnWarn flags are set.
                        blnHumi = True
                    End If
                End If

                '段数
                For i = 1 To intSteps
                    ' The condition does not depend on i. For types other than 1 and 3, or
                    ' with lngPress not 1, the loop runs to the end without setting blnPress.
                    ' Otherwise blnPress is set by the first step whose vacuum control is
                    ' USUALCTRL or empty.
                    If g_PrgInit.PrgInit.lngType = 1 OrElse g_PrgInit.PrgInit.lngType = 3 Then
                        '真空制御あり
                        If g_PrgInit.PrgInit.lngPress = 1 Then
                            '項目：真空制御設定＝""または"通常制御"
                            If g_PgmData3.str_Data(i, enmPGDATA.PressCtrl) = rm.getString("USUALCTRL") OrElse g_PgmData3.str_Data(i, enmPGDATA.PressCtrl) = "" Then
                                ' The comparison is against the localized USUALCTRL text. A
                                ' control column holding any other text, including NOTHING, does
                                ' not set blnPress.
                                blnPress = True
                            End If
                        End If
                    End If
                    ' With intSteps 0 the loop body never runs and blnPress stays False.
                    If blnPress = True Then Exit For
                Next

                ' When both warning limits are enabled, the minimum may not exceed the
                ' maximum. Equal values pass.
                If g_PgmData3.HedDBInf.blnWarnMax(OnKnd.TEMP) = True AndAlso g_PgmData3.HedDBInf.blnWarnMin(OnKnd.TEMP) = True Then
                    ' The two Decimal control values are compared directly, so the order check
                    ' uses the exact entered values. The range checks below convert to Single
                    ' first.
                    If Me.NUD_WarnTempMin.Value > Me.NUD_WarnTempMax.Value Then
                        ' The order check comes before the range checks. A reversed pair is
                        ' reported even when both values are also out of range.
                        MessageBox.Show(MsgStrAdjustment(rm.getString("T_SET_WARNTEMP_ERR") & ControlChars.CrLf & rm.getString("T_SET_ERR2")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        ' Nothing returned from a Boolean function is False, so every early
                        ' return here reports a failed check.
                        Return Nothing
                    End If
                End If

                If g_PgmData3.HedDBInf.blnWarnMax(OnKnd.TEMP) = True Then
                    ' An enabled upper warning must lie within the configured warning range
                    ' sngTempWarnMin..sngTempWarnMax, bounds included. The lower warning below
                    ' uses the same range.
                    If (sngTempWarnMax < CType(Me.NUD_WarnTempMax.Value, Single)) OrElse (CType(Me.NUD_WarnTempMax.Value, Single) < sngTempWarnMin) Then
                        ' The message shows the configured warning range, passed through
                        ' GetRoundDownVal with lngTempFormat and then formatted by strTempFormat.
                        ' Every temperature range shown in this method is built from the same
                        ' pair.
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNTEMPABS") & " " & rm.getString("UPPER") & " " & rm.getString("T_RANGE_ERR")) & ControlChars.CrLf & ControlChars.CrLf & _
                                        MsgStrAdjustment(rm.getString("READ_TEMP") & "：" & GetRoundDownVal(sngTempWarnMin, g_PgmData3.HedDBInf.lngTempFormat).ToString(g_PgmData3.HedDBInf.strTempFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(sngTempWarnMax, g_PgmData3.HedDBInf.lngTempFormat).ToString(g_PgmData3.HedDBInf.strTempFormat)) _
                                        , rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Return Nothing
                    End If
                End If

                ' Like the upper warning, the lower warning is tested against the whole warning
                ' range, not against the upper warning value. The order of the two is left to the
                ' pair check above.
                If g_PgmData3.HedDBInf.blnWarnMin(OnKnd.TEMP) = True Then
                    If (CType(Me.NUD_WarnTempMin.Value, Single) < sngTempWarnMin) OrElse (sngTempWarnMax < CType(Me.NUD_WarnTempMin.Value, Single)) Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNTEMPABS") & " " & rm.getString("LOWER") & " " & rm.getString("T_RANGE_ERR")) & ControlChars.CrLf & ControlChars.CrLf & _
                                        MsgStrAdjustment(rm.getString("READ_TEMP") & "：" & GetRoundDownVal(sngTempWarnMin, g_PgmData3.HedDBInf.lngTempFormat).ToString(g_PgmData3.HedDBInf.strTempFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(sngTempWarnMax, g_PgmData3.HedDBInf.lngTempFormat).ToString(g_PgmData3.HedDBInf.strTempFormat)) _
                                        , rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Return Nothing
                    End If
                End If

                '湿度制御を使う場合
                If blnHumi = True Then
                    ' Humidity repeats the temperature pattern. When both warnings are enabled
                    ' they are checked for order, then each enabled warning is checked against
                    ' sngHumiWarnMin..sngHumiWarnMax, bounds included.
                    If g_PgmData3.HedDBInf.blnWarnMax(OnKnd.HUMI) = True AndAlso g_PgmData3.HedDBInf.blnWarnMin(OnKnd.HUMI) = True Then
                        If Me.NUD_WarnHumiMin.Value > Me.NUD_WarnHumiMax.Value Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_SET_WARNHUMI_ERR") & ControlChars.CrLf & rm.getString("T_SET_ERR2")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Return Nothing
                        End If
                    End If

                    If g_PgmData3.HedDBInf.blnWarnMax(OnKnd.HUMI) = True Then
                        If (sngHumiWarnMax < CType(Me.NUD_WarnHumiMax.Value, Single)) OrElse (CType(Me.NUD_WarnHumiMax.Value, Single) < sngHumiWarnMin) Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNHUMIABS") & " " & rm.getString("UPPER") & " " & rm.getString("T_RANGE_ERR")) & ControlChars.CrLf & ControlChars.CrLf & _
                                            MsgStrAdjustment(rm.getString("READ_HUMI") & "：" & GetRoundDownVal(sngHumiWarnMin, g_PgmData3.HedDBInf.lngHumiFormat).ToString(g_PgmData3.HedDBInf.strHumiFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(sngHumiWarnMax, g_PgmData3.HedDBInf.lngHumiFormat).ToString(g_PgmData3.HedDBInf.strHumiFormat)) _
                                            , rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Return Nothing
                        End If
                    End If

                    If g_PgmData3.HedDBInf.blnWarnMin(OnKnd.HUMI) = True Then
                        If (CType(Me.NUD_WarnHumiMin.Value, Single) < sngHumiWarnMin) OrElse (sngHumiWarnMax < CType(Me.NUD_WarnHumiMin.Value, Single)) Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNHUMIABS") & " " & rm.getString("LOWER") & " " & rm.getString("T_RANGE_ERR")) & ControlChars.CrLf & ControlChars.CrLf & _
                                            MsgStrAdjustment(rm.getString("READ_HUMI") & "：" & GetRoundDownVal(sngHumiWarnMin, g_PgmData3.HedDBInf.lngHumiFormat).ToString(g_PgmData3.HedDBInf.strHumiFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(sngHumiWarnMax, g_PgmData3.HedDBInf.lngHumiFormat).ToString(g_PgmData3.HedDBInf.strHumiFormat)) _
                                            , rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Return Nothing
                        End If
                    End If
                End If

                '真空制御を使う場合
                If blnPress Then
                    ' blnPress can be True only for types 1 and 3 with lngPress 1. Vacuum warnings
                    ' are therefore validated only there, and only when some step up to intSteps
                    ' has USUALCTRL or empty control.
                    If g_PgmData3.HedDBInf.blnWarnMax(OnKnd.PRESS) = True AndAlso g_PgmData3.HedDBInf.blnWarnMin(OnKnd.PRESS) = True Then
                        If Me.NUD_WarnPressMin.Value > Me.NUD_WarnPressMax.Value Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_SET_WARNPRESS_ERR") & ControlChars.CrLf & rm.getString("T_SET_ERR2")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Return Nothing
                        End If
                    End If

                    If g_PgmData3.HedDBInf.blnWarnMax(OnKnd.PRESS) Then
                        If (sngPressWarnMax < CType(Me.NUD_WarnPressMax.Value, Single)) OrElse (CType(Me.NUD_WarnPressMax.Value, Single) < sngPressWarnMin) Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNPRESSABS") & " " & rm.getString("UPPER") & " " & rm.getString("T_RANGE_ERR")) & ControlChars.CrLf & ControlChars.CrLf & _
                                            MsgStrAdjustment(rm.getString("READ_PRESS") & "：" & GetRoundDownVal(sngPressWarnMin, g_PgmData3.HedDBInf.lngPressFormat).ToString(g_PgmData3.HedDBInf.strPressFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(sngPressWarnMax, g_PgmData3.HedDBInf.lngPressFormat).ToString(g_PgmData3.HedDBInf.strPressFormat)) _
                                            , rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Return Nothing
                        End If
                    End If

                    If g_PgmData3.HedDBInf.blnWarnMin(OnKnd.PRESS) Then
                        If (CType(Me.NUD_WarnPressMin.Value, Single) < sngPressWarnMin) OrElse (sngPressWarnMax < CType(Me.NUD_WarnPressMin.Value, Single)) Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("READ_WARNPRESSABS") & " " & rm.getString("LOWER") & " " & rm.getString("T_RANGE_ERR")) & ControlChars.CrLf & ControlChars.CrLf & _
                                            MsgStrAdjustment(rm.getString("READ_PRESS") & "：" & GetRoundDownVal(sngPressWarnMin, g_PgmData3.HedDBInf.lngPressFormat).ToString(g_PgmData3.HedDBInf.strPressFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(sngPressWarnMax, g_PgmData3.HedDBInf.lngPressFormat).ToString(g_PgmData3.HedDBInf.strPressFormat)) _
                                            , rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Return Nothing
                        End If
                    End If
                End If
            End If

            'データなし
            If intSteps < 1 Then
                ' This test comes after the warning checks, so an empty program with a bad warning
                ' value reports the warning first. With intSteps 0 the step loop below would not
                ' run, so this is the check that stops a program with no steps.
                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_NOT")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Return Nothing
            End If

            'Step1：同期 チェックエラー
            If g_PgmData3.str_Data(1, enmPGDATA.TempK) = rm.getString("ON_CR") Then
                ' Only step 1 is tested here. Later steps may use ON_CR, but they then need a
                ' duration other than 0000:00:00, which the step loop checks. intSteps is at least
                ' 1 at this point, so step 1 lies within the checked range.
                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP1_ON_CR")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Return Nothing
            End If

            '段数の調整
            Dim lngTempMax As Single
            ' These six values are the working limits for the step loop and for the start values.
            ' Each is filled below either from the configured limit alone or from the configured
            ' limit tightened by an enabled warning.
            Dim lngTempMin As Single
            ' lngHumiMax and lngHumiMin are Single, like the temperature and vacuum limits,
            ' so fractional limits are kept as they are.
            Dim lngHumiMax As Single
            Dim lngHumiMin As Single
            Dim lngPressMax As Single
            Dim lngPressMin As Single

            '温度上限
            If g_PgmData3.HedDBInf.blnWarnMax(OnKnd.TEMP) Then
                ' The step limits are the tighter of the configured range and the enabled
                ' warning limit. With a range maximum of 200 and a warning maximum of 150,
                ' steps may go up to 150. With a range minimum of -40 and a warning minimum of
                ' -20, they may go down to -20. Disabled warnings leave the configured range.
                lngTempMax = If(CSng(NUD_WarnTempMax.Value) > sngTempMax, sngTempMax, CSng(NUD_WarnTempMax.Value))
            Else
                lngTempMax = sngTempMax
            End If

            '温度下限
            If g_PgmData3.HedDBInf.blnWarnMin(OnKnd.TEMP) Then
                lngTempMin = If(CSng(NUD_WarnTempMin.Value) > sngTempMin, CType(Me.NUD_WarnTempMin.Value, Single), sngTempMin)
            Else
                lngTempMin = sngTempMin
            End If

            '湿度上限
            If g_PgmData3.HedDBInf.blnWarnMax(OnKnd.HUMI) Then
                lngHumiMax = If(CSng(NUD_WarnHumiMax.Value) > sngHumiMax, sngHumiMax, CSng(NUD_WarnHumiMax.Value))
            Else
                lngHumiMax = sngHumiMax
            End If

            '湿度下限
            If g_PgmData3.HedDBInf.blnWarnMin(OnKnd.HUMI) Then
                lngHumiMin = If(CSng(NUD_WarnHumiMin.Value) > sngHumiMin, CSng(NUD_WarnHumiMin.Value), sngHumiMin)
            Else
                lngHumiMin = sngHumiMin
            End If

            '真空上限
            If g_PgmData3.HedDBInf.blnWarnMax(OnKnd.PRESS) Then
                lngPressMax = If(CSng(NUD_WarnPressMax.Value) > sngPressMax, sngPressMax, CSng(NUD_WarnPressMax.Value))
            Else
                lngPressMax = sngPressMax
            End If

            '真空下限
            If g_PgmData3.HedDBInf.blnWarnMin(OnKnd.PRESS) Then
                ' Vacuum tightening applies on every type, even where the vacuum warnings were not
                ' validated above, because only blnWarnMin and blnWarnMax decide it. The same
                ' holds for humidity.
                lngPressMin = If(CSng(NUD_WarnPressMin.Value) > sngPressMin, CSng(NUD_WarnPressMin.Value), sngPressMin)
            Else
                lngPressMin = sngPressMin
            End If

            '段数
            For i = 1 To intSteps

                '温度未入力
                If g_PgmData3.str_Data(i, enmPGDATA.Temp) = "" Then
                    ' Only empty text is rejected here. "NOTHING" and the NAS text pass, and
                    ' the step then counts as having no temperature.
                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_OP_TEMP")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    ' The message includes the step number. Every per-step message below ends with
                    ' the same step-number suffix.
                    Return Nothing
                End If

                '「ON_CR」（同期）
                If g_PgmData3.str_Data(i, enmPGDATA.TempK) = rm.getString("ON_CR") Then
                    ' Column 7 is compared as exact text, so only this zero form is rejected here.
                    ' The duration parse further down reads the same column.
                    If g_PgmData3.str_Data(i, 7) = "0000:00:00" Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("T_TIME_ON_CR")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Return Nothing
                    End If
                End If

                ' Each of the four flags is assigned in both branches below before any use, so no
                ' value carries over from the previous step.
                Dim blnUSEPress As Boolean  '温度を使用するかしないか
                Dim blnUSEHumi As Boolean   '湿度を使用するかしないか
                Dim blnUSEVac As Boolean    '真空を使用するかしないか
                Dim blnUSEWall As Boolean   '壁面温度を使用するかしないか
                ' A value counts as used unless it is the NAS text, the literal "NOTHING" or
                ' empty. Humidity, vacuum and wall temperature also need their g_PrgInit flag
                ' to be 1. Temperature needs no flag.
                If g_PgmData3.str_Data(i, enmPGDATA.Temp) <> rm.getString("NAS") AndAlso g_PgmData3.str_Data(i, enmPGDATA.Temp) <> "NOTHING" AndAlso g_PgmData3.str_Data(i, enmPGDATA.Temp) <> "" Then
                    ' blnUSEPress is derived from the Temp column. blnUSEVac is the flag read from
                    ' the Press column.
                    blnUSEPress = True
                Else
                    blnUSEPress = False
                End If

                ' With lngHumi 0, a humidity value such as 50 still leaves blnUSEHumi False. The
                ' value is then neither range-checked nor counted in the combination checks.
                If g_PrgInit.PrgInit.lngHumi = 1 AndAlso g_PgmData3.str_Data(i, enmPGDATA.Humi) <> rm.getString("NAS") AndAlso g_PgmData3.str_Data(i, enmPGDATA.Humi) <> "NOTHING" AndAlso g_PgmData3.str_Data(i, enmPGDATA.Humi) <> "" Then
                    blnUSEHumi = True
                Else
                    blnUSEHumi = False
                End If
                If g_PrgInit.PrgInit.lngPress = 1 AndAlso g_PgmData3.str_Data(i, enmPGDATA.Press) <> rm.getString("NAS") AndAlso g_PgmData3.str_Data(i, enmPGDATA.Press) <> "NOTHING" AndAlso g_PgmData3.str_Data(i, enmPGDATA.Press) <> "" Then
                    blnUSEVac = True
                Else
                    blnUSEVac = False
                End If
                ' blnUSEWall only takes part in the combination checks. This method makes no range
                ' check on wall temperature.
                If g_PrgInit.PrgInit.lngWallTemp = 1 AndAlso g_PgmData3.str_Data(i, enmPGDATA.WallTemp) <> rm.getString("NAS") AndAlso g_PgmData3.str_Data(i, enmPGDATA.WallTemp) <> "NOTHING" AndAlso g_PgmData3.str_Data(i, enmPGDATA.WallTemp) <> "" Then
                    blnUSEWall = True
                Else
                    blnUSEWall = False
                End If

                '***** 温度データチェック *****
                If g_PrgInit.PrgInit.lngPrgDataType = 0 Then
                    If blnUSEPress = True Then
                        ' CType of step text to Single throws on non-numeric text. The Catch
                        ' then shows the exception message and returns False instead of a
                        ' range message.
                        If CType(g_PgmData3.str_Data(i, enmPGDATA.Temp), Single) < lngTempMin OrElse CType(g_PgmData3.str_Data(i, enmPGDATA.Temp), Single) > lngTempMax Then
                            ' The message shows the tightened lngTempMin..lngTempMax. It can be
                            ' narrower than the configured range when a temperature warning is
                            ' enabled.
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_TEMP_ERR")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i & ControlChars.CrLf & rm.getString("T_STEP_ERR2_1") & rm.getString("TEMP") & rm.getString("T_STEP_ERR2_2") & rm.getString("TEMP") & rm.getString("T_STEP_ERR2_3") & ControlChars.CrLf & ControlChars.CrLf & MsgStrAdjustment(rm.getString("READ_TEMP") & "：" & GetRoundDownVal(lngTempMin, g_PgmData3.HedDBInf.lngTempFormat).ToString(g_PgmData3.HedDBInf.strTempFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(lngTempMax, g_PgmData3.HedDBInf.lngTempFormat).ToString(g_PgmData3.HedDBInf.strTempFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Return Nothing
                        End If
                    End If
                    ' Type 1 skips the humidity range check, and the block below skips vacuum
                    ' for type 0.
                    If g_PrgInit.PrgInit.lngType <> 1 Then
                        If blnUSEHumi = True Then
                            ' Humidity is range-checked on types other than 1 even when blnHumi
                            ' above stayed False. This test uses blnUSEHumi, which needs only
                            ' lngHumi 1 and an entered value. Type 2 is one such case.
                            If CType(g_PgmData3.str_Data(i, enmPGDATA.Humi), Single) < lngHumiMin OrElse CType(g_PgmData3.str_Data(i, enmPGDATA.Humi), Single) > lngHumiMax Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_HUMI_ERR")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i & ControlChars.CrLf & rm.getString("T_STEP_ERR2_1") & rm.getString("HUMI") & rm.getString("T_STEP_ERR2_2") & rm.getString("HUMI") & rm.getString("T_STEP_ERR2_3") & ControlChars.CrLf & ControlChars.CrLf & MsgStrAdjustment(rm.getString("READ_HUMI") & "：" & GetRoundDownVal(lngHumiMin, g_PgmData3.HedDBInf.lngHumiFormat).ToString(g_PgmData3.HedDBInf.strHumiFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(lngHumiMax, g_PgmData3.HedDBInf.lngHumiFormat).ToString(g_PgmData3.HedDBInf.strHumiFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                Return Nothing
                            End If
                        End If
                    End If

                    '雰囲気調整機（不活性）以外
                    If g_PrgInit.PrgInit.lngType <> 0 Then
                        '真空使用
                        If blnUSEVac = True Then
                            ' For type 1 the vacuum value is range-checked only when vacuum
                            ' control is none of OFF_F, AIREXPOSURE, VACUUMING or INERT. For
                            ' type 3 it is always checked. Other types get no vacuum range
                            ' check here.
                            If (g_PrgInit.PrgInit.lngType = 1 AndAlso g_PgmData3.str_Data(i, enmPGDATA.PressCtrl) <> rm.getString("OFF_F") AndAlso g_PgmData3.str_Data(i, enmPGDATA.PressCtrl) <> rm.getString("AIREXPOSURE") AndAlso g_PgmData3.str_Data(i, enmPGDATA.PressCtrl) <> rm.getString("VACUUMING") AndAlso g_PgmData3.str_Data(i, enmPGDATA.PressCtrl) <> rm.getString("INERT")) OrElse g_PrgInit.PrgInit.lngType = 3 Then
                                ' The limits here are lngPressMin..lngPressMax, tightened by the
                                ' vacuum warnings when those are enabled, bounds included.
                                If CType(g_PgmData3.str_Data(i, enmPGDATA.Press), Single) < lngPressMin OrElse CType(g_PgmData3.str_Data(i, enmPGDATA.Press), Single) > lngPressMax Then
                                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_PRESS_ERR")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i & ControlChars.CrLf & rm.getString("T_STEP_ERR2_1") & rm.getString("PRESS") & rm.getString("T_STEP_ERR2_2") & rm.getString("PRESS") & rm.getString("T_STEP_ERR2_3") & ControlChars.CrLf & ControlChars.CrLf & MsgStrAdjustment(rm.getString("READ_PRESS") & "：" & GetRoundDownVal(lngPressMin, g_PgmData3.HedDBInf.lngPressFormat).ToString(g_PgmData3.HedDBInf.strPressFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(lngPressMax, g_PgmData3.HedDBInf.lngPressFormat).ToString(g_PgmData3.HedDBInf.strPressFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                    Return Nothing
                                End If
                            End If
                        End If
                    End If
                End If

                '全項目が無しならば
                If blnUSEPress = False AndAlso blnUSEHumi = False AndAlso blnUSEVac = False AndAlso blnUSEWall = False Then
                    ' Type 1 and compact units may save a step with nothing set. Others are
                    ' rejected, and the message depends on lngPress.
                    If Not (g_PrgInit.PrgInit.lngType = 1 OrElse g_PrgInit.PrgInit.lngCompact = 1) Then
                        ' The message is chosen by lngPress alone, not by which values were left
                        ' out.
                        If g_PrgInit.PrgInit.lngPress = 1 Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_ERROR_TEMP_PRESS_NON")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Else
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_ERROR_TEMP_NON")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        End If
                        Return Nothing
                    End If
                End If

                '温度設定が無し、湿度設定のみ有り
                If blnUSEPress = False Then
                    ' Taken together, the checks from here to the end of the combination block
                    ' reject every step without temperature that sets humidity or wall
                    ' temperature. They also reject a vacuum-only step when column 8 is ON_F. A
                    ' step without temperature passes in two cases: vacuum alone with column 8 not
                    ' ON_F, or nothing at all on type 1 or compact units.
                    If blnUSEHumi = True AndAlso blnUSEVac = False AndAlso blnUSEWall = False Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_ERROR_HUM_TEMP_NON")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Return Nothing
                    End If
                End If

                '温度設定が無し、壁面温度のみ有り
                If blnUSEPress = False AndAlso blnUSEHumi = False AndAlso blnUSEVac = False Then
                    If blnUSEWall = True Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_ERROR_WALL_TEMP_NON")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Return Nothing
                    End If
                End If

                '「ON_F」（試料時間設定）
                If blnUSEPress = False AndAlso g_PgmData3.str_Data(i, 8) = rm.getString("ON_F") AndAlso blnUSEHumi = False Then
                    If blnUSEVac = True AndAlso blnUSEWall = False Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_ERROR_SAMPLE_TEMP_NON")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Return Nothing
                    End If
                End If

                If g_PrgInit.PrgInit.lngPrgDataType = 0 Then
                    ' On a temperature-type program with column 8 ON_F, temperature must stand
                    ' alone. Adding humidity, vacuum or wall temperature is rejected here and
                    ' below, except humidity together with vacuum and/or wall temperature,
                    ' which passes when lngHumiPressCtrl is not 0.
                    If blnUSEPress = True AndAlso g_PgmData3.str_Data(i, 8) = rm.getString("ON_F") Then
                        ' With column 8 ON_F, the message depends on what joins temperature. Any
                        ' mix that includes humidity gives T_STEP_SAMPLE_ERR. Vacuum without
                        ' humidity gives T_STEP_SAMPLE_ERR1. Wall temperature alone gives
                        ' T_STEP_SAMPLE_ERR2.
                        If blnUSEHumi = True AndAlso blnUSEVac = False AndAlso blnUSEWall = False Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_SAMPLE_ERR")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Return Nothing
                        End If
                    End If
                End If

                If g_PrgInit.PrgInit.lngPrgDataType = 0 Then
                    If blnUSEPress = True AndAlso g_PgmData3.str_Data(i, 8) = rm.getString("ON_F") AndAlso blnUSEHumi = False Then
                        If blnUSEVac = True AndAlso blnUSEWall = False Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_SAMPLE_ERR1")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Return Nothing
                        End If
                    End If
                End If

                If g_PrgInit.PrgInit.lngPrgDataType = 0 Then
                    If blnUSEPress = True AndAlso g_PgmData3.str_Data(i, 8) = rm.getString("ON_F") AndAlso blnUSEHumi = False AndAlso blnUSEVac = False Then
                        If blnUSEWall = True Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_SAMPLE_ERR2")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Return Nothing
                        End If
                    End If
                End If

                '温度設定が無し、湿度設定あり
                If blnUSEPress = False Then
                    If blnUSEHumi = True Then
                        ' Humidity plus vacuum without temperature is rejected with the same
                        ' message as humidity alone. The remaining humidity combinations without
                        ' temperature follow below.
                        If blnUSEVac = True AndAlso blnUSEWall = False Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_ERROR_HUM_TEMP_NON")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Return Nothing
                        End If
                    End If
                End If

                If blnUSEPress = False Then
                    If blnUSEHumi = True AndAlso blnUSEVac = False Then
                        If blnUSEWall = True Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_ERROR_HUM_TEMP_NON")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Return Nothing
                        End If
                    End If
                End If

                '温度設定と湿度設定が無し
                If blnUSEPress = False AndAlso blnUSEHumi = False Then
                    If blnUSEVac = True Then
                        '壁面温度
                        If blnUSEWall = True Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_ERROR_WALL_TEMP_NON")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Return Nothing
                        End If
                    End If
                End If

                '湿度設定
                If blnUSEPress = True Then
                    '試料時間設定＝"OFF_F"または未入力
                    If g_PgmData3.str_Data(i, 8) = rm.getString("OFF_F") OrElse g_PgmData3.str_Data(i, 8) = "" Then
                        If blnUSEHumi = True Then
                            ' With column 8 OFF_F or empty, temperature plus humidity plus vacuum
                            ' is rejected only when lngHumiPressCtrl is 0. Temperature plus
                            ' humidity plus wall temperature, without vacuum, has no check here
                            ' and passes.
                            If blnUSEVac = True AndAlso blnUSEWall = False AndAlso g_PrgInit.PrgInit.lngHumiPressCtrl = 0 Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_HUMI_ERR1")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                Return Nothing
                            End If
                        End If
                    End If
                End If

                If g_PrgInit.PrgInit.lngPrgDataType = 0 Then
                    If blnUSEPress = True AndAlso g_PgmData3.str_Data(i, 8) = rm.getString("ON_F") Then
                        If blnUSEHumi = True Then
                            ' The earlier T_STEP_SAMPLE_ERR check needs vacuum and wall
                            ' temperature both absent. This one covers humidity with vacuum and is
                            ' skipped when lngHumiPressCtrl is not 0.
                            If blnUSEVac = True AndAlso blnUSEWall = False AndAlso g_PrgInit.PrgInit.lngHumiPressCtrl = 0 Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_SAMPLE_ERR")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                Return Nothing
                            End If
                        End If
                    End If
                End If

                If g_PrgInit.PrgInit.lngPrgDataType = 0 Then
                    If blnUSEPress = True AndAlso g_PgmData3.str_Data(i, 8) = rm.getString("ON_F") Then
                        If blnUSEHumi = True AndAlso blnUSEVac = False Then
                            If blnUSEWall = True AndAlso g_PrgInit.PrgInit.lngHumiPressCtrl = 0 Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_SAMPLE_ERR")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                Return Nothing
                            End If
                        End If
                    End If
                End If

                If g_PrgInit.PrgInit.lngPrgDataType = 0 Then
                    If blnUSEPress = True AndAlso g_PgmData3.str_Data(i, 8) = rm.getString("ON_F") AndAlso blnUSEHumi = False Then
                        If blnUSEVac = True Then
                            ' Vacuum plus wall temperature without humidity is rejected whatever
                            ' lngHumiPressCtrl holds. That flag only relaxes combinations that
                            ' include humidity.
                            If blnUSEWall = True Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_SAMPLE_ERR1")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                Return Nothing
                            End If
                        End If
                    End If
                End If

                '温度設定が無し、その他全て有り
                If blnUSEPress = False Then
                    If blnUSEHumi = True Then
                        If blnUSEVac = True Then
                            If blnUSEWall = True Then
                                ' Humidity, vacuum and wall temperature all set, with no
                                ' temperature, is rejected regardless of column 8 and
                                ' lngHumiPressCtrl.
                                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_ERROR_HUM_TEMP_NON")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                Return Nothing
                            End If
                        End If
                    End If
                End If

                If blnUSEPress = True Then
                    If g_PgmData3.str_Data(i, 8) = rm.getString("OFF_F") OrElse g_PgmData3.str_Data(i, 8) = "" Then
                        If blnUSEHumi = True Then
                            If blnUSEVac = True Then
                                If blnUSEWall = True AndAlso g_PrgInit.PrgInit.lngHumiPressCtrl = 0 Then
                                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_HUMI_ERR1")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                    Return Nothing
                                End If
                            End If
                        End If
                    End If
                End If

                If g_PrgInit.PrgInit.lngPrgDataType = 0 Then
                    If blnUSEPress = True AndAlso g_PgmData3.str_Data(i, 8) = rm.getString("ON_F") Then
                        If blnUSEHumi = True Then
                            If blnUSEVac = True Then
                                If blnUSEWall = True AndAlso g_PrgInit.PrgInit.lngHumiPressCtrl = 0 Then
                                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_SAMPLE_ERR")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                    Return Nothing
                                End If
                            End If
                        End If
                    End If
                End If

                '「真空制御」 ≠ イナート →「真空到達時間」  後段不等号で比較
                If (g_PrgInit.PrgInit.lngPress <> 1 OrElse CBool(g_PgmData3.str_Data(i, 5) <> rm.getString("INERT"))) AndAlso g_PgmData3.str_Data(i, 7) = "" Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_OP_TIME")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Return Nothing
                End If

                '「真空到達時間」>= 秒範囲  後段不等号で比較
                If (g_PrgInit.PrgInit.lngPress <> 1 OrElse CBool(g_PgmData3.str_Data(i, 5) <> rm.getString("INERT"))) AndAlso ((CLng(g_PgmData3.str_Data(i, 7).Substring(0, g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length)) * 3600 + CLng(g_PgmData3.str_Data(i, 7).Substring(g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2)) * 60 + CLng(g_PgmData3.str_Data(i, 7).Substring(g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2))) > g_PgmData3.HedDBInf.lngTimeMax OrElse (CLng(g_PgmData3.str_Data(i, 7).Substring(0, g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length)) * 3600 + CLng(g_PgmData3.str_Data(i, 7).Substring(g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2)) * 60 + CLng(g_PgmData3.str_Data(i, 7).Substring(g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2))) < g_PgmData3.HedDBInf.lngTimeMin) Then
                    ' Seconds appear in the range message only when lngPress is 1.
                    Dim strMsgTimeMax As String = g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString & " " & rm.getstring("HOUR") & " " & g_PgmData3.HedDBInf.lngTimeMax_Min.ToString & " " & rm.getstring("MIN")
                    If g_PrgInit.PrgInit.lngPress = 1 Then
                        strMsgTimeMax &= " " & g_PgmData3.HedDBInf.lngTimeMax_Sec.ToString & " " & rm.getstring("SEC")
                    End If
                    Dim strMsgTimeMin As String = g_PgmData3.HedDBInf.lngTimeMin_Hour.ToString & " " & rm.getstring("HOUR") & " " & g_PgmData3.HedDBInf.lngTimeMin_Min.ToString & " " & rm.getstring("MIN") & " "
                    If g_PrgInit.PrgInit.lngPress = 1 Then
                        strMsgTimeMin &= " " & g_PgmData3.HedDBInf.lngTimeMin_Sec.ToString & " " & rm.getstring("SEC")
                    End If
                    ' The message lists the minimum before the maximum. Both are built from the
                    ' header hour, minute and second fields, not from lngTimeMin and lngTimeMax.
                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_TIME_ERR1")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i & ControlChars.CrLf & ControlChars.CrLf & MsgStrAdjustment(rm.getString("T_STEP_TIME_ERR2") & "：" & strMsgTimeMin & " " & rm.getString("KARA") & " " & strMsgTimeMax), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Return Nothing
                End If

                '「デバイスマックス」 
                If g_PrgInit.PrgInit.lngPrgDataType = 0 AndAlso g_PrgInit.PrgInit.lngType <> 1 AndAlso g_PrgInit.PrgInit.lngSample = 1 Then
                    ' Both device checks apply only to temperature-type data on types other than
                    ' 1, with lngSample 1 and column 8 ON_F. Empty or NOTHING skips the check.
                    ' DevMax must be 0 to 50, bounds included, so 55 or -0.5 fails.
                    If g_PgmData3.str_Data(i, 8) = rm.getString("ON_F") Then
                        If g_PgmData3.str_Data(i, enmPGDATA.DevMax) <> "" AndAlso g_PgmData3.str_Data(i, enmPGDATA.DevMax) <> "NOTHING" Then
                            If CType(g_PgmData3.str_Data(i, enmPGDATA.DevMax), Single) < 0 OrElse CType(g_PgmData3.str_Data(i, enmPGDATA.DevMax), Single) > 50 Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_DEVMAX_ERR")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                Return Nothing
                            End If
                        End If
                    End If
                End If

                '「デバイスミン」
                If g_PrgInit.PrgInit.lngPrgDataType = 0 AndAlso g_PrgInit.PrgInit.lngType <> 1 AndAlso g_PrgInit.PrgInit.lngSample = 1 Then
                    If g_PgmData3.str_Data(i, 8) = rm.getString("ON_F") Then
                        If g_PgmData3.str_Data(i, enmPGDATA.DevMin) <> "" AndAlso g_PgmData3.str_Data(i, enmPGDATA.DevMin) <> "NOTHING" Then
                            ' DevMin mirrors DevMax: -50 and 0 pass, 0.1 fails. The two values are
                            ' never compared with each other.
                            If CType(g_PgmData3.str_Data(i, enmPGDATA.DevMin), Single) < -50 OrElse CType(g_PgmData3.str_Data(i, enmPGDATA.DevMin), Single) > 0 Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_DEVMIN_ERR")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                Return Nothing
                            End If
                        End If
                    End If
                End If

                ' Soak ON_F is rejected when any of columns 11, 13, 14 or 15 is ON_F in the
                ' same step.
                If g_PgmData3.str_Data(i, 11) = rm.getString("ON_F") OrElse g_PgmData3.str_Data(i, 13) = rm.getString("ON_F") OrElse g_PgmData3.str_Data(i, 14) = rm.getString("ON_F") OrElse g_PgmData3.str_Data(i, 15) = rm.getString("ON_F") Then
                    ' This soak test runs on every type and data type. It is not gated by lngType
                    ' or lngPrgDataType.
                    If g_PgmData3.str_Data(i, enmPGDATA.Soak) = rm.getString("ON_F") Then
                        MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_SOAK_ERR1")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Return Nothing
                    End If
                End If

                '雰囲気調整機
                If g_PrgInit.PrgInit.lngType = 1 Then
                    '真空制御あり
                    If g_PrgInit.PrgInit.lngPress = 1 Then
                        ' On type 1 with vacuum control, column 6 may not be ON_F while
                        ' control is VACUUMING, AIREXPOSURE, INERT or OFF_F.
                        If g_PgmData3.str_Data(i, enmPGDATA.PressCtrl) = rm.getString("VACUUMING") OrElse _
                        g_PgmData3.str_Data(i, enmPGDATA.PressCtrl) = rm.getString("AIREXPOSURE") OrElse _
                        g_PgmData3.str_Data(i, enmPGDATA.PressCtrl) = rm.getString("INERT") OrElse _
                        g_PgmData3.str_Data(i, enmPGDATA.PressCtrl) = rm.getString("OFF_F") Then
                            If g_PgmData3.str_Data(i, 6) = rm.getString("ON_F") Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_VENT_ERR")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                Return Nothing
                            End If
                        End If
                    End If

                    '真空制御 ＝ イナートならば
                    If g_PgmData3.str_Data(i, enmPGDATA.PressCtrl) = rm.getString("INERT") Then
                        '繰り返し数
                        If g_PgmData3.str_Data(i, enmPGDATA.InertCnt) <> "" AndAlso g_PgmData3.str_Data(i, enmPGDATA.InertCnt) <> "NOTHING" Then
                            ' The repeat count must be 1 to 99. CLng rounds text such as "3.5"
                            ' to 4 before the test.
                            If CLng(g_PgmData3.str_Data(i, enmPGDATA.InertCnt)) < 1 OrElse CLng(g_PgmData3.str_Data(i, enmPGDATA.InertCnt)) > 99 Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_INERTCNT_ERR")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                Return Nothing
                            End If

                            ' Both inert pressures are checked against the raw g_PrgInit
                            ' pressure limits, not the rounded or warning-tightened ones. They
                            ' are checked only when a repeat count is entered.
                            If CType(g_PgmData3.str_Data(i, enmPGDATA.InertMin), Single) < g_PrgInit.PrgInit.lngPressMin OrElse CType(g_PgmData3.str_Data(i, enmPGDATA.InertMin), Single) > g_PrgInit.PrgInit.lngPressMax Then
                                ' InertMin is tested against lngPressMin..lngPressMax, bounds
                                ' included. Empty or non-numeric text throws in the conversion and
                                ' ends in the Catch.
                                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_INERTMAX_ERR")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                Return Nothing
                            End If

                            ' InertMax gets the same test. The two values are not compared with
                            ' each other, so an InertMin above InertMax passes.
                            If CType(g_PgmData3.str_Data(i, enmPGDATA.InertMax), Single) < g_PrgInit.PrgInit.lngPressMin OrElse CType(g_PgmData3.str_Data(i, enmPGDATA.InertMax), Single) > g_PrgInit.PrgInit.lngPressMax Then
                                MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_INERTMIN_ERR")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                Return Nothing
                            End If
                        End If
                    End If

                    '真空制御＝"通常制御"または未入力ならば
                    If g_PgmData3.str_Data(i, enmPGDATA.PressCtrl) = rm.getString("USUALCTRL") OrElse g_PgmData3.str_Data(i, enmPGDATA.PressCtrl) = "" OrElse g_PgmData3.str_Data(i, enmPGDATA.PressCtrl) = "NOTHING" Then
                        '真空設定が無い場合
                        If g_PgmData3.str_Data(i, 3) = rm.getString("NAS") OrElse g_PgmData3.str_Data(i, 3) = "" OrElse g_PgmData3.str_Data(i, 3) = "NOTHING" Then
                            ' On type 1, a step whose vacuum control is usual, empty or NOTHING
                            ' must also have column 3 set. NAS, empty or NOTHING in column 3 is
                            ' rejected.
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_PRESSCTRL_ERR")) & ControlChars.CrLf & rm.getString("STEP_N") & "：" & i, rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Return Nothing
                        End If
                    End If
                End If
            Next

            '登録内容のエラーチェック
            If g_PgmData3.lng_SumTime = 0 Then
                ' lng_SumTime is read as already computed. This method does not update it, so it
                ' must be current before SaveCheck runs.
                MessageBox.Show(MsgStrAdjustment(rm.getString("T_TIME_ERR")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Return Nothing
            End If

            '累計時間が求められない場合
            If (txt_SumTime.Text = rm.getString("SUM")) Then
                ' A total-time box that reads exactly the SUM resource text fails the save.
                MessageBox.Show(MsgStrAdjustment(rm.getString("T_COUNT_SUM")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Return Nothing
            End If

            '【繰り返し1】繰り返し先がステップ数を超えていないか
            If (g_PgmData3.DataIdxInf.Count(0).lngCountSet = 0 AndAlso NUD_Count1.Value > 0 AndAlso NUD_Count1T.Value > intSteps) Then
                ' Repeat 1 is tested only when lngCountSet is 0 and NUD_Count1 is above 0. With
                ' intSteps 5, a target step of 6 is rejected and 5 passes.
                MessageBox.Show(MsgStrAdjustment(rm.getString("T_COUNT_MAX1")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Return Nothing
            End If

            If (g_PgmData3.DataIdxInf.Count(0).lngCountSet = 0) Then
                '繰り返し開始が同期の場合、繰り返し終了と開始前の温度が一致していない時エラー
                If (g_PgmData3.str_Data(g_PgmData3.DataIdxInf.Count(0).lngFrom, enmPGDATA.TempK) = rm.getString("ON_CR") And g_PgmData3.str_Data(g_PgmData3.DataIdxInf.Count(0).lngTo, enmPGDATA.Temp) <> g_PgmData3.str_Data(g_PgmData3.DataIdxInf.Count(0).lngFrom - 1, enmPGDATA.Temp)) Then
                    ' The message names step lngTo and step lngFrom - 1, the two steps whose
                    ' temperature texts differ.
                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_TEMP_MISMATCH")) & ControlChars.CrLf & rm.getString("REPEAT_ORI") & "：" & g_PgmData3.DataIdxInf.Count(0).lngTo & ControlChars.CrLf & rm.getString("REPEAT_DES") & "：" & (g_PgmData3.DataIdxInf.Count(0).lngFrom - 1), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Return Nothing
                End If
            End If

            '【繰り返し2】繰り返し先がステップ数を超えていないか
            If (g_PgmData3.DataIdxInf.Count(1).lngCountSet = 0 AndAlso NUD_Count2.Value > 0 AndAlso NUD_Count2T.Value > intSteps) Then
                ' Repeat 2 follows the same rules as repeat 1, using Count(1), NUD_Count2 and
                ' NUD_Count2T.
                MessageBox.Show(MsgStrAdjustment(rm.getString("T_COUNT_MAX2")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Return Nothing
            End If

            If (g_PgmData3.DataIdxInf.Count(1).lngCountSet = 0) Then
                '繰り返し開始が同期の場合、繰り返し終了と開始前の温度が一致していない時エラー
                If (g_PgmData3.str_Data(g_PgmData3.DataIdxInf.Count(1).lngFrom, enmPGDATA.TempK) = rm.getString("ON_CR") And g_PgmData3.str_Data(g_PgmData3.DataIdxInf.Count(1).lngTo, enmPGDATA.Temp) <> g_PgmData3.str_Data(g_PgmData3.DataIdxInf.Count(1).lngFrom - 1, enmPGDATA.Temp)) Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_TEMP_MISMATCH")) & ControlChars.CrLf & rm.getString("REPEAT_ORI") & "：" & g_PgmData3.DataIdxInf.Count(1).lngTo & ControlChars.CrLf & rm.getString("REPEAT_DES") & "：" & (g_PgmData3.DataIdxInf.Count(1).lngFrom - 1), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Return Nothing
                End If
            End If

            'メモエラー 
            If System.Text.Encoding.GetEncoding(932).GetByteCount(txt_PrgMemo.Text.Trim) > gc_lngPRGMemoMax Then
                ' The limit counts code page 932 bytes of the trimmed memo, so a double-byte
                ' character uses two of gc_lngPRGMemoMax and an ASCII character uses one. The memo
                ' is stored into DataIdxInf right after this check. It stays stored even if a
                ' later check fails.
                MessageBox.Show(MsgStrAdjustment(rm.getString("T_MEMO_ERR")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Return Nothing
            End If

            'メモピックアップ
            g_PgmData3.DataIdxInf.strMemo = txt_PrgMemo.Text.Trim

            '名称エラー
            Dim strName As String, strByte As String
            strName = txt_PrgName.Text.Trim
            ' strByte holds the byte count as text. The comparison below converts it back to a
            ' number.
            strByte = System.Text.Encoding.GetEncoding(932).GetByteCount(strName)
            ' The name must be non-empty, at most gc_lngPRGNameMax characters, and as many
            ' code page 932 bytes as characters. That admits only single-byte characters, such
            ' as ASCII and half-width katakana.
            If strName.Length > gc_lngPRGNameMax OrElse strName.Length <> strByte OrElse strName.Length <= 0 Then
                ' A name of 10 single-byte characters has length 10 and byte count 10. One
                ' double-byte character makes the byte count exceed the length, so the name fails.
                MessageBox.Show(MsgStrAdjustment(rm.getString("T_NAME_ERR")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Return Nothing
            Else
                '名称チェック
                For i = 0 To Len(strName) - 1 Step 1
                    ' Allowed are the listed punctuation, space, vbBack, A–Z, a–z, 0–9 and
                    ' half-width katakana ｩ–ｯ and ｱ–ﾟ. Half-width ｦ, ｧ, ｨ and ｰ fall outside
                    ' these ranges and are rejected.
                    If strName(i) <> "!"c And strName(i) <> "#"c And strName(i) <> "$"c And strName(i) <> "%"c And strName(i) <> "&"c And strName(i) <> "'"c And strName(i) <> "("c And strName(i) <> ")"c And strName(i) <> "="c And strName(i) <> ";"c And strName(i) <> "."c And strName(i) <> "+"c And strName(i) <> "_"c And strName(i) <> "-"c And strName(i) <> " "c And strName(i) <> vbBack Then
                        ' And and Or evaluate every operand, so all ranges are tested for each
                        ' character. A character fails only when it is outside every listed range
                        ' and is not one of the punctuation characters above. The loop stops at
                        ' the first failing character.
                        If (strName(i) < "A"c Or strName(i) > "Z"c) And (strName(i) < "a"c Or strName(i) > "z"c) And (strName(i) < "ｩ"c Or strName(i) > "ｯ"c) And (strName(i) < "ｱ"c Or strName(i) > "ﾟ"c) And (strName(i) < "0"c Or strName(i) > "9"c) Then
                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_NAME_ERR")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Return Nothing
                        End If
                    End If
                Next i
            End If

            '終了時設定ID/終了時設定プログラムNoの設定 
            If cmb_Exit_Syori.SelectedIndex = 3 Then
                ' Index 3 sets the exit program number from NUD_PGMNo and sets the exit step to 1.
                ' Index 2 sets lngExit_ConNo from NUD_ConNo. Other indexes leave both fields as
                ' they were. These writes come before the start-value checks, so they stay in
                ' g_PgmData3 even if a start value is rejected.
                g_PgmData3.DataIdxInf.lngExit_PGNo = CType(NUD_PGMNo.Value, Long)
                g_PgmData3.DataIdxInf.lngExit_PGStep = 1
            ElseIf cmb_Exit_Syori.SelectedIndex = 2 Then
                g_PgmData3.DataIdxInf.lngExit_ConNo = CType(NUD_ConNo.Value, Long)
            End If

            ' Start values are checked and stored only for temperature-type data. Otherwise this
            ' method leaves lngStart untouched.
            If g_PrgInit.PrgInit.lngPrgDataType = 0 Then
                '開始設定温度 
                If cmb_StartTemp.SelectedIndex = 2 Then
                    '開始許容範囲エラーならば
                    If CType(NUD_StartTemp.Value, Single) < lngTempMin OrElse CType(NUD_StartTemp.Value, Single) > lngTempMax Then
                        ' Index 2 rejects an out-of-range start temperature with a message.
                        ' Indexes 0 and 1 below correct it silently. The range is the tightened
                        ' lngTempMin..lngTempMax used for the steps.
                        MessageBox.Show(MsgStrAdjustment(rm.getString("ERROR_START_TEMP")) & ControlChars.CrLf & rm.getString("T_STEP_ERR2_1") & rm.getString("TEMP") & rm.getString("T_STEP_ERR2_2") & rm.getString("TEMP") & rm.getString("T_STEP_ERR2_3") & ControlChars.CrLf & ControlChars.CrLf & MsgStrAdjustment(rm.getString("READ_TEMP") & "：" & GetRoundDownVal(lngTempMin, g_PgmData3.HedDBInf.lngTempFormat).ToString(g_PgmData3.HedDBInf.strTempFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(lngTempMax, g_PgmData3.HedDBInf.lngTempFormat).ToString(g_PgmData3.HedDBInf.strTempFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Return Nothing
                    End If
                End If

                ' With indexes 0 and 1, an out-of-range start temperature is replaced without
                ' a message. It becomes 23 if 23 lies within the limits, otherwise the lower
                ' limit. With limits 30..200 it becomes 30.
                If cmb_StartTemp.SelectedIndex = 0 OrElse cmb_StartTemp.SelectedIndex = 1 Then
                    '開始許容範囲がエラーならば
                    If CType(NUD_StartTemp.Value, Single) < lngTempMin OrElse CType(NUD_StartTemp.Value, Single) > lngTempMax Then
                        '下限＜＝室温＜＝上限⇒室温を設定
                        If lngTempMin <= 23 AndAlso 23 <= lngTempMax Then
                            ' Setting Value outside the control's Minimum..Maximum throws,
                            ' which the Catch reports as a failed save.
                            NUD_StartTemp.Value = 23
                            'それ以外⇒下限を設定
                        Else
                            ' The lower limit is used even when the value was above the upper
                            ' limit. With limits -40..10 and a value of 50, the start becomes -40,
                            ' because 23 is outside the limits.
                            NUD_StartTemp.Value = lngTempMin
                        End If
                        ' The value is stored times 1000 as a Long, so 23.5 becomes 23500. The
                        ' conversion of the Decimal product to Long rounds any remaining fraction.
                        g_PgmData3.DataIdxInf.lngStart(OnKnd.TEMP) = CType(NUD_StartTemp.Value * 1000, Long)
                        ' The jump skips the store below, which would write the same value again.
                        GoTo AddStartTemp
                    End If
                End If

                ' This store is reached by an in-range value for indexes 0, 1 and 2. Any other
                ' index also reaches it, with no range test at all.
                g_PgmData3.DataIdxInf.lngStart(OnKnd.TEMP) = CType(NUD_StartTemp.Value * 1000, Long)
AddStartTemp:
                ' Start humidity applies only to types other than 1, and start pressure only
                ' to types other than 0. All start settings apply only to temperature-type
                ' data.
                If g_PrgInit.PrgInit.lngType <> 1 Then
                    '開始設定湿度ありならば
                    If g_PrgInit.PrgInit.lngHumi = 1 Then
                        '開始設定湿度の実設定 
                        If cmb_StartHumi.SelectedIndex = 2 Then
                            '開始許容範囲エラーならば
                            If NUD_StartHumi.Value < lngHumiMin OrElse lngHumiMax < NUD_StartHumi.Value Then
                                ' Here the Decimal control value is compared with the Single
                                ' limits directly. Temperature and vacuum convert the control
                                ' value to Single first.
                                MessageBox.Show(MsgStrAdjustment(rm.getString("ERROR_START_HUM")) & ControlChars.CrLf & rm.getString("T_STEP_ERR2_1") & rm.getString("HUMI") & rm.getString("T_STEP_ERR2_2") & rm.getString("HUMI") & rm.getString("T_STEP_ERR2_3") & ControlChars.CrLf & ControlChars.CrLf & MsgStrAdjustment(rm.getString("READ_HUMI") & "：" & GetRoundDownVal(lngHumiMin, g_PgmData3.HedDBInf.lngHumiFormat).ToString(g_PgmData3.HedDBInf.strHumiFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(lngHumiMax, g_PgmData3.HedDBInf.lngHumiFormat).ToString(g_PgmData3.HedDBInf.strHumiFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                Return Nothing
                            End If
                        End If
                    End If

                    '標準設定についても同様の処理を行う
                    If g_PrgInit.PrgInit.lngHumi = 1 Then
                        If cmb_StartHumi.SelectedIndex = 0 OrElse cmb_StartHumi.SelectedIndex = 1 Then
                            '開始許容範囲がエラーならば
                            If NUD_StartHumi.Value < lngHumiMin OrElse NUD_StartHumi.Value > lngHumiMax Then
                                '下限＜＝標準湿度＜＝上限⇒標準湿度を設定
                                If lngHumiMin <= 60 AndAlso 60 <= lngHumiMax Then
                                    ' The fallback mirrors temperature: 60 if it lies within
                                    ' the humidity limits, otherwise the lower limit. For
                                    ' example, 60 is stored as 60000.
                                    NUD_StartHumi.Value = 60
                                    'それ以外⇒下限を設定
                                Else
                                    NUD_StartHumi.Value = lngHumiMin
                                End If
                                g_PgmData3.DataIdxInf.lngStart(OnKnd.HUMI) = CType(NUD_StartHumi.Value * 1000, Long)
                                GoTo AddStartHumi
                            End If
                        End If
                    End If

                    ' This line is reached whenever the type is not 1, including when lngHumi
                    ' is not 1, so the control's value is stored in either case.
                    g_PgmData3.DataIdxInf.lngStart(OnKnd.HUMI) = CType(NUD_StartHumi.Value * 1000, Long)
AddStartHumi:
                End If

                ' Vacuum start settings are considered only for types other than 0. With lngPress
                ' not 1, the control value is stored without any range test.
                If g_PrgInit.PrgInit.lngType <> 0 Then
                    '開始設定真空ありならば
                    If g_PrgInit.PrgInit.lngPress = 1 Then
                        '開始設定真空の実設定 
                        If cmb_StartPress.SelectedIndex = 2 Then
                            '開始許容範囲エラーならば
                            If CType(NUD_StartPress.Value, Single) < lngPressMin OrElse CType(NUD_StartPress.Value, Single) > lngPressMax Then
                                ' The message shows the tightened vacuum range
                                ' lngPressMin..lngPressMax.
                                MessageBox.Show(MsgStrAdjustment(rm.getString("ERROR_START_PRESS")) & ControlChars.CrLf & rm.getString("T_STEP_ERR2_1") & rm.getString("PRESS") & rm.getString("T_STEP_ERR2_2") & rm.getString("PRESS") & rm.getString("T_STEP_ERR2_3") & ControlChars.CrLf & ControlChars.CrLf & MsgStrAdjustment(rm.getString("READ_PRESS") & "：" & GetRoundDownVal(lngPressMin, g_PgmData3.HedDBInf.lngPressFormat).ToString(g_PgmData3.HedDBInf.strPressFormat) & " " & rm.getString("KARA") & " " & GetRoundDownVal(lngPressMax, g_PgmData3.HedDBInf.lngPressFormat).ToString(g_PgmData3.HedDBInf.strPressFormat)), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                Return Nothing
                            End If
                        End If
                    End If

                    If g_PrgInit.PrgInit.lngPress = 1 Then
                        If cmb_StartPress.SelectedIndex = 0 OrElse cmb_StartPress.SelectedIndex = 1 Then
                            '開始許容範囲がエラーならば
                            If CType(NUD_StartPress.Value, Single) < lngPressMin OrElse CType(NUD_StartPress.Value, Single) > lngPressMax Then
                                Dim fltRoomTemp As Single         '大気圧
                                ' Type 3 uses 101.3 as its atmospheric default and other types
                                ' use 1013. Stored times 1000, 101.3 becomes 101300.
                                If 3 = g_PrgInit.PrgInit.lngType Then
                                    fltRoomTemp = 101.3
                                Else
                                    fltRoomTemp = 1013
                                End If

                                '下限＜＝大気圧＜＝上限⇒大気圧を設定
                                If lngPressMin <= fltRoomTemp AndAlso fltRoomTemp <= lngPressMax Then
                                    ' On type 3 with limits 0..200, the start becomes 101.3. On
                                    ' another type with the same limits, 1013 is outside, so the
                                    ' lower limit 0 is used.
                                    NUD_StartPress.Value = fltRoomTemp
                                    'それ以外⇒下限を設定
                                Else
                                    NUD_StartPress.Value = lngPressMin
                                End If
                                g_PgmData3.DataIdxInf.lngStart(OnKnd.PRESS) = CType(NUD_StartPress.Value * 1000, Long)
                                GoTo AddStartPress
                            End If
                        End If
                    End If
                    ' This store is reached for any combo index when lngPress is not 1. When
                    ' lngPress is 1, it is reached for an in-range value under indexes 0, 1 or 2,
                    ' and for any other index without a test.
                    g_PgmData3.DataIdxInf.lngStart(OnKnd.PRESS) = CType(NUD_StartPress.Value * 1000, Long)
AddStartPress:
                End If
            End If
            ' Reached only when no earlier check returned, so True means every check passed.
            SaveCheck = True

        Catch ex As Exception
            ' Any exception, such as a failed text-to-number conversion or a slice beyond the
            ' text, ends the check with its message and False.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' The Catch sets False explicitly, the same result each early Return Nothing gives.
            ' The return value alone does not tell a caller whether an exception or a failed check
            ' ended the method.
            SaveCheck = False
        End Try

    End Function

#End Region

End Class
End Namespace
