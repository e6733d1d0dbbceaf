' Configures the program editor form's input controls from two shared globals: g_PrgInit, which
' holds option flags and allowed ranges, and g_PgmData1, which holds the loaded program's header,
' start values and alarm values. InitSet first turns whole columns of per-step fields on or off
' from the option flags. It then sets limits and initial values for the start-condition and alarm
' spinners, sets the graph-edit ranges, and finally calls GraphEditInit. Both globals must be
' filled before the call. Option Strict Off lets the Object results of IIf be assigned to
' BackColor without casts.
Option Strict Off
Option Explicit On

Partial Public Class FrmEdit
    Inherits System.Windows.Forms.Form

#Region "メソッド"
    ''' <summary>
    ''' Each option flag in g_PrgInit counts as on only when it equals 1; any other value disables
    ''' the matching fields. blnTimeUpdate is not used here except to pass it unchanged to
    ''' GraphEditInit at the end.
    ''' </summary>
    Private Sub InitSet(Optional ByVal blnTimeUpdate As Boolean = True)
        ' Cnt indexes the seven rows of per-step control arrays. sngBuf holds a stored value after
        ' scaling and formatting, before it is checked against a spinner's bounds.
        Dim Cnt As Integer
        Dim sngBuf As Single

        'モードにより設定'
        Dim blnHumi As Boolean = (g_PrgInit.PrgInit.lngHumi = 1)      'Humi制御有り/無し
        Dim blnRef As Boolean = (g_PrgInit.PrgInit.lngRef = 1)        '参照温度有り/無し
        Dim blnSample As Boolean = (g_PrgInit.PrgInit.lngSample = 1)  'サンプル温度有り/無し
        Dim blnWind As Boolean = (g_PrgInit.PrgInit.lngWind = 1)      '風量有り/無し
        Dim blnHeater As Boolean = (g_PrgInit.PrgInit.lngHeater = 1)  'ヒーター有り/無し
        Dim blnDehu As Boolean = (g_PrgInit.PrgInit.lngDehu = 1)      '除湿関連有り/無し
        Dim blnSubHu As Boolean = (g_PrgInit.PrgInit.lngSubHu = 1)    '加湿関連有り/無し
        Dim blnAutoDrain As Boolean = (g_PrgInit.PrgInit.lngAutoDrain = 1) '自動ドレーン有/無し
        ' The TS fields are enabled when strTS is anything other than an empty string or the text
        ' rm.getString returns for OFF_F, so strTS must hold exactly that text to count as off.
        Dim blnTS As Boolean = (g_PrgInit.PrgInit.strTS <> "" AndAlso g_PrgInit.PrgInit.strTS <> rm.getString("OFF_F"))

        ' Only a data type of 0 enables the alarm group boxes further down. Any other data type
        ' leaves the groups disabled while their spinners are still loaded.
        Dim blnVal As Boolean = (g_PrgInit.PrgInit.lngPrgDataType = 0)  '値のみ起動?
        Dim blnPress As Boolean = (g_PrgInit.PrgInit.lngPress = 1)    '圧力制御有り/無し

        'Humi,設定温度関連 : ON-HUMI
        For Cnt = 0 To 6
            ' Rows 0 through 6 are walked unconditionally, so every per-step control array used
            ' below needs at least seven elements or the indexing throws.
            txt_Humi(Cnt).Enabled = blnHumi
            ' Each Enabled setting is paired with a background colour, Window when editable and
            ' Control when not, so a disabled column is visibly greyed.
            txt_Humi(Cnt).BackColor = IIf(blnHumi, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)

            cmb_Humi(Cnt).Enabled = blnHumi
            cmb_Humi(Cnt).BackColor = IIf(blnHumi, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)

            '参照温度
            txt_Ref(Cnt).Enabled = blnRef
            txt_Ref(Cnt).BackColor = IIf(blnRef, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)
            'サンプル温度'
            cmb_Sample(Cnt).Enabled = blnSample              '温度
            cmb_Sample(Cnt).BackColor = IIf(blnSample, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)
            txt_DevMax(Cnt).Enabled = blnSample              '偏差(MAX)
            txt_DevMax(Cnt).BackColor = IIf(blnSample, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)
            txt_DevMin(Cnt).Enabled = blnSample              '偏差(MIN)
            txt_DevMin(Cnt).BackColor = IIf(blnSample, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)
            '風量'
            cmb_Wind(Cnt).Enabled = blnWind                  '風量
            cmb_Wind(Cnt).BackColor = IIf(blnWind, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)

            'ヒーター'
            cmb_Heater(Cnt).Enabled = blnHeater              'ヒーター
            cmb_Heater(Cnt).BackColor = IIf(blnHeater, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)

            '除湿湿度'
            cmb_Dehu(Cnt).Enabled = blnDehu                  '除湿機
            cmb_Dehu(Cnt).BackColor = IIf(blnDehu, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)

            '加湿'
            cmb_SubHu(Cnt).Enabled = blnSubHu                '加湿関連
            cmb_SubHu(Cnt).BackColor = IIf(blnSubHu, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)

            'オートドレーン有り無し'
            cmb_AutoDrain(Cnt).Enabled = blnAutoDrain                '自動ドレーン
            cmb_AutoDrain(Cnt).BackColor = IIf(blnAutoDrain, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)

            ' Unlike the other per-step columns, the TS column is driven by a text setting rather
            ' than a 1/0 flag.
            txt_TSON(Cnt).Enabled = blnTS
            txt_TSON(Cnt).BackColor = IIf(blnTS, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)

            '圧力 : ON-Press'
            txt_TimeS(Cnt).Enabled = blnPress                '時間(S)
            txt_TimeS(Cnt).BackColor = IIf(blnPress, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)
            txt_Press(Cnt).Enabled = blnPress                '圧力
            txt_Press(Cnt).BackColor = IIf(blnPress, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)

            cmb_PressCtrl(Cnt).Enabled = blnPress            '圧力制御
            cmb_PressCtrl(Cnt).BackColor = IIf(blnPress, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)

            'VENT'
            cmb_Vent(Cnt).Enabled = blnPress                 'VENT開/閉
            cmb_Vent(Cnt).BackColor = IIf(blnPress, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)

            '大気圧置換'
            cmb_Press(Cnt).Enabled = blnPress                '大気圧置換 Y/N
            cmb_Press(Cnt).BackColor = IIf(blnPress, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)

            txt_InertCnt(Cnt).Enabled = blnPress             'IT回数(回)
            txt_InertCnt(Cnt).BackColor = IIf(blnPress, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)
            txt_InertMax(Cnt).Enabled = blnPress             'IT上圧(KPa*1000)
            txt_InertMax(Cnt).BackColor = IIf(blnPress, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)
            txt_InertMin(Cnt).Enabled = blnPress             'IT下圧(KPa*1000)
            txt_InertMin(Cnt).BackColor = IIf(blnPress, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)
        Next

        '開始データ'
        With NUD_StartTemp
            ' Bounds come from GetRoundDownVal applied to the configured limit and the program
            ' header's temperature format code.
            .Maximum = GetRoundDownVal(g_PrgInit.PrgInit.lngTempMax, g_PgmData1.HedDBInf.lngTempFormat)
            .Minimum = GetRoundDownVal(g_PrgInit.PrgInit.lngTempMin, g_PgmData1.HedDBInf.lngTempFormat)
            ' Setting Maximum and Minimum on a NumericUpDown already pulls an out-of-range Value
            ' inside the new bounds. This check then compares Value against the unprocessed limits
            ' and assigns the GetRoundDownVal result.
            If .Value > g_PrgInit.PrgInit.lngTempMax Then
                .Value = GetRoundDownVal(g_PrgInit.PrgInit.lngTempMax, g_PgmData1.HedDBInf.lngTempFormat)
            ElseIf .Value < g_PrgInit.PrgInit.lngTempMin Then
                .Value = GetRoundDownVal(g_PrgInit.PrgInit.lngTempMin, g_PgmData1.HedDBInf.lngTempFormat)
            End If
        End With

        'HumiSelect
        cmb_StartHumi.Enabled = blnHumi
        ' The combo is cleared with index -1 when humidity is off. Otherwise it shows the
        ' program's stored start mode, which must be a valid item index or the assignment throws
        ' ArgumentOutOfRangeException.
        If cmb_StartHumi.Enabled = False Then cmb_StartHumi.SelectedIndex = -1 _
        Else cmb_StartHumi.SelectedIndex = g_PgmData1.DataIdxInf.lngStartInfHumi
        With NUD_StartHumi
            ' The humidity spinner is editable only when the start mode is item 2 and humidity is
            ' on. In the other modes it keeps its value but cannot be changed.
            .Enabled = (cmb_StartHumi.SelectedIndex = 2) And blnHumi
            If blnHumi = False Then
                ' Clearing the text marks the spinner as unfilled. A later call with humidity on
                ' then reaches the empty-text branch and reloads the stored start value.
                .Text = ""
            Else
                .Maximum = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMax, g_PgmData1.HedDBInf.lngHumiFormat)
                .Minimum = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMin, g_PgmData1.HedDBInf.lngHumiFormat)
                If .Value > g_PrgInit.PrgInit.lngHumiMax Then
                    .Value = CDec(GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMax, g_PgmData1.HedDBInf.lngHumiFormat))
                    .Text = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMax, g_PgmData1.HedDBInf.lngHumiFormat).ToString()
                ElseIf .Value < g_PrgInit.PrgInit.lngHumiMin Then
                    .Value = CDec(GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMin, g_PgmData1.HedDBInf.lngHumiFormat))
                    .Text = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMin, g_PgmData1.HedDBInf.lngHumiFormat).ToString()
                ' The value is read from the program data only when neither clamp applies and the
                ' text is empty. A spinner that already shows text keeps what it has.
                ElseIf .Text = "" Then
                    ' Stored values are integers scaled by 1000, and element 1 of lngStart is read
                    ' with the humidity format. For example, a stored 65500 becomes 65.5, then
                    ' passes through GetRoundDownVal and Format with the humidity format string,
                    ' and Val parses the formatted text back into a number.
                    sngBuf = CSng(Val(Format(GetRoundDownVal(g_PgmData1.DataIdxInf.lngStart(1) / 1000, g_PgmData1.HedDBInf.lngHumiFormat), g_PgmData1.HedDBInf.strHumiFormat)))
                    ' The loaded value is clamped to the spinner's own bounds rather than assigned
                    ' directly, because assigning a Decimal outside Minimum..Maximum to
                    ' NumericUpDown.Value throws ArgumentOutOfRangeException.
                    If sngBuf > .Maximum Then
                        .Value = .Maximum
                        .Text = .Maximum.ToString()
                    ElseIf sngBuf < .Minimum Then
                        .Value = .Minimum
                        .Text = .Minimum.ToString()
                    Else
                        .Value = CDec(sngBuf)
                        .Text = sngBuf.ToString()
                    End If
                End If
            End If
        End With
        '警報データ'
        grb_Warn.Enabled = blnVal                                         '値のみ?
        grb_WarnDev.Enabled = blnVal                                      '値のみ?
        With NUD_WarnTempMax
            ' Throughout the alarm blocks, element 0 of the header flag arrays and alarm value
            ' arrays is read with the temperature format, element 1 with the humidity format and
            ' element 6 with the pressure format.
            .Enabled = g_PgmData1.HedDBInf.blnWarnMax(0)
            If Not .Enabled Then
                .Text = ""
            ' An empty spinner is loaded from the program only when its current Value lies within
            ' the configured temperature alarm range. If Value lies outside that range, nothing is
            ' loaded and the text stays empty. This block never changes the spinner's Maximum or
            ' Minimum.
            ElseIf .Text = "" _
            And (.Value <= g_PrgInit.PrgInit.sngWarnTempMax _
            AndAlso .Value >= g_PrgInit.PrgInit.sngWarnTempMin) Then
                ' For example, a stored lngWarnMax(0) of 85000 becomes 85 before GetRoundDownVal
                ' and Format with the temperature format are applied.
                sngBuf = CSng(Val(Format(GetRoundDownVal(g_PgmData1.DataIdxInf.lngWarnMax(0) / 1000, g_PgmData1.HedDBInf.lngTempFormat), g_PgmData1.HedDBInf.strTempFormat)))
                If sngBuf > .Maximum Then
                    .Value = .Maximum
                    .Text = .Maximum.ToString()
                ElseIf sngBuf < .Minimum Then
                    .Value = .Minimum
                    .Text = .Minimum.ToString()
                Else
                    .Value = CDec(sngBuf)
                    .Text = sngBuf.ToString()
                End If
            End If
        End With
        With NUD_WarnTempMin
            .Enabled = g_PgmData1.HedDBInf.blnWarnMin(0)
            If Not .Enabled Then
                .Text = ""
            ' This uses the same loading rule as the maximum, with the empty-text test written
            ' last. Because AndAlso stops at the first false test, the different order gives the
            ' same result.
            ElseIf .Value <= g_PrgInit.PrgInit.sngWarnTempMax _
            AndAlso .Value >= g_PrgInit.PrgInit.sngWarnTempMin _
            AndAlso .Text = "" Then
                sngBuf = CSng(Val(Format(GetRoundDownVal(g_PgmData1.DataIdxInf.lngWarnMin(0) / 1000, g_PgmData1.HedDBInf.lngTempFormat), g_PgmData1.HedDBInf.strTempFormat)))
                If sngBuf > .Maximum Then
                    .Value = .Maximum
                    .Text = .Maximum.ToString()
                ElseIf sngBuf < .Minimum Then
                    .Value = .Minimum
                    .Text = .Minimum.ToString()
                Else
                    .Value = CDec(sngBuf)
                    .Text = sngBuf.ToString()
                End If
            End If
        End With
        With NUD_WarnDevTempMax
            .Enabled = g_PgmData1.HedDBInf.blnWarnDevMax(0)
            If Not .Enabled Then
                .Text = ""
            ' Deviation alarms check the current Value against a fixed 0 to 100 window, not
            ' against configured limits, before loading from the program.
            ElseIf .Value <= 100 _
            AndAlso .Value >= 0 _
            AndAlso .Text = "" Then
                sngBuf = CSng(Val(Format(GetRoundDownVal(g_PgmData1.DataIdxInf.lngWarnDevMax(0) / 1000, g_PgmData1.HedDBInf.lngTempFormat), g_PgmData1.HedDBInf.strTempFormat)))
                If sngBuf > .Maximum Then
                    .Value = .Maximum
                    .Text = .Maximum.ToString()
                ElseIf sngBuf < .Minimum Then
                    .Value = .Minimum
                    .Text = .Minimum.ToString()
                Else
                    .Value = CDec(sngBuf)
                    .Text = sngBuf.ToString()
                End If
            End If
        End With

        With NUD_WarnHumiMax
            ' Humidity alarms need both the humidity option and the header flag at index 1. If
            ' either is off, the text is cleared so the next enabled call reloads it.
            .Enabled = blnHumi And g_PgmData1.HedDBInf.blnWarnMax(1)
            If Not .Enabled Then
                .Text = ""
            ElseIf .Value <= g_PrgInit.PrgInit.lngWarnHumiMax _
            AndAlso .Value >= g_PrgInit.PrgInit.lngWarnHumiMin _
            AndAlso .Text = "" Then
                sngBuf = CSng(Val(Format(GetRoundDownVal(g_PgmData1.DataIdxInf.lngWarnMax(1) / 1000, g_PgmData1.HedDBInf.lngHumiFormat), g_PgmData1.HedDBInf.strHumiFormat)))
                If sngBuf > .Maximum Then
                    .Value = .Maximum
                    .Text = .Maximum.ToString()
                ElseIf sngBuf < .Minimum Then
                    .Value = .Minimum
                    .Text = .Minimum.ToString()
                Else
                    .Value = CDec(sngBuf)
                    .Text = sngBuf.ToString()
                End If
            End If
        End With
        With NUD_WarnHumiMin
            .Enabled = blnHumi And g_PgmData1.HedDBInf.blnWarnMin(1)
            If Not .Enabled Then
                .Text = ""
            ElseIf .Value <= g_PrgInit.PrgInit.lngWarnHumiMax _
            AndAlso .Value >= g_PrgInit.PrgInit.lngWarnHumiMin _
            AndAlso .Text = "" Then
                sngBuf = CSng(Val(Format(GetRoundDownVal(g_PgmData1.DataIdxInf.lngWarnMin(1) / 1000, g_PgmData1.HedDBInf.lngHumiFormat), g_PgmData1.HedDBInf.strHumiFormat)))
                If sngBuf > .Maximum Then
                    .Value = .Maximum
                    .Text = .Maximum.ToString()
                ElseIf sngBuf < .Minimum Then
                    .Value = .Minimum
                    .Text = .Minimum.ToString()
                Else
                    .Value = CDec(sngBuf)
                    .Text = sngBuf.ToString()
                End If
            End If
        End With
        '圧力'
        cmb_StartPress.Enabled = blnPress
        ' Pressure start mode follows the humidity pattern: index -1 when pressure is off,
        ' otherwise the stored mode index, with item 2 enabling the spinner.
        If cmb_StartPress.Enabled = False Then cmb_StartPress.SelectedIndex = -1 _
        Else cmb_StartPress.SelectedIndex = g_PgmData1.DataIdxInf.lngStartInfPress
        With NUD_StartPress
            .Enabled = (cmb_StartPress.SelectedIndex = 2) And blnPress
            If Not blnPress Then
                .Text = ""
            Else
                .Maximum = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData1.HedDBInf.lngPressFormat)
                .Minimum = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData1.HedDBInf.lngPressFormat)
                If .Value > g_PrgInit.PrgInit.lngPressMax Then
                    .Value = CDec(GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData1.HedDBInf.lngPressFormat))
                    .Text = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData1.HedDBInf.lngPressFormat).ToString()
                ElseIf .Value < g_PrgInit.PrgInit.lngPressMin Then
                    .Value = CDec(GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData1.HedDBInf.lngPressFormat))
                    .Text = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData1.HedDBInf.lngPressFormat).ToString()
                ElseIf .Text = "" Then
                    ' The pressure start value is element 6 of lngStart, scaled by 1000 and
                    ' formatted with the pressure format, then clamped to the spinner bounds set
                    ' just above.
                    sngBuf = CSng(Val(Format(GetRoundDownVal(g_PgmData1.DataIdxInf.lngStart(6) / 1000, g_PgmData1.HedDBInf.lngPressFormat), g_PgmData1.HedDBInf.strPressFormat)))
                    If sngBuf > .Maximum Then
                        .Value = .Maximum
                        .Text = .Maximum.ToString()
                    ElseIf sngBuf < .Minimum Then
                        .Value = .Minimum
                        .Text = .Minimum.ToString()
                    Else
                        .Value = CDec(sngBuf)
                        .Text = sngBuf.ToString()
                    End If
                End If
            End If
        End With

        ' This temperature deviation minimum comes after the pressure start block but reads
        ' nothing that block sets.
        With NUD_WarnDevTempMin
            .Enabled = g_PgmData1.HedDBInf.blnWarnDevMin(0)
            If Not .Enabled Then
                .Text = ""
            ElseIf .Value <= 100 _
            AndAlso .Value >= 0 _
            AndAlso .Text = "" Then
                sngBuf = CSng(Val(Format(GetRoundDownVal(g_PgmData1.DataIdxInf.lngWarnDevMin(0) / 1000, g_PgmData1.HedDBInf.lngTempFormat), g_PgmData1.HedDBInf.strTempFormat)))
                If sngBuf > .Maximum Then
                    .Value = .Maximum
                    .Text = .Maximum.ToString()
                ElseIf sngBuf < .Minimum Then
                    .Value = .Minimum
                    .Text = .Minimum.ToString()
                Else
                    .Value = CDec(sngBuf)
                    .Text = sngBuf.ToString()
                End If
            End If
        End With
        '圧力警報 : ON-Press'
        grb_WarnPress.Enabled = blnVal                                    '値のみ?
        grb_WarnDevPress.Enabled = blnVal                                 '値のみ?
        With NUD_WarnDevPressMax
            ' Pressure deviation alarms use element 6 of the header flag and value arrays with the
            ' pressure format, and also need blnPress.
            .Enabled = blnPress And g_PgmData1.HedDBInf.blnWarnDevMax(6)
            If Not .Enabled Then
                .Text = ""
            ElseIf .Value <= 100 _
            AndAlso .Value >= 0 _
            AndAlso .Text = "" Then
                sngBuf = CSng(Val(Format(GetRoundDownVal(g_PgmData1.DataIdxInf.lngWarnDevMax(6) / 1000, g_PgmData1.HedDBInf.lngPressFormat), g_PgmData1.HedDBInf.strPressFormat)))
                If sngBuf > .Maximum Then
                    .Value = .Maximum
                    .Text = .Maximum.ToString()
                ElseIf sngBuf < .Minimum Then
                    .Value = .Minimum
                    .Text = .Minimum.ToString()
                Else
                    .Value = CDec(sngBuf)
                    .Text = sngBuf.ToString()
                End If
            End If
        End With
        With NUD_WarnDevPressMin
            .Enabled = blnPress And g_PgmData1.HedDBInf.blnWarnDevMin(6)
            If Not .Enabled Then
                .Text = ""
            ElseIf .Value <= 100 _
            AndAlso .Value >= 0 _
            AndAlso .Text = "" Then
                sngBuf = CSng(Val(Format(GetRoundDownVal(g_PgmData1.DataIdxInf.lngWarnDevMin(6) / 1000, g_PgmData1.HedDBInf.lngPressFormat), g_PgmData1.HedDBInf.strPressFormat)))
                If sngBuf > .Maximum Then
                    .Value = .Maximum
                    .Text = .Maximum.ToString()
                ElseIf sngBuf < .Minimum Then
                    .Value = .Minimum
                    .Text = .Minimum.ToString()
                Else
                    .Value = CDec(sngBuf)
                    .Text = sngBuf.ToString()
                End If
            End If
        End With

        With NUD_WarnDevHumiMax
            .Enabled = blnHumi And g_PgmData1.HedDBInf.blnWarnDevMax(1)
            If Not .Enabled Then
                .Text = ""
            ElseIf .Value <= 100 _
            AndAlso .Value >= 0 _
            AndAlso .Text = "" Then
                sngBuf = CSng(Val(Format(GetRoundDownVal(g_PgmData1.DataIdxInf.lngWarnDevMax(1) / 1000, g_PgmData1.HedDBInf.lngHumiFormat), g_PgmData1.HedDBInf.strHumiFormat)))
                If sngBuf > .Maximum Then
                    .Value = .Maximum
                    .Text = .Maximum.ToString()
                ElseIf sngBuf < .Minimum Then
                    .Value = .Minimum
                    .Text = .Minimum.ToString()
                Else
                    .Value = CDec(sngBuf)
                    .Text = sngBuf.ToString()
                End If
            End If
        End With
        With NUD_WarnDevHumiMin
            .Enabled = blnHumi And g_PgmData1.HedDBInf.blnWarnDevMin(1)
            If Not .Enabled Then
                .Text = ""
            ElseIf .Value <= 100 _
            AndAlso .Value >= 0 _
            AndAlso .Text = "" Then
                sngBuf = CSng(Val(Format(GetRoundDownVal(g_PgmData1.DataIdxInf.lngWarnDevMin(1) / 1000, g_PgmData1.HedDBInf.lngHumiFormat), g_PgmData1.HedDBInf.strHumiFormat)))
                If sngBuf > .Maximum Then
                    .Value = .Maximum
                    .Text = .Maximum.ToString()
                ElseIf sngBuf < .Minimum Then
                    .Value = .Minimum
                    .Text = .Minimum.ToString()
                Else
                    .Value = CDec(sngBuf)
                    .Text = sngBuf.ToString()
                End If
            End If
        End With
        With NUD_WarnPressMax
            ' The pressure alarm check uses the configured lngWarnPressMax and lngWarnPressMin on
            ' the current Value, as the temperature and humidity alarm blocks do with their own
            ' limits.
            .Enabled = blnPress And g_PgmData1.HedDBInf.blnWarnMax(6)
            If Not .Enabled Then
                .Text = ""
            ElseIf .Value <= g_PrgInit.PrgInit.lngWarnPressMax _
            AndAlso .Value >= g_PrgInit.PrgInit.lngWarnPressMin _
            AndAlso .Text = "" Then
                sngBuf = CSng(Val(Format(GetRoundDownVal(g_PgmData1.DataIdxInf.lngWarnMax(6) / 1000, g_PgmData1.HedDBInf.lngPressFormat), g_PgmData1.HedDBInf.strPressFormat)))
                If sngBuf > .Maximum Then
                    .Value = .Maximum
                    .Text = .Maximum.ToString()
                ElseIf sngBuf < .Minimum Then
                    .Value = .Minimum
                    .Text = .Minimum.ToString()
                Else
                    .Value = CDec(sngBuf)
                    .Text = sngBuf.ToString()
                End If
            End If
        End With
        With NUD_WarnPressMin
            .Enabled = blnPress And g_PgmData1.HedDBInf.blnWarnMin(6)
            If Not .Enabled Then
                .Text = ""
            ElseIf .Value <= g_PrgInit.PrgInit.lngWarnPressMax _
            AndAlso .Value >= g_PrgInit.PrgInit.lngWarnPressMin _
            AndAlso .Text = "" Then
                sngBuf = CSng(Val(Format(GetRoundDownVal(g_PgmData1.DataIdxInf.lngWarnMin(6) / 1000, g_PgmData1.HedDBInf.lngPressFormat), g_PgmData1.HedDBInf.strPressFormat)))
                If sngBuf > .Maximum Then
                    .Value = .Maximum
                    .Text = .Maximum.ToString()
                ElseIf sngBuf < .Minimum Then
                    .Value = .Minimum
                    .Text = .Minimum.ToString()
                Else
                    .Value = CDec(sngBuf)
                    .Text = sngBuf.ToString()
                End If
            End If
        End With

        'グラフエディットタブ'
        '温度設定'
        With NUD_GTempMin
            ' The graph temperature ranges are fixed and offset by 10 from each other. The lowest
            ' minimum (-110) is 10 below the lowest maximum (-100), and the highest maximum (810)
            ' is 10 above the highest minimum (800).
            .Minimum = -110
            .Maximum = 800
        End With
        With NUD_GTempMax
            .Minimum = -100
            .Maximum = 810
        End With

        '圧力設定'
        With NUD_GPressMin
            ' The pressure graph ranges follow GetPressMax, with the maximum spinner 10 higher at
            ' the top; at the bottom the minimum spinner starts at -10 and the maximum spinner at
            ' 0. For example, if GetPressMax returns 500, the minimum spinner spans -10 to 500 and
            ' the maximum spinner spans 0 to 510. Lowering Maximum below the current Value pulls
            ' that Value down.
            .Minimum = -10
            .Maximum = GetPressMax()
        End With
        With NUD_GPressMax
            .Minimum = 0
            .Maximum = GetPressMax() + 10
        End With

        '最大登録パターン'
        NUD_PGMNo.Maximum = g_PgmData1.HedDBInf.lngPtnMax

        'グラフ表示モード'
        If g_GEI.int_Mode <> enmMode.ModeNoSel Then
            ' int_Mode is used directly as an index into Cmd_GS, so any mode other than
            ' ModeNoSel must be a valid button index.
            Cmd_GS(g_GEI.int_Mode).BackColor = System.Drawing.SystemColors.Control
        End If
        ' Graph edit setup runs last, after every range above is in place, including the pattern
        ' number limit taken from the header's lngPtnMax. The flag received by InitSet is
        ' forwarded unchanged.
        GraphEditInit(blnTimeUpdate)
    End Sub
#End Region
End Class
