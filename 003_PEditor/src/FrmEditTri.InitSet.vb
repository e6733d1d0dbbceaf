Imports VB = Microsoft.VisualBasic
Namespace EditTri
Partial Public Class FrmEditTri
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 初期設定処理 (前画面引継ぎ+ 表示初期処理)
    ''' </summary>
    ''' <param name="blnTimeUpdate">true:時間更新あり / false:時間更新なし</param>
    Private Sub InitSet(Optional ByVal blnTimeUpdate As Boolean = True)
        ' sngVal is scratch space, reused by each block below to hold one converted stored value
        ' before it is clamped and written to a control.
        Dim intCnt As Integer
        Dim sngVal As Single
        ' Each feature counts as present only when its PrgInit field is exactly 1, so 0, 2 or any
        ' other value disables the matching controls.
        Dim blnHumiOK As Boolean = (g_PrgInit.PrgInit.lngHumi = 1)
        Dim blnRefOK As Boolean = (g_PrgInit.PrgInit.lngRef = 1)
        Dim blnSampleOK As Boolean = (g_PrgInit.PrgInit.lngSample = 1)
        Dim blnWindOK As Boolean = (g_PrgInit.PrgInit.lngWind = 1)
        Dim blnHeaterOK As Boolean = (g_PrgInit.PrgInit.lngHeater = 1)
        Dim blnDehuOK As Boolean = (g_PrgInit.PrgInit.lngDehu = 1)
        Dim blnSubHuOK As Boolean = (g_PrgInit.PrgInit.lngSubHu = 1)
        Dim blnAutoDrainOK As Boolean = (g_PrgInit.PrgInit.lngAutoDrain = 1)
        ' Temperature-switch timing is active when strTS holds text other than
        ' rm.getString("OFF_F"); an empty strTS and the OFF_F text both disable it.
        Dim blnTSONOK As Boolean = (g_PrgInit.PrgInit.strTS <> "" AndAlso g_PrgInit.PrgInit.strTS <> rm.getString("OFF_F"))
        ' Alarm group boxes are usable only when lngPrgDataType is 0; any other data type greys
        ' them out as a whole.
        Dim blnHYOKMode As Boolean = (g_PrgInit.PrgInit.lngPrgDataType = 0)
        ' A single pressure switch governs seven kinds of per-step control plus the start-pressure
        ' and pressure-alarm fields below.
        Dim blnPressOK As Boolean = (g_PrgInit.PrgInit.lngPress = 1)

        ' 湿度・温度の表示制御
        For intCnt = 0 To 6
            ' Indexes 0 to 6 cover seven step rows, and each control array must have at least
            ' seven elements or this loop fails. Every control takes the Window colour when usable
            ' and the Control colour when not, so disabled rows look read-only.
            txt_Humi(intCnt).Enabled = blnHumiOK                                                                'STEP1開始湿度
            txt_Humi(intCnt).BackColor = IIf(blnHumiOK, SystemColors.Window, SystemColors.Control)
            cmb_Humi(intCnt).Enabled = blnHumiOK                                                                'STEP1開始湿度 湿度入力方法
            cmb_Humi(intCnt).BackColor = IIf(blnHumiOK, SystemColors.Window, SystemColors.Control)
            txt_Ref(intCnt).Enabled = blnRefOK                                                                  '基準温度
            txt_Ref(intCnt).BackColor = IIf(blnRefOK, SystemColors.Window, SystemColors.Control)
            cmb_Sample(intCnt).Enabled = blnSampleOK                                                            '制御サンプル
            cmb_Sample(intCnt).BackColor = IIf(blnSampleOK, SystemColors.Window, SystemColors.Control)
            ' The deviation limits follow the control-sample switch rather than a switch of their
            ' own, so turning sampling off also locks both deviation fields.
            txt_DevMax(intCnt).Enabled = blnSampleOK                                                            '偏差MAX
            txt_DevMax(intCnt).BackColor = IIf(blnSampleOK, SystemColors.Window, SystemColors.Control)
            txt_DevMin(intCnt).Enabled = blnSampleOK                                                            '偏差MIN
            txt_DevMin(intCnt).BackColor = IIf(blnSampleOK, SystemColors.Window, SystemColors.Control)
            cmb_Wind(intCnt).Enabled = blnWindOK                                                                '送風機切替
            cmb_Wind(intCnt).BackColor = IIf(blnWindOK, SystemColors.Window, SystemColors.Control)
            cmb_Heater(intCnt).Enabled = blnHeaterOK                                                            '加熱器
            cmb_Heater(intCnt).BackColor = IIf(blnHeaterOK, SystemColors.Window, SystemColors.Control)
            cmb_Dehu(intCnt).Enabled = blnDehuOK                                                                '除湿器
            cmb_Dehu(intCnt).BackColor = IIf(blnDehuOK, SystemColors.Window, SystemColors.Control)
            cmb_SubHu(intCnt).Enabled = blnSubHuOK                                                              '加湿器Sub
            cmb_SubHu(intCnt).BackColor = IIf(blnSubHuOK, SystemColors.Window, SystemColors.Control)
            cmb_AutoDrain(intCnt).Enabled = blnAutoDrainOK                                                      '自動排水弁
            cmb_AutoDrain(intCnt).BackColor = IIf(blnAutoDrainOK, SystemColors.Window, SystemColors.Control)
            txt_TSON(intCnt).Enabled = blnTSONOK                                                                '高温チャンバー連動タイミング
            txt_TSON(intCnt).BackColor = IIf(blnTSONOK, SystemColors.Window, SystemColors.Control)
            ' The pressure value, manual-control choice, vent valve, supply switch and the three
            ' inert-gas fields all share blnPressOK.
            txt_Press(intCnt).Enabled = blnPressOK                                                              '圧力
            txt_Press(intCnt).BackColor = IIf(blnPressOK, SystemColors.Window, SystemColors.Control)
            cmb_PressCtrl(intCnt).Enabled = blnPressOK                                                          '圧力人力制御指定
            cmb_PressCtrl(intCnt).BackColor = IIf(blnPressOK, SystemColors.Window, SystemColors.Control)
            cmb_Vent(intCnt).Enabled = blnPressOK                                                               'ベントバルブ制御
            cmb_Vent(intCnt).BackColor = IIf(blnPressOK, SystemColors.Window, SystemColors.Control)
            cmb_Press(intCnt).Enabled = blnPressOK                                                              '供給切替
            cmb_Press(intCnt).BackColor = IIf(blnPressOK, SystemColors.Window, SystemColors.Control)
            txt_InertCnt(intCnt).Enabled = blnPressOK                                                           '不活性ガス供給カウンタ
            txt_InertCnt(intCnt).BackColor = IIf(blnPressOK, SystemColors.Window, SystemColors.Control)
            txt_InertMax(intCnt).Enabled = blnPressOK                                                           '不活性ガスMAX圧力
            txt_InertMax(intCnt).BackColor = IIf(blnPressOK, SystemColors.Window, SystemColors.Control)
            txt_InertMin(intCnt).Enabled = blnPressOK                                                           '不活性ガスMIN圧力
            txt_InertMin(intCnt).BackColor = IIf(blnPressOK, SystemColors.Window, SystemColors.Control)
        Next intCnt

        ' 開始温度入力範囲設定
        With NUD_StartTemp
            ' The start-temperature range is always set from the configured limits, rounded down
            ' to the temperature precision, and this runs even when other features are off.
            .Maximum = GetRoundDownVal(g_PrgInit.PrgInit.lngTempMax, g_PgmData3.HedDBInf.lngTempFormat)
            .Minimum = GetRoundDownVal(g_PrgInit.PrgInit.lngTempMin, g_PgmData3.HedDBInf.lngTempFormat)
            ' The value is compared with the unrounded limits but replaced with the rounded one,
            ' so a value beyond a limit lands on that limit at display precision.
            If .Value > g_PrgInit.PrgInit.lngTempMax Then
                .Value = GetRoundDownVal(g_PrgInit.PrgInit.lngTempMax, g_PgmData3.HedDBInf.lngTempFormat)
            ElseIf .Value < g_PrgInit.PrgInit.lngTempMin Then
                .Value = GetRoundDownVal(g_PrgInit.PrgInit.lngTempMin, g_PgmData3.HedDBInf.lngTempFormat)
            End If
        End With

        ' The start-humidity combo box also follows the humidity switch. When it is off,
        ' SelectedIndex -1 leaves nothing selected.
        cmb_StartHumi.Enabled = blnHumiOK
        If cmb_StartHumi.Enabled = False Then
            cmb_StartHumi.SelectedIndex = -1
        Else
            ' The stored choice is used directly as the list position, so lngStartInfHumi must be
            ' a valid index into cmb_StartHumi's items.
            cmb_StartHumi.SelectedIndex = g_PgmData3.DataIdxInf.lngStartInfHumi
        End If

        With NUD_StartHumi

            ' The numeric start humidity can be typed only when list entry 2 is selected. Entries
            ' 0 and 1 leave it read-only even with humidity on.
            .Enabled = (cmb_StartHumi.SelectedIndex = 2 And blnHumiOK)

            If blnHumiOK = False Then
                ' When humidity is off, only the text is cleared, and Maximum and Minimum keep
                ' whatever they held before.
                .Text = ""
            Else
                ' 開始湿度入力範囲設定
                .Maximum = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMax, g_PgmData3.HedDBInf.lngHumiFormat)
                .Minimum = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMin, g_PgmData3.HedDBInf.lngHumiFormat)

                ' Out-of-range values are pulled to the rounded limit, and Text is written
                ' together with Value so the displayed text agrees with Value.
                If .Value > g_PrgInit.PrgInit.lngHumiMax Then
                    .Value = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMax, g_PgmData3.HedDBInf.lngHumiFormat)
                    .Text = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMax, g_PgmData3.HedDBInf.lngHumiFormat).ToString
                ElseIf .Value < g_PrgInit.PrgInit.lngHumiMin Then
                    .Value = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMin, g_PgmData3.HedDBInf.lngHumiFormat)
                    .Text = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMin, g_PgmData3.HedDBInf.lngHumiFormat).ToString
                ' Stored data is loaded only into an empty field, so a number the user already
                ' sees is not overwritten on a later call.
                ElseIf .Text = "" Then
                    ' lngStart(1) holds humidity in thousandths. For example, 55500 becomes 55.5
                    ' before rounding, and the Format-then-Val round trip makes the number match
                    ' the configured display format.
                    sngVal = Val(VB.Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngStart(1) / 1000, g_PgmData3.HedDBInf.lngHumiFormat), g_PgmData3.HedDBInf.strHumiFormat))

                    ' The converted stored value is clamped to the range set just above, because
                    ' assigning a Value outside Minimum..Maximum would not be accepted.
                    If sngVal > .Maximum Then
                        .Value = .Maximum
                        .Text = .Maximum.ToString
                    ElseIf sngVal < .Minimum Then
                        .Value = .Minimum
                        .Text = .Minimum.ToString
                    Else
                        .Value = sngVal
                        .Text = sngVal.ToString
                    End If
                End If
            End If
        End With

        ' 警報最大最小設定
        grb_Warn.Enabled = blnHYOKMode
        ' The deviation alarm group for temperature and humidity follows the same data-type rule
        ' as the max/min alarm group.
        grb_WarnDev.Enabled = blnHYOKMode

        ' 警報温度設定
        With NUD_WarnTempMax
            ' Index 0 of blnWarnMax is the temperature channel. The field is usable only when the
            ' program header has that alarm switched on.
            .Enabled = g_PgmData3.HedDBInf.blnWarnMax(0)

            If .Enabled = False Then
                .Text = ""
            ' The stored alarm is loaded only when the field is empty and its current Value lies
            ' within sngWarnTempMin..sngWarnTempMax. Otherwise the field is left as it is.
            ElseIf .Text = "" And (.Value <= g_PrgInit.PrgInit.sngWarnTempMax And .Value >= g_PrgInit.PrgInit.sngWarnTempMin) Then
                ' lngWarnMax(0) is in thousandths of the temperature unit, so 85000 becomes 85
                ' before rounding and formatting.
                sngVal = Val(VB.Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngWarnMax(0) / 1000, g_PgmData3.HedDBInf.lngTempFormat), g_PgmData3.HedDBInf.strTempFormat))
                ' The clamp uses the control's own Maximum and Minimum, which this method does not
                ' set for alarm fields, so their range comes from wherever else they are
                ' configured.
                If sngVal > .Maximum Then
                    .Value = .Maximum
                    .Text = .Maximum.ToString
                ElseIf sngVal < .Minimum Then
                    .Value = .Minimum
                    .Text = .Minimum.ToString
                Else
                    .Value = sngVal
                    .Text = sngVal.ToString
                End If
            End If
        End With
        With NUD_WarnTempMin
            ' The minimum temperature alarm mirrors the maximum, gated by blnWarnMin(0) and loaded
            ' from lngWarnMin(0).
            .Enabled = g_PgmData3.HedDBInf.blnWarnMin(0)

            If .Enabled = False Then
                .Text = ""
            ElseIf (.Value <= g_PrgInit.PrgInit.sngWarnTempMax And .Value >= g_PrgInit.PrgInit.sngWarnTempMin) AndAlso .Text = "" Then
                ' This converts the stored minimum alarm the same way: divide by 1000, round down
                ' to temperature precision, format, then parse back with Val.
                sngVal = Val(VB.Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngWarnMin(0) / 1000, g_PgmData3.HedDBInf.lngTempFormat), g_PgmData3.HedDBInf.strTempFormat))

                If sngVal > .Maximum Then
                    .Value = .Maximum
                    .Text = .Maximum.ToString
                ElseIf sngVal < .Minimum Then
                    .Value = .Minimum
                    .Text = .Minimum.ToString
                Else
                    .Value = sngVal
                    .Text = sngVal.ToString
                End If
            End If
        End With

        ' 警報偏差温度設定
        With NUD_WarnDevTempMax
            ' The deviation alarms use a fixed 0 to 100 check on the current Value instead of the
            ' configured alarm limits used by the absolute alarms.
            .Enabled = g_PgmData3.HedDBInf.blnWarnDevMax(0)

            If .Enabled = False Then
                .Text = ""
            ElseIf (.Value <= 100 And .Value >= 0) AndAlso .Text = "" Then
                ' The stored deviation lngWarnDevMax(0) is scaled like the other temperatures, so
                ' 2500 becomes 2.5 before rounding.
                sngVal = Val(VB.Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngWarnDevMax(0) / 1000, g_PgmData3.HedDBInf.lngTempFormat), g_PgmData3.HedDBInf.strTempFormat))

                If sngVal > .Maximum Then
                    .Value = .Maximum
                    .Text = .Maximum.ToString
                ElseIf sngVal < .Minimum Then
                    .Value = .Minimum
                    .Text = .Minimum.ToString
                Else
                    .Value = sngVal
                    .Text = sngVal.ToString
                End If
            End If
        End With

        ' 警報湿度設定
        With NUD_WarnHumiMax
            ' Humidity alarms need both the humidity feature and the header's humidity alarm
            ' switch at index 1, so either one being off blanks the field.
            .Enabled = (blnHumiOK And g_PgmData3.HedDBInf.blnWarnMax(1))

            If .Enabled = False Then
                .Text = ""
            ElseIf (.Value <= g_PrgInit.PrgInit.lngWarnHumiMax And .Value >= g_PrgInit.PrgInit.lngWarnHumiMin) AndAlso .Text = "" Then
                ' Humidity alarms use the humidity precision and format strings rather than the
                ' temperature ones.
                sngVal = Val(VB.Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngWarnMax(1) / 1000, g_PgmData3.HedDBInf.lngHumiFormat), g_PgmData3.HedDBInf.strHumiFormat))

                If sngVal > .Maximum Then
                    .Value = .Maximum
                    .Text = .Maximum.ToString
                ElseIf sngVal < .Minimum Then
                    .Value = .Minimum
                    .Text = .Minimum.ToString
                Else
                    .Value = sngVal
                    .Text = sngVal.ToString
                End If
            End If
        End With
        With NUD_WarnHumiMin
            ' The minimum humidity alarm takes the same two-switch gate as the maximum, using
            ' blnWarnMin(1) and lngWarnMin(1).
            .Enabled = (blnHumiOK And g_PgmData3.HedDBInf.blnWarnMin(1))

            If .Enabled = False Then
                .Text = ""
            ElseIf (.Value <= g_PrgInit.PrgInit.lngWarnHumiMax And .Value >= g_PrgInit.PrgInit.lngWarnHumiMin) AndAlso .Text = "" Then
                sngVal = Val(VB.Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngWarnMin(1) / 1000, g_PgmData3.HedDBInf.lngHumiFormat), g_PgmData3.HedDBInf.strHumiFormat))
                If sngVal > .Maximum Then
                    .Value = .Maximum
                    .Text = .Maximum.ToString
                ElseIf sngVal < .Minimum Then
                    .Value = .Minimum
                    .Text = .Minimum.ToString
                Else
                    .Value = sngVal
                    .Text = sngVal.ToString
                End If
            End If
        End With

        ' 開始圧力設定
        cmb_StartPress.Enabled = blnPressOK
        ' Start pressure repeats the start-humidity pattern: no selection when pressure is off,
        ' otherwise the stored choice from lngStartInfPress.
        If cmb_StartPress.Enabled = False Then
            cmb_StartPress.SelectedIndex = -1
        Else
            cmb_StartPress.SelectedIndex = g_PgmData3.DataIdxInf.lngStartInfPress
        End If

        With NUD_StartPress
            ' As with humidity, only list entry 2 allows the numeric start pressure to be edited.
            .Enabled = (cmb_StartPress.SelectedIndex = 2 And blnPressOK)

            If blnPressOK = False Then
                .Text = ""
            Else
                ' 開始圧力入力範囲設定
                .Maximum = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData3.HedDBInf.lngPressFormat)
                .Minimum = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData3.HedDBInf.lngPressFormat)

                ' Pressure limits are clamped against the raw configured values and written back
                ' rounded to pressure precision, with Text kept in step with Value.
                If .Value > g_PrgInit.PrgInit.lngPressMax Then
                    .Value = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData3.HedDBInf.lngPressFormat)
                    .Text = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData3.HedDBInf.lngPressFormat).ToString
                ElseIf .Value < g_PrgInit.PrgInit.lngPressMin Then
                    .Value = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData3.HedDBInf.lngPressFormat)
                    .Text = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData3.HedDBInf.lngPressFormat).ToString
                ElseIf .Text = "" Then
                    ' Start pressure sits at index 6 of lngStart, also in thousandths, so 101300
                    ' becomes 101.3 before rounding.
                    sngVal = Val(VB.Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngStart(6) / 1000, g_PgmData3.HedDBInf.lngPressFormat), g_PgmData3.HedDBInf.strPressFormat))

                    If sngVal > .Maximum Then
                        .Value = .Maximum
                        .Text = .Maximum.ToString
                    ElseIf sngVal < .Minimum Then
                        .Value = .Minimum
                        .Text = .Minimum.ToString
                    Else
                        .Value = sngVal
                        .Text = sngVal.ToString
                    End If
                End If
            End If
        End With

        ' 警報偏差温度設定
        With NUD_WarnDevTempMin
            ' The minimum temperature deviation is gated only by the header switch
            ' blnWarnDevMin(0), with no feature flag, like the other temperature alarms.
            .Enabled = g_PgmData3.HedDBInf.blnWarnDevMin(0)

            If .Enabled = False Then
                .Text = ""
            ElseIf (.Value <= 100 And .Value >= 0) AndAlso .Text = "" Then
                ' The stored value is loaded only when the field is empty and its current Value is
                ' within 0 to 100, as for the maximum deviation.
                sngVal = Val(VB.Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngWarnDevMin(0) / 1000, g_PgmData3.HedDBInf.lngTempFormat), g_PgmData3.HedDBInf.strTempFormat))

                If sngVal > .Maximum Then
                    .Value = .Maximum
                    .Text = .Maximum.ToString
                ElseIf sngVal < .Minimum Then
                    .Value = .Minimum
                    .Text = .Minimum.ToString
                Else
                    .Value = sngVal
                    .Text = sngVal.ToString
                End If
            End If
        End With

        ' 警報最大最小表示制御
        grb_WarnPress.Enabled = blnHYOKMode
        ' The pressure alarm boxes follow the same data-type rule as the temperature and humidity
        ' alarm boxes.
        grb_WarnDevPress.Enabled = blnHYOKMode

        ' 警報偏差圧力設定
        With NUD_WarnDevPressMax
            ' Pressure deviation alarms need the pressure feature and the header switch at index 6
            ' together.
            .Enabled = (blnPressOK And g_PgmData3.HedDBInf.blnWarnDevMax(6))
            If .Enabled = False Then
                .Text = ""
            ElseIf (.Value <= 100 And .Value >= 0) AndAlso .Text = "" Then
                ' lngWarnDevMax(6) goes through the pressure precision and format, not the
                ' temperature ones.
                sngVal = Val(VB.Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngWarnDevMax(6) / 1000, g_PgmData3.HedDBInf.lngPressFormat), g_PgmData3.HedDBInf.strPressFormat))
                If sngVal > .Maximum Then
                    .Value = .Maximum
                    .Text = .Maximum.ToString
                ElseIf sngVal < .Minimum Then
                    .Value = .Minimum
                    .Text = .Minimum.ToString
                Else
                    .Value = sngVal
                    .Text = sngVal.ToString
                End If
            End If
        End With
        With NUD_WarnDevPressMin
            ' The minimum pressure deviation mirrors the maximum, reading blnWarnDevMin(6) and
            ' lngWarnDevMin(6).
            .Enabled = (blnPressOK And g_PgmData3.HedDBInf.blnWarnDevMin(6))
            If .Enabled = False Then
                .Text = ""
            ElseIf (.Value <= 100 And .Value >= 0) AndAlso .Text = "" Then
                sngVal = Val(VB.Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngWarnDevMin(6) / 1000, g_PgmData3.HedDBInf.lngPressFormat), g_PgmData3.HedDBInf.strPressFormat))
                If sngVal > .Maximum Then
                    .Value = .Maximum
                    .Text = .Maximum.ToString
                ElseIf sngVal < .Minimum Then
                    .Value = .Minimum
                    .Text = .Minimum.ToString
                Else
                    .Value = sngVal
                    .Text = sngVal.ToString
                End If
            End If
        End With

        ' 警報偏差湿度設定
        With NUD_WarnDevHumiMax
            ' Humidity deviation alarms need the humidity feature and the header's deviation
            ' switch at index 1.
            .Enabled = (blnHumiOK And g_PgmData3.HedDBInf.blnWarnDevMax(1))

            If .Enabled = False Then
                .Text = ""
            ElseIf (.Value <= 100 And .Value >= 0) AndAlso .Text = "" Then
                sngVal = Val(VB.Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngWarnDevMax(1) / 1000, g_PgmData3.HedDBInf.lngHumiFormat), g_PgmData3.HedDBInf.strHumiFormat))
                If sngVal > .Maximum Then
                    .Value = .Maximum
                    .Text = .Maximum.ToString
                ElseIf sngVal < .Minimum Then
                    .Value = .Minimum
                    .Text = .Minimum.ToString
                Else
                    .Value = sngVal
                    .Text = sngVal.ToString
                End If
            End If
        End With
        With NUD_WarnDevHumiMin
            ' The minimum humidity deviation mirrors the maximum and uses lngWarnDevMin(1) for its
            ' stored value.
            .Enabled = (blnHumiOK And g_PgmData3.HedDBInf.blnWarnDevMin(1))

            If .Enabled = False Then
                .Text = ""
            ElseIf (.Value <= 100 And .Value >= 0) AndAlso .Text = "" Then
                sngVal = Val(VB.Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngWarnDevMin(1) / 1000, g_PgmData3.HedDBInf.lngHumiFormat), g_PgmData3.HedDBInf.strHumiFormat))
                If sngVal > .Maximum Then
                    .Value = .Maximum
                    .Text = .Maximum.ToString
                ElseIf sngVal < .Minimum Then
                    .Value = .Minimum
                    .Text = .Minimum.ToString
                Else
                    .Value = sngVal
                    .Text = sngVal.ToString
                End If
            End If
        End With

        ' 警報最大最小設定
        With NUD_WarnPressMax
            ' Absolute pressure alarms are checked against lngWarnPressMin..lngWarnPressMax before
            ' a stored value is loaded, unlike the 0 to 100 check used for deviations.
            .Enabled = (blnPressOK And g_PgmData3.HedDBInf.blnWarnMax(6))

            If .Enabled = False Then
                .Text = ""
            ElseIf (.Value <= g_PrgInit.PrgInit.lngWarnPressMax And .Value >= g_PrgInit.PrgInit.lngWarnPressMin) AndAlso .Text = "" Then
                ' Pressure index 6 is used here too: lngWarnMax(6) in thousandths, rounded to
                ' pressure precision.
                sngVal = Val(VB.Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngWarnMax(6) / 1000, g_PgmData3.HedDBInf.lngPressFormat), g_PgmData3.HedDBInf.strPressFormat))
                If sngVal > .Maximum Then
                    .Value = .Maximum
                    .Text = .Maximum.ToString
                ElseIf sngVal < .Minimum Then
                    .Value = .Minimum
                    .Text = .Minimum.ToString
                Else
                    .Value = sngVal
                    .Text = sngVal.ToString
                End If
            End If
        End With
        With NUD_WarnPressMin
            ' The minimum pressure alarm uses the same gating and conversion as the maximum
            ' pressure alarm.
            .Enabled = (blnPressOK And g_PgmData3.HedDBInf.blnWarnMin(6))

            If .Enabled = False Then
                .Text = ""
            ElseIf (.Value <= g_PrgInit.PrgInit.lngWarnPressMax And .Value >= g_PrgInit.PrgInit.lngWarnPressMin) AndAlso .Text = "" Then
                sngVal = Val(VB.Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngWarnMin(6) / 1000, g_PgmData3.HedDBInf.lngPressFormat), g_PgmData3.HedDBInf.strPressFormat))
                If sngVal > .Maximum Then
                    .Value = .Maximum
                    .Text = .Maximum.ToString
                ElseIf sngVal < .Minimum Then
                    .Value = .Minimum
                    .Text = .Minimum.ToString
                Else
                    .Value = sngVal
                    .Text = sngVal.ToString
                End If
            End If
        End With

        ' グラフエディタの各最大・最小設定
        With NUD_GTempMin
            ' These graph-axis ranges are fixed numbers rather than configured limits. The lower
            ' bound spans -110 to 800 and the upper bound -100 to 810, so each is offset by 10
            ' from the other.
            .Minimum = -110
            .Maximum = 800
        End With
        With NUD_GTempMax
            .Minimum = -100
            .Maximum = 810
        End With
        With NUD_GPressMin
            .Minimum = -10
            ' The pressure axis is offset the same way. If GetPressMax returned 100, the lower
            ' bound would span -10 to 100 and the upper bound 0 to 110.
            .Maximum = GetPressMax()
        End With
        With NUD_GPressMax
            .Minimum = 0
            .Maximum = GetPressMax() + 10
        End With

        ' プログラム登録最大数
        NUD_PGMNo.Maximum = g_PgmData3.HedDBInf.lngPtnMax

        ' グラフエディタの初期処理
        If g_GEI.int_Mode <> enmMode.ModeNoSel Then
            ' A previously selected graph mode button is returned to the normal Control colour,
            ' removing its highlight before GraphEditInit runs.
            Cmd_GS(g_GEI.int_Mode).BackColor = System.Drawing.SystemColors.Control
        End If
        ' The graph editor is initialised last, and this call is the only place InitSet uses
        ' blnTimeUpdate.
        Call GraphEditInit(blnTimeUpdate)

    End Sub

End Class
End Namespace
