' Sets up the pattern editor form's controls from two global sources: g_PrgInit.PrgInit, which
' supplies which measurement channels exist and their numeric limits, and g_PgmData2, which
' supplies function flags, display formats and the stored program values. InitSet works top-down.
' It enables and colours the seven rows of per-step boxes, decides which alarm groups can be
' edited, fills the start-condition boxes and then loads each alarm limit, and it touches the
' pressure and wall-temperature controls only when lngType is 3. Stored values are integers in
' thousandths that are divided by 1000, passed through GetRoundDownVal, formatted, parsed back and
' clamped into the box's range. In most boxes a blank Text marks a box that still needs loading,
' so repeated calls keep values already shown, and GraphEditInit is called last, once every
' control is set.
Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D

Namespace EditCustom
Partial Public Class FrmEditCustom
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Reads global settings, writes form controls and the Cmd_GS button colour, and hands over to
	''' GraphEditInit at the end. blnTimeUpdate is passed straight through to GraphEditInit. When
	''' blnChangeType is True, the pressure and wall-temperature alarm boxes take fresh values
	''' instead of keeping what is shown.
	''' </summary>
	Private Sub InitSet(Optional ByVal blnTimeUpdate As Boolean = True, Optional ByVal blnChangeType As Boolean = False)

        'パターンエディタ初期設定

        Dim i As Integer

        ' Each channel flag is True only when its setting equals exactly 1, so any other value, 2
        ' included, counts as absent here. The alarm block below tests the same settings with <> 0
        ' instead.
        Dim blnH As Boolean = (g_PrgInit.PrgInit.lngHumi = 1)
        Dim blnP As Boolean = (g_PrgInit.PrgInit.lngPress = 1)
        Dim blnTw As Boolean = (g_PrgInit.PrgInit.lngWallTemp = 1)
        Dim blnTr As Boolean = (g_PrgInit.PrgInit.lngRef = 1)
        Dim blnTs As Boolean = (g_PrgInit.PrgInit.lngSample = 1)
        Dim blnV As Boolean = (g_PrgInit.PrgInit.lngWind = 1)

        Dim blnHeater As Boolean = (g_PrgInit.PrgInit.lngHeater <> 0)

        Dim blnDehu As Boolean = (g_PrgInit.PrgInit.lngDehu <> 0)

        Dim blnSubHumi As Boolean = (g_PrgInit.PrgInit.lngSubHu <> 0)

        Dim blnDrain As Boolean = (g_PrgInit.PrgInit.lngAutoDrain <> 0)

        ' The external signal output boxes are usable only when strTS holds text other than the
        ' localized string fetched from resource key OFF_F, and an empty strTS also leaves them
        ' disabled.
        Dim blnTSON As Boolean = ((g_PrgInit.PrgInit.strTS <> "") AndAlso (g_PrgInit.PrgInit.strTS <> rm.getString("OFF_F")))

        ' blnData is True only for data type 0 and later enables the two outer alarm groups
        ' grb_Warn and grb_WarnDev. The inner alarm block tests <> 1, so type 2 behaves like 0
        ' there but still leaves both outer groups disabled.
        Dim blnData As Boolean = (g_PrgInit.PrgInit.lngPrgDataType = 0)

        ' Scratch value reused by every load below: each stored reading is turned into the number
        ' shown in a box through this variable before clamping.
        Dim snglIN As Single

        ' flgUp is True for any nonzero lngFuncCheck, whereas the alarm block tests only bit 1.
        ' For example, lngFuncCheck = 2 gives flgUp True but takes the Else branch there, and the
        ' later per-box steps then follow the per-alarm flags in HedDBInf.
        Dim flgUp As Boolean = (g_PgmData2.HedDBInf.lngFuncCheck <> 0)

        '湿度文字ボックス初期化
        For i = 0 To 6

            ' Seven per-step rows are handled, indices 0 to 6, so every control array touched here
            ' needs at least seven elements. Disabled boxes get the Control colour and enabled
            ' ones the Window colour, so each colour matches the Enabled state set just before it.
            txt_Humi(i).Enabled = blnH
            ' IIf evaluates both colour arguments and returns Object, and with Option Strict Off
            ' the result is converted to Color when assigned.
            txt_Humi(i).BackColor = IIf(blnH = True, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)
            cmb_Humi(i).Enabled = blnH
            cmb_Humi(i).BackColor = IIf(blnH = True, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)

            '気圧文字ボックス初期化
            txt_Press(i).Enabled = blnP
            txt_Press(i).BackColor = IIf(blnP = True, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)
            cmb_Press(i).Enabled = blnP
            cmb_Press(i).BackColor = IIf(blnP = True, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)

            '壁面温度文字ボックス初期化
            txt_WallTemp(i).Enabled = blnTw
            txt_WallTemp(i).BackColor = IIf(blnTw = True, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)
            cmb_WallTemp(i).Enabled = blnTw
            cmb_WallTemp(i).BackColor = IIf(blnTw = True, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)

            '製品容量設定
            txt_Ref(i).Enabled = blnTr
            txt_Ref(i).BackColor = IIf(blnTr = True, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)

            '試料温度設定
            cmb_Sample(i).Enabled = blnTs
            cmb_Sample(i).BackColor = IIf(blnTs = True, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)
            ' The two deviation boxes in each row follow the same flag as the sample combo, so
            ' they are switched on and off together with it.
            txt_DevMax(i).Enabled = blnTs
            txt_DevMax(i).BackColor = IIf(blnTs = True, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)
            txt_DevMin(i).Enabled = blnTs
            txt_DevMin(i).BackColor = IIf(blnTs = True, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)

            '風速設定コンボ初期化
            cmb_Wind(i).Enabled = blnV
            cmb_Wind(i).BackColor = IIf(blnV = True, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)

            '外部信号OUT時間文字ボックス初期化
            txt_TSON(i).Enabled = blnTSON
            txt_TSON(i).BackColor = IIf(blnTSON = True, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)

        Next

        ' Data type 1 disables every alarm group outright, while any other type decides per group
        ' from the function flags or the device channel settings.
        If g_PrgInit.PrgInit.lngPrgDataType <> 1 Then
            ' With Option Strict Off the masked value is converted to Boolean, so only bit 1 of
            ' lngFuncCheck matters here: an odd value takes this branch and an even one the Else
            ' branch.
            If g_PgmData2.HedDBInf.lngFuncCheck And &H1 Then
                ' Each group is enabled when either of its limits is enabled, and each limit box
                ' follows its own flag. Index 0 pairs with the temperature boxes, 1 with humidity,
                ' 2 with wall temperature and 6 with pressure, and the same indices select the
                ' stored values further down.
                grb_WarnTemp.Enabled = (g_PgmData2.HedDBInf.blnWarnMin(0) OrElse g_PgmData2.HedDBInf.blnWarnMax(0))
                NUD_WarnTempMin.Enabled = g_PgmData2.HedDBInf.blnWarnMin(0)
                NUD_WarnTempMax.Enabled = g_PgmData2.HedDBInf.blnWarnMax(0)
                grb_WarnHumi.Enabled = (g_PgmData2.HedDBInf.blnWarnMin(1) OrElse g_PgmData2.HedDBInf.blnWarnMax(1))
                NUD_WarnHumiMin.Enabled = g_PgmData2.HedDBInf.blnWarnMin(1)
                NUD_WarnHumiMax.Enabled = g_PgmData2.HedDBInf.blnWarnMax(1)
                grb_WarnWallTemp.Enabled = (g_PgmData2.HedDBInf.blnWarnMin(2) OrElse g_PgmData2.HedDBInf.blnWarnMax(2))
                NUD_WarnWallTempMin.Enabled = g_PgmData2.HedDBInf.blnWarnMin(2)
                NUD_WarnWallTempMax.Enabled = g_PgmData2.HedDBInf.blnWarnMax(2)
                grb_WarnPress.Enabled = (g_PgmData2.HedDBInf.blnWarnMin(6) OrElse g_PgmData2.HedDBInf.blnWarnMax(6))
                NUD_WarnPressMin.Enabled = g_PgmData2.HedDBInf.blnWarnMin(6)
                NUD_WarnPressMax.Enabled = g_PgmData2.HedDBInf.blnWarnMax(6)
                ' The deviation alarms use the separate blnWarnDevMin and blnWarnDevMax arrays
                ' with the same index pairing.
                grb_WarnDevTemp.Enabled = (g_PgmData2.HedDBInf.blnWarnDevMin(0) OrElse g_PgmData2.HedDBInf.blnWarnDevMax(0))
                NUD_WarnDevTempMin.Enabled = g_PgmData2.HedDBInf.blnWarnDevMin(0)
                NUD_WarnDevTempMax.Enabled = g_PgmData2.HedDBInf.blnWarnDevMax(0)
                grb_WarnDevHumi.Enabled = (g_PgmData2.HedDBInf.blnWarnDevMin(1) OrElse g_PgmData2.HedDBInf.blnWarnDevMax(1))
                NUD_WarnDevHumiMin.Enabled = g_PgmData2.HedDBInf.blnWarnDevMin(1)
                NUD_WarnDevHumiMax.Enabled = g_PgmData2.HedDBInf.blnWarnDevMax(1)
                grb_WarnDevWallTemp.Enabled = (g_PgmData2.HedDBInf.blnWarnDevMin(2) OrElse g_PgmData2.HedDBInf.blnWarnDevMax(2))
                NUD_WarnDevWallTempMin.Enabled = g_PgmData2.HedDBInf.blnWarnDevMin(2)
                NUD_WarnDevWallTempMax.Enabled = g_PgmData2.HedDBInf.blnWarnDevMax(2)
                grb_WarnDevPress.Enabled = (g_PgmData2.HedDBInf.blnWarnDevMin(6) OrElse g_PgmData2.HedDBInf.blnWarnDevMax(6))
                NUD_WarnDevPressMin.Enabled = g_PgmData2.HedDBInf.blnWarnDevMin(6)
                NUD_WarnDevPressMax.Enabled = g_PgmData2.HedDBInf.blnWarnDevMax(6)
            Else
                ' Without the function bit, the enabled state comes from the device channel
                ' settings, and the temperature alarm is enabled unconditionally here.
                NUD_WarnTempMin.Enabled = True
                NUD_WarnTempMax.Enabled = True
                grb_WarnTemp.Enabled = True

                ' These test <> 0 while blnH tests = 1. With lngHumi = 2, the humidity alarm boxes
                ' are enabled here, but NUD_WarnHumiMax and NUD_WarnHumiMin are switched off again
                ' below because they follow blnH, while grb_WarnHumi stays enabled.
                NUD_WarnHumiMin.Enabled = (g_PrgInit.PrgInit.lngHumi <> 0)
                NUD_WarnHumiMax.Enabled = (g_PrgInit.PrgInit.lngHumi <> 0)
                grb_WarnHumi.Enabled = (g_PrgInit.PrgInit.lngHumi <> 0)

                grb_WarnWallTemp.Enabled = (g_PrgInit.PrgInit.lngWallTemp <> 0)
                NUD_WarnWallTempMin.Enabled = (g_PrgInit.PrgInit.lngWallTemp <> 0)
                NUD_WarnWallTempMax.Enabled = (g_PrgInit.PrgInit.lngWallTemp <> 0)

                grb_WarnPress.Enabled = (g_PrgInit.PrgInit.lngPress <> 0)
                NUD_WarnPressMin.Enabled = (g_PrgInit.PrgInit.lngPress <> 0)
                NUD_WarnPressMax.Enabled = (g_PrgInit.PrgInit.lngPress <> 0)

                ' For the deviation alarms only the upper temperature limit is editable and the
                ' humidity deviation group is off entirely. Wall temperature offers only its upper
                ' limit, whereas pressure keeps both limits.
                grb_WarnDevTemp.Enabled = True
                NUD_WarnDevTempMin.Enabled = False
                NUD_WarnDevTempMax.Enabled = True

                grb_WarnDevHumi.Enabled = False
                NUD_WarnDevHumiMin.Enabled = False
                NUD_WarnDevHumiMax.Enabled = False

                grb_WarnDevWallTemp.Enabled = (g_PrgInit.PrgInit.lngWallTemp <> 0)
                NUD_WarnDevWallTempMin.Enabled = False
                NUD_WarnDevWallTempMax.Enabled = (g_PrgInit.PrgInit.lngWallTemp <> 0)

                grb_WarnDevPress.Enabled = (g_PrgInit.PrgInit.lngPress <> 0)
                NUD_WarnDevPressMin.Enabled = (g_PrgInit.PrgInit.lngPress <> 0)
                NUD_WarnDevPressMax.Enabled = (g_PrgInit.PrgInit.lngPress <> 0)
            End If
        Else
            ' Only the groups are disabled here. The limit boxes inside keep whatever Enabled
            ' state and text they had, and several of them are set again further down.
            grb_WarnTemp.Enabled = False
            grb_WarnHumi.Enabled = False
            grb_WarnPress.Enabled = False
            grb_WarnWallTemp.Enabled = False
            grb_WarnDevTemp.Enabled = False
            grb_WarnDevHumi.Enabled = False
            grb_WarnDevPress.Enabled = False
            grb_WarnDevWallTemp.Enabled = False
        End If

        '開始温度
        With NUD_StartTemp
            ' The range comes from the device limits passed through GetRoundDownVal with the
            ' temperature format. The following checks compare Value with the raw limits, and when
            ' one fires the box receives the rounded limit rather than the raw one.
            .Maximum = GetRoundDownVal(g_PrgInit.PrgInit.lngTempMax, g_PgmData2.HedDBInf.lngTempFormat)
            .Minimum = GetRoundDownVal(g_PrgInit.PrgInit.lngTempMin, g_PgmData2.HedDBInf.lngTempFormat)
            If .Value > g_PrgInit.PrgInit.lngTempMax Then
                .Value = GetRoundDownVal(g_PrgInit.PrgInit.lngTempMax, g_PgmData2.HedDBInf.lngTempFormat)
            ElseIf .Value < g_PrgInit.PrgInit.lngTempMin Then
                .Value = GetRoundDownVal(g_PrgInit.PrgInit.lngTempMin, g_PgmData2.HedDBInf.lngTempFormat)
            End If
        End With

        '開始湿度制御種別
        cmb_StartHumi.Enabled = blnH
        ' A disabled combo gets SelectedIndex -1 so it shows no selection. Otherwise the stored
        ' start type must be a valid item index, because a ComboBox rejects an index outside its
        ' items.
        If cmb_StartHumi.Enabled = False Then
            cmb_StartHumi.SelectedIndex = -1
        Else
            cmb_StartHumi.SelectedIndex = g_PgmData2.DataIdxInf.lngStartInfHumi
        End If
        '開始湿度
        With NUD_StartHumi
            ' The start humidity box is editable only when the combo's item at index 2 is selected
            ' and the humidity channel exists. Because the combo was given -1 when humidity is
            ' off, the test is False in that case too.
            .Enabled = ((cmb_StartHumi.SelectedIndex = 2) And blnH)
            If blnH = False Then
                ' Only the text is blanked and Value is left as it was; the blank text is what
                ' later calls test before reloading.
                .Text = ""
            Else
                .Maximum = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMax, g_PgmData2.HedDBInf.lngHumiFormat)
                .Minimum = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMin, g_PgmData2.HedDBInf.lngHumiFormat)
                If .Value > g_PrgInit.PrgInit.lngHumiMax Then
                    .Value = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMax, g_PgmData2.HedDBInf.lngHumiFormat)
                    ' Value and Text are both written so the display shows the new figure straight
                    ' away instead of the old text.
                    .Text = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMax, g_PgmData2.HedDBInf.lngHumiFormat).ToString
                ElseIf .Value < g_PrgInit.PrgInit.lngHumiMin Then
                    .Value = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMin, g_PgmData2.HedDBInf.lngHumiFormat)
                    .Text = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMin, g_PgmData2.HedDBInf.lngHumiFormat).ToString
                Else
                    ' Stored values are reloaded only into a blank box, so a value already shown
                    ' or typed survives another call to InitSet.
                    If .Text = "" Then
                        ' The stored reading is kept in thousandths, so lngStart(1) = 65500
                        ' becomes 65.5 before rounding. Formatting with strHumiFormat and parsing
                        ' the result back with Val yields the digits the box will show.
                        snglIN = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngStart(1) / 1000.0#, g_PgmData2.HedDBInf.lngHumiFormat), _
                                    g_PgmData2.HedDBInf.strHumiFormat))
                        ' The result is clamped into the box's own range rather than rejected: for
                        ' example, 120 with a Maximum of 100 shows 100.
                        If snglIN > .Maximum Then
                            .Value = .Maximum
                            .Text = .Maximum.ToString
                        ElseIf snglIN < .Minimum Then
                            .Value = .Minimum
                            .Text = .Minimum.ToString
                        Else
                            .Value = snglIN
                            .Text = snglIN.ToString
                        End If
                    End If
                End If
            End If
        End With

        grb_Warn.Enabled = blnData
        grb_WarnDev.Enabled = blnData

        '警報温度上限
        With NUD_WarnTempMax
            ' Enabled assignments from here on override those made in the alarm setup block above,
            ' so the state the user sees comes from these. Like the other limits, they reload from
            ' storage only when the box is blank.
            .Enabled = IIf(flgUp = True, g_PgmData2.HedDBInf.blnWarnMax(0), True)
            ' Without the function flag the upper temperature limit is always editable; with it,
            ' blnWarnMax(0) decides. A disabled box is blanked, so the next call that finds it
            ' enabled reloads it from storage.
            If .Enabled = False Then
                .Text = ""
            ElseIf .Text = "" Then
                ' lngWarnMax(0) is read in thousandths and formatted with the temperature
                ' settings. The clamp uses whatever range the box already has, since InitSet does
                ' not set Minimum or Maximum for this box.
                snglIN = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnMax(0) / 1000.0#, g_PgmData2.HedDBInf.lngTempFormat), _
                            g_PgmData2.HedDBInf.strTempFormat))
                If snglIN > .Maximum Then
                    .Value = .Maximum
                    .Text = .Maximum.ToString
                ElseIf snglIN < .Minimum Then
                    .Value = .Minimum
                    .Text = .Minimum.ToString
                Else
                    .Value = snglIN
                    .Text = snglIN.ToString
                End If
            End If
        End With
        '警報温度下限
        With NUD_WarnTempMin
            ' Mirrors the upper limit, using blnWarnMin(0) for the enabled state and lngWarnMin(0)
            ' for the stored value.
            .Enabled = IIf(flgUp = True, g_PgmData2.HedDBInf.blnWarnMin(0), True)
            If .Enabled = False Then
                .Text = ""
            ElseIf .Text = "" Then
                snglIN = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnMin(0) / 1000.0#, g_PgmData2.HedDBInf.lngTempFormat), _
                            g_PgmData2.HedDBInf.strTempFormat))
                If snglIN > .Maximum Then
                    .Value = .Maximum
                    .Text = .Maximum.ToString
                ElseIf snglIN < .Minimum Then
                    .Value = .Minimum
                    .Text = .Minimum.ToString
                Else
                    .Value = snglIN
                    .Text = snglIN.ToString
                End If
            End If
        End With
        '警報湿度上限
        With NUD_WarnHumiMax
            ' The humidity limits need the humidity channel in both cases. With the function flag,
            ' both blnH and blnWarnMax(1) must be True; without it, blnH alone decides.
            .Enabled = IIf(flgUp = True, (blnH And g_PgmData2.HedDBInf.blnWarnMax(1)), blnH)
            If .Enabled = False Then
                .Text = ""
            Else
                If .Text = "" Then
                    snglIN = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnMax(1) / 1000.0#, g_PgmData2.HedDBInf.lngHumiFormat), _
                                g_PgmData2.HedDBInf.strHumiFormat))
                    If snglIN > .Maximum Then
                        .Value = .Maximum
                        .Text = .Maximum.ToString
                    ElseIf snglIN < .Minimum Then
                        .Value = .Minimum
                        .Text = .Minimum.ToString
                    Else
                        .Value = snglIN
                        .Text = snglIN.ToString
                    End If
                End If
            End If
        End With
        '警報湿度下限
        With NUD_WarnHumiMin
            .Enabled = IIf(flgUp = True, (blnH And g_PgmData2.HedDBInf.blnWarnMin(1)), blnH)
            If .Enabled = False Then
                .Text = ""
            Else
                If .Text = "" Then
                    snglIN = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnMin(1) / 1000.0#, g_PgmData2.HedDBInf.lngHumiFormat), _
                                g_PgmData2.HedDBInf.strHumiFormat))
                    If snglIN > .Maximum Then
                        .Value = .Maximum
                        .Text = .Maximum.ToString
                    ElseIf snglIN < .Minimum Then
                        .Value = .Minimum
                        .Text = .Minimum.ToString
                    Else
                        .Value = snglIN
                        .Text = snglIN.ToString
                    End If
                End If
            End If
        End With

        '開始気圧制御種別
        If g_PrgInit.PrgInit.lngType = 3 Then
            ' The start pressure and start wall-temperature controls are handled only when lngType
            ' is 3, and for other types they keep whatever state they already had. A missing
            ' channel disables the combo, label and box together and blanks them.
            If g_PrgInit.PrgInit.lngPress = 0 Then
                cmb_StartPress.Enabled = False
                lbl_StartPress.Enabled = False
                NUD_StartPress.Enabled = False
                cmb_StartPress.SelectedIndex = -1
                NUD_StartPress.Text = ""
            Else
                cmb_StartPress.Enabled = True
                lbl_StartPress.Enabled = True
                NUD_StartPress.Enabled = True
                ' The box is first enabled with its combo and then left enabled only when index 2
                ' is selected, matching the start humidity rule. The range, clamping and stored
                ' value all go through lngTempFormat and strTempFormat rather than a separate
                ' pressure format.
                cmb_StartPress.SelectedIndex = g_PgmData2.DataIdxInf.lngStartInfPress
                With NUD_StartPress
                    .Enabled = (cmb_StartPress.SelectedIndex = 2)
                    .Maximum = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData2.HedDBInf.lngTempFormat)
                    .Minimum = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData2.HedDBInf.lngTempFormat)
                    If .Value > g_PrgInit.PrgInit.lngPressMax Then
                        .Value = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData2.HedDBInf.lngTempFormat)
                        .Text = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData2.HedDBInf.lngTempFormat).ToString
                    ElseIf .Value < g_PrgInit.PrgInit.lngPressMin Then
                        .Value = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData2.HedDBInf.lngTempFormat)
                        .Text = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData2.HedDBInf.lngTempFormat).ToString
                    Else
                        If .Text = "" Then
                            ' lngStart(6) holds the stored start pressure in thousandths, matching
                            ' index 6 used for the pressure alarms.
                            snglIN = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngStart(6) / 1000.0#, g_PgmData2.HedDBInf.lngTempFormat), _
                                        g_PgmData2.HedDBInf.strTempFormat))
                            If snglIN > .Maximum Then
                                .Value = .Maximum
                                .Text = .Maximum.ToString
                            ElseIf snglIN < .Minimum Then
                                .Value = .Minimum
                                .Text = .Minimum.ToString
                            Else
                                .Value = snglIN
                                .Text = snglIN.ToString
                            End If
                        End If
                    End If
                End With
            End If

            '開始壁面温度制御種別
            If g_PrgInit.PrgInit.lngWallTemp = 0 Then
                cmb_StartWallTemp.Enabled = False
                lbl_StartWallTemp.Enabled = False
                NUD_StartWallTemp.Enabled = False
                cmb_StartWallTemp.SelectedIndex = -1
                NUD_StartWallTemp.Text = ""
            Else
                cmb_StartWallTemp.Enabled = True
                lbl_StartWallTemp.Enabled = True
                NUD_StartWallTemp.Enabled = True
                ' Wall temperature follows the same pattern as pressure, using index 2 into
                ' lngStart and the wall-temperature device limits.
                cmb_StartWallTemp.SelectedIndex = g_PgmData2.DataIdxInf.lngStartInfWallTemp
                With NUD_StartWallTemp
                    .Enabled = (cmb_StartWallTemp.SelectedIndex = 2)
                    .Maximum = GetRoundDownVal(g_PrgInit.PrgInit.lngWallTempMax, g_PgmData2.HedDBInf.lngTempFormat)
                    .Minimum = GetRoundDownVal(g_PrgInit.PrgInit.lngWallTempMin, g_PgmData2.HedDBInf.lngTempFormat)
                    If .Value > g_PrgInit.PrgInit.lngWallTempMax Then
                        .Value = GetRoundDownVal(g_PrgInit.PrgInit.lngWallTempMax, g_PgmData2.HedDBInf.lngTempFormat)
                        .Text = GetRoundDownVal(g_PrgInit.PrgInit.lngWallTempMax, g_PgmData2.HedDBInf.lngTempFormat).ToString
                    ElseIf .Value < g_PrgInit.PrgInit.lngWallTempMin Then
                        .Value = GetRoundDownVal(g_PrgInit.PrgInit.lngWallTempMin, g_PgmData2.HedDBInf.lngTempFormat)
                        .Text = GetRoundDownVal(g_PrgInit.PrgInit.lngWallTempMin, g_PgmData2.HedDBInf.lngTempFormat).ToString
                    Else
                        If .Text = "" Then
                            snglIN = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngStart(2) / 1000.0#, g_PgmData2.HedDBInf.lngTempFormat), _
                                        g_PgmData2.HedDBInf.strTempFormat))
                            If snglIN > .Maximum Then
                                .Value = .Maximum
                                .Text = .Maximum.ToString
                            ElseIf snglIN < .Minimum Then
                                .Value = .Minimum
                                .Text = .Minimum.ToString
                            Else
                                .Value = snglIN
                                .Text = snglIN.ToString
                            End If
                        End If
                    End If
                End With
            End If

        End If


        '警報製品容重設定上限
        With NUD_WarnDevTempMax
            ' The upper temperature deviation limit is editable when the function flag is absent.
            ' The lower one below is disabled in that case, matching the Else branch of the alarm
            ' block above.
            .Enabled = IIf(flgUp = True, g_PgmData2.HedDBInf.blnWarnDevMax(0), True)
            If .Enabled = False Then
                .Text = ""
            Else
                If .Text = "" Then
                    snglIN = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnDevMax(0) / 1000.0#, g_PgmData2.HedDBInf.lngTempFormat), _
                                g_PgmData2.HedDBInf.strTempFormat))
                    If snglIN > .Maximum Then
                        .Value = .Maximum
                        .Text = .Maximum.ToString
                    ElseIf snglIN < .Minimum Then
                        .Value = .Minimum
                        .Text = .Minimum.ToString
                    Else
                        .Value = snglIN
                        .Text = snglIN.ToString
                    End If
                End If
            End If
        End With
        '警報製品容重設定下限
        With NUD_WarnDevTempMin
            ' Without the function flag this box is always disabled and blanked, so no stored
            ' lower deviation is loaded.
            .Enabled = IIf(flgUp = True, g_PgmData2.HedDBInf.blnWarnDevMin(0), False)
            If .Enabled = False Then
                .Text = ""
            Else
                If .Text = "" Then
                    snglIN = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnDevMin(0) / 1000.0#, g_PgmData2.HedDBInf.lngTempFormat), _
                                g_PgmData2.HedDBInf.strTempFormat))
                    If snglIN > .Maximum Then
                        .Value = .Maximum
                        .Text = .Maximum.ToString
                    ElseIf snglIN < .Minimum Then
                        .Value = .Minimum
                        .Text = .Minimum.ToString
                    Else
                        .Value = snglIN
                        .Text = snglIN.ToString
                    End If
                End If
            End If
        End With
        '警報湿度設定上限
        With NUD_WarnDevHumiMax
            ' Without the function flag both humidity deviation boxes are disabled; with the flag
            ' they also need the humidity channel.
            .Enabled = IIf(flgUp = True, (blnH And g_PgmData2.HedDBInf.blnWarnDevMax(1)), False)
            If .Enabled = False Then
                .Text = ""
            ElseIf ((.Value <= 100) AndAlso (.Value >= 0)) Then
                If .Text = "" Then
                    snglIN = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnDevMax(1) / 1000.0#, g_PgmData2.HedDBInf.lngHumiFormat), _
                                g_PgmData2.HedDBInf.strHumiFormat))
                    If snglIN > .Maximum Then
                        .Value = .Maximum
                        .Text = .Maximum.ToString
                    ElseIf snglIN < .Minimum Then
                        .Value = .Minimum
                        .Text = .Minimum.ToString
                    Else
                        .Value = snglIN
                        .Text = snglIN.ToString
                    End If
                End If
            End If
        End With
        '警報湿度設定下限
        With NUD_WarnDevHumiMin
            .Enabled = IIf(flgUp = True, (blnH And g_PgmData2.HedDBInf.blnWarnDevMin(1)), False)
            If .Enabled = False Then
                .Text = ""
            ElseIf ((.Value <= 100) AndAlso (.Value >= 0)) Then
                If .Text = "" Then
                    snglIN = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnDevMin(1) / 1000.0#, g_PgmData2.HedDBInf.lngHumiFormat), _
                                g_PgmData2.HedDBInf.strHumiFormat))
                    If snglIN > .Maximum Then
                        .Value = .Maximum
                        .Text = .Maximum.ToString
                    ElseIf snglIN < .Minimum Then
                        .Value = .Minimum
                        .Text = .Minimum.ToString
                    Else
                        .Value = snglIN
                        .Text = snglIN.ToString
                    End If
                End If
            End If
        End With

        '水槽用の気圧退避上下限
        If g_PrgInit.PrgInit.lngType = 3 Then
            ' As with the start controls, the pressure and wall-temperature alarm boxes are
            ' revisited only when lngType is 3. Or evaluates both sides, and either a missing
            ' pressure channel or data type 1 disables both pressure groups and blanks all four
            ' boxes, leaving the boxes' own Enabled state untouched.
            If g_PrgInit.PrgInit.lngPress = 0 Or g_PrgInit.PrgInit.lngPrgDataType = 1 Then
                grb_WarnPress.Enabled = False
                grb_WarnDevPress.Enabled = False
                NUD_WarnPressMax.Text = ""
                NUD_WarnPressMin.Text = ""
                NUD_WarnDevPressMax.Text = ""
                NUD_WarnDevPressMin.Text = ""
            Else
                With NUD_WarnPressMax
                    ' When blnChangeType is True the box is overwritten even if it holds text,
                    ' taking the device limit lngWarnPressMax from g_PrgInit rather than the
                    ' stored program value. Otherwise the usual blank-only reload applies.
                    .Enabled = IIf(flgUp = True, g_PgmData2.HedDBInf.blnWarnMax(6), True)
                    If .Enabled = False Then
                        .Text = ""
                    ElseIf blnChangeType = True Then
                        ' This path has no clamp, so the rounded limit must already lie within the
                        ' box's Minimum and Maximum, which NumericUpDown enforces on Value.
                        .Value = GetRoundDownVal(g_PrgInit.PrgInit.lngWarnPressMax, g_PgmData2.HedDBInf.lngTempFormat)
                        .Text = GetRoundDownVal(g_PrgInit.PrgInit.lngWarnPressMax, g_PgmData2.HedDBInf.lngTempFormat).ToString
                    Else
                        If .Text = "" Then
                            snglIN = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnMax(6) / 1000.0#, g_PgmData2.HedDBInf.lngTempFormat), _
                                        g_PgmData2.HedDBInf.strTempFormat))
                            If snglIN > .Maximum Then
                                .Value = .Maximum
                                .Text = .Maximum.ToString
                            ElseIf snglIN < .Minimum Then
                                .Value = .Minimum
                                .Text = .Minimum.ToString
                            Else
                                .Value = snglIN
                                .Text = snglIN.ToString
                            End If
                        End If
                    End If
                End With

                With NUD_WarnPressMin
                    ' The lower pressure limit follows the same three cases as the upper one, with
                    ' blnWarnMin(6), lngWarnPressMin and lngWarnMin(6).
                    .Enabled = IIf(flgUp = True, g_PgmData2.HedDBInf.blnWarnMin(6), True)
                    If .Enabled = False Then
                        .Text = ""
                    ElseIf blnChangeType = True Then
                        .Value = GetRoundDownVal(g_PrgInit.PrgInit.lngWarnPressMin, g_PgmData2.HedDBInf.lngTempFormat)
                        .Text = GetRoundDownVal(g_PrgInit.PrgInit.lngWarnPressMin, g_PgmData2.HedDBInf.lngTempFormat).ToString
                    Else
                        If .Text = "" Then
                            snglIN = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnMin(6) / 1000.0#, g_PgmData2.HedDBInf.lngTempFormat), _
                                        g_PgmData2.HedDBInf.strTempFormat))
                            If snglIN > .Maximum Then
                                .Value = .Maximum
                                .Text = .Maximum.ToString
                            ElseIf snglIN < .Minimum Then
                                .Value = .Minimum
                                .Text = .Minimum.ToString
                            Else
                                .Value = snglIN
                                .Text = snglIN.ToString
                            End If
                        End If
                    End If
                End With

                With NUD_WarnDevPressMax
                    .Enabled = IIf(flgUp = True, g_PgmData2.HedDBInf.blnWarnDevMax(6), True)
                    If .Enabled = False Then
                        .Text = ""
                    ElseIf blnChangeType = True Then
                        ' On a type change both pressure deviation limits are set to the fixed
                        ' value 4 instead of a stored or device value.
                        .Value = 4
                        .Text = CStr(4)
                    Else
                        If .Text = "" Then
                            snglIN = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnDevMax(6) / 1000.0#, g_PgmData2.HedDBInf.lngTempFormat), _
                                        g_PgmData2.HedDBInf.strTempFormat))
                            If snglIN > .Maximum Then
                                .Value = .Maximum
                                .Text = .Maximum.ToString
                            ElseIf snglIN < .Minimum Then
                                .Value = .Minimum
                                .Text = .Minimum.ToString
                            Else
                                .Value = snglIN
                                .Text = snglIN.ToString
                            End If
                        End If
                    End If
                End With

                With NUD_WarnDevPressMin
                    .Enabled = IIf(flgUp = True, g_PgmData2.HedDBInf.blnWarnDevMin(6), True)
                    If .Enabled = False Then
                        .Text = ""
                    ElseIf blnChangeType = True Then
                        .Value = 4
                        .Text = CStr(4)
                    Else
                        If .Text = "" Then
                            snglIN = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnDevMin(6) / 1000.0#, g_PgmData2.HedDBInf.lngTempFormat), _
                                        g_PgmData2.HedDBInf.strTempFormat))
                            If snglIN > .Maximum Then
                                .Value = .Maximum
                                .Text = .Maximum.ToString
                            ElseIf snglIN < .Minimum Then
                                .Value = .Minimum
                                .Text = .Minimum.ToString
                            Else
                                .Value = snglIN
                                .Text = snglIN.ToString
                            End If
                        End If
                    End If
                End With
            End If

            '槽内壁面温度警報設定
            If g_PrgInit.PrgInit.lngWallTemp = 0 Or g_PrgInit.PrgInit.lngPrgDataType = 1 Then
                ' A missing wall-temperature channel or data type 1 disables both wall groups and
                ' blanks their four boxes.
                grb_WarnWallTemp.Enabled = False
                grb_WarnDevWallTemp.Enabled = False
                NUD_WarnWallTempMax.Text = ""
                NUD_WarnWallTempMin.Text = ""
                NUD_WarnDevWallTempMax.Text = ""
                NUD_WarnDevWallTempMin.Text = ""
            Else
                With NUD_WarnWallTempMax
                    ' Here blnChangeType reloads from the stored program value lngWarnMax(2) even
                    ' when the box holds text. It skips the clamp used on the blank-box path, so
                    ' the stored value must fit the box's range.
                    .Enabled = IIf(flgUp = True, g_PgmData2.HedDBInf.blnWarnMax(2), True)
                    If .Enabled = False Then
                        .Text = ""
                    Else
                        If blnChangeType = True Then
                            snglIN = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnMax(2) / 1000.0#, g_PgmData2.HedDBInf.lngTempFormat), _
                                        g_PgmData2.HedDBInf.strTempFormat))
                            .Value = snglIN
                            .Text = snglIN.ToString
                        ElseIf .Text = "" Then
                            snglIN = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnMax(2) / 1000.0#, g_PgmData2.HedDBInf.lngTempFormat), _
                                      g_PgmData2.HedDBInf.strTempFormat))
                            If snglIN > .Maximum Then
                                .Value = .Maximum
                                .Text = .Maximum.ToString
                            ElseIf snglIN < .Minimum Then
                                .Value = .Minimum
                                .Text = .Minimum.ToString
                            Else
                                .Value = snglIN
                                .Text = snglIN.ToString
                            End If
                        End If
                    End If
                End With
                With NUD_WarnWallTempMin
                    ' The lower wall-temperature limit repeats the upper one with blnWarnMin(2)
                    ' and lngWarnMin(2).
                    .Enabled = IIf(flgUp = True, g_PgmData2.HedDBInf.blnWarnMin(2), True)
                    If .Enabled = False Then
                        .Text = ""
                    Else
                        If blnChangeType = True Then
                            snglIN = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnMin(2) / 1000.0#, g_PgmData2.HedDBInf.lngTempFormat), _
                                            g_PgmData2.HedDBInf.strTempFormat))
                            .Value = snglIN
                            .Text = snglIN.ToString
                        ElseIf .Text = "" Then
                            snglIN = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnMin(2) / 1000.0#, g_PgmData2.HedDBInf.lngTempFormat), _
                                          g_PgmData2.HedDBInf.strTempFormat))
                            If snglIN > .Maximum Then
                                .Value = .Maximum
                                .Text = .Maximum.ToString
                            ElseIf snglIN < .Minimum Then
                                .Value = .Minimum
                                .Text = .Minimum.ToString
                            Else
                                .Value = snglIN
                                .Text = snglIN.ToString
                            End If
                        End If
                    End If
                End With

                With NUD_WarnDevWallTempMax
                    .Enabled = IIf(flgUp = True, g_PgmData2.HedDBInf.blnWarnDevMax(2), True)
                    ' Unlike the other boxes, a disabled wall deviation box also has its Value
                    ' reset to 0 before its text is blanked, and a type change sets it to the
                    ' fixed value 10.
                    If .Enabled = False Then
                        .Value = 0
                        .Text = ""
                    Else
                        If blnChangeType = True Then
                            .Value = 10
                            .Text = CStr(10)
                        ElseIf .Text = "" Then
                            snglIN = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnDevMax(2) / 1000.0#, g_PgmData2.HedDBInf.lngTempFormat), _
                                          g_PgmData2.HedDBInf.strTempFormat))
                            If snglIN > .Maximum Then
                                .Value = .Maximum
                                .Text = .Maximum.ToString
                            ElseIf snglIN < .Minimum Then
                                .Value = .Minimum
                                .Text = .Minimum.ToString
                            Else
                                .Value = snglIN
                                .Text = snglIN.ToString
                            End If
                        End If
                    End If
                End With
                With NUD_WarnDevWallTempMin
                    ' The lower wall deviation limit is editable only when the function flag is
                    ' set and blnWarnDevMin(2) is True. Without the flag it is disabled, unlike
                    ' the upper limit, which is then editable.
                    .Enabled = (g_PgmData2.HedDBInf.blnWarnDevMin(2) And flgUp)
                    If .Enabled = False Then
                        .Value = 0
                        .Text = ""
                    Else
                        If blnChangeType = True Then
                            .Value = 10
                            .Text = CStr(10)
                        ElseIf .Text = "" Then
                            snglIN = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnDevMin(2) / 1000.0#, g_PgmData2.HedDBInf.lngTempFormat), _
                                         g_PgmData2.HedDBInf.strTempFormat))
                            If snglIN > .Maximum Then
                                .Value = .Maximum
                                .Text = .Maximum.ToString
                            ElseIf snglIN < .Minimum Then
                                .Value = .Minimum
                                .Text = .Minimum.ToString
                            Else
                                .Value = snglIN
                                .Text = snglIN.ToString
                            End If
                        End If
                    End If
                End With
            End If
        End If

        With NUD_GTempMin
            ' Fixed ranges for the graph temperature boxes: each bound of the upper box sits 10
            ' above the matching bound of the lower box, -100 against -110 and 810 against 800.
            .Minimum = -110
            .Maximum = 800
        End With
        With NUD_GTempMax
            .Minimum = -100
            .Maximum = 810
        End With
        ' The program number can go up to the pattern count held in the header, lngPtnMax.
        NUD_PGMNo.Maximum = g_PgmData2.HedDBInf.lngPtnMax

        ' A nonzero int_Mode is used as an index into Cmd_GS, and that button's colour is returned
        ' to the normal Control colour; mode 0 touches no button.
        If g_GEI.int_Mode <> 0 Then
            Cmd_GS(g_GEI.int_Mode).BackColor = System.Drawing.SystemColors.Control
        End If

        ' The graph editor is initialised last, after every box above has its final Enabled state
        ' and value, and it receives blnTimeUpdate unchanged.
        GraphEditInit(blnTimeUpdate)

    End Sub


		
End Class
End Namespace
