' Copies one program-initialization record into the form's controls, so the dialog opens showing
' the stored settings. It first lays out the group boxes by chamber type, then loads the
' temperature, humidity, pressure and wall-temperature ranges and their alarm limits into
' NumericUpDown controls, each clamped to fixed bounds. It then sets the option check boxes and TS
' selection, reads the alarm-detection flags from the g_PgmData2 header, and applies decimal
' places from the PgmData header formats. ChangePrgDataTypeCancel stays True for the whole fill,
' and g_bleTSSetData stays True while the TS boxes change.
Imports System.IO.Ports
Imports Microsoft.Win32

Partial Public Class FrmInit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills every control from objPRGinit, and copies the temperature and humidity ranges into the
    ''' global limit variables; objPRGinit is only read here. The lngType value picks both the
    ''' layout and which of the humidity, pressure and wall-temperature sections are loaded.
    ''' </summary>
    Private Sub DispInit(ByRef objPRGinit As PRG_Init)
        ' Stays True until the last line of the method, so it is True during every control change
        ' below.
        ChangePrgDataTypeCancel = True

        Dim lngD As Integer
        Dim strtmp() As String

        With objPRGinit
            ' Type 1 hides the chamber, state, humidity and wall-temperature groups, shows the
            ' pressure group in their place, and moves the remaining controls up into a shorter
            ' form.
            If .lngType = 1 Then
                Grb_ChamberType.Enabled = False
                grb_State.Enabled = False
                Grb_ChamberType.Visible = False
                grb_State.Visible = False
                Grb_Humi.Visible = False
                Grb_Press.Enabled = True
                Grb_Press.Visible = True
                Grb_Press.Location = New System.Drawing.Point(12, 141)
                Grb_WallTemp.Visible = False

                'grb_PrgDataKind
                grb_PrgDataKind.Top = gc_intPrgDataKindTop_Press
                grb_PrgDataKind.Size = New System.Drawing.Size(432, 42)

                'Grb_Temp
                Grb_Temp.Top = 70

                'GrB_TS
                GrB_TS.Top = 212

                'cmd_Ok,cmd_Cancel
                cmd_Ok.Top = 284
                cmd_Cancel.Top = 284

                'FrmInit
                Me.Height = gc_intHeight_Press

            ' Types 0, 3, 4 and 5 keep the full layout and only set the chamber caption from
            ' resources. Types 3, 4 and 5 also disable cmd_ChangeType. Any other type value leaves
            ' the layout unchanged.
            ElseIf .lngType = 0 Then
                grb_PrgDataKind.Size = New System.Drawing.Size(234, 42)

                txt_Chamber.Text = rm.getString("CHAMBER_A")
                Grb_Temp.Top = 116
                Grb_Humi.Top = 183

                grb_State.Size = New Point(432, 70)
            ElseIf .lngType = 3 Then
                grb_PrgDataKind.Size = New System.Drawing.Size(234, 42)
                txt_Chamber.Text = rm.getString("CHAMBER_B")
                cmd_ChangeType.Enabled = False
            ElseIf .lngType = 4 Then
                grb_PrgDataKind.Size = New System.Drawing.Size(234, 42)
                txt_Chamber.Text = rm.getString("CHAMBER_C")
                cmd_ChangeType.Enabled = False
            ElseIf .lngType = 5 Then
                grb_PrgDataKind.Size = New System.Drawing.Size(234, 42)

                txt_Chamber.Text = rm.getString("CHAMBER_D")
                Grb_Temp.Top = 116
                Grb_Humi.Top = 183

                grb_State.Size = New Point(432, 70)
                cmd_ChangeType.Enabled = False

            End If

            '温度設定初期値
            NUD_TempMax.Maximum = 800
            ' The fixed bounds keep a 10-degree gap: the maximum may range from -90 to 800 and the
            ' minimum from -100 to 790.
            NUD_TempMax.Minimum = -90
            NUD_TempMin.Maximum = 790
            NUD_TempMin.Minimum = -100

            ' Only the upper side is clamped. A stored maximum below -90 would reach
            ' NumericUpDown.Value, which raises ArgumentOutOfRangeException, so stored values must
            ' lie within these bounds.
            If NUD_TempMax.Maximum < .lngTempMax Then
                NUD_TempMax.Value = NUD_TempMax.Maximum
            Else
                NUD_TempMax.Value = .lngTempMax
            End If
            ' Each bound is set from the value chosen just before it, so max and min stay at least
            ' 10 apart. Example: max 85 gives min an upper bound of 75; min -40 then gives max a
            ' lower bound of -30. A stored min of 80 with max 85 is above 75 and cannot be
            ' accepted.
            NUD_TempMin.Maximum = NUD_TempMax.Value - 10
            If NUD_TempMin.Minimum > .lngTempMin Then
                NUD_TempMin.Value = NUD_TempMin.Minimum
            Else
                NUD_TempMin.Value = .lngTempMin
            End If
            NUD_TempMax.Minimum = NUD_TempMin.Value + 10
            ' The globals take the values after clamping, not the raw stored numbers.
            g_sngTempMax = NUD_TempMax.Value
            g_sngTempMin = NUD_TempMin.Value

            ' These read the humidity controls before they are loaded. The values are overwritten
            ' further down only when humidity is enabled, so with lngHumi = 0 the globals keep
            ' whatever the controls held.
            g_lngHumiMax = NUD_HumiMax.Value
            g_lngHumiMin = NUD_HumiMin.Value


            '警報温度設定初期値
            NUD_TempWarnMax.Maximum = 810
            ' The alarm band must enclose the set range. With max 85 and min -40, warn max may be
            ' 85 to 810 and warn min -110 to -40. A stored warn max of 900 becomes 810, and a
            ' stored 80 would fall below the new minimum of 85.
            NUD_TempWarnMax.Minimum = NUD_TempMax.Value
            NUD_TempWarnMin.Maximum = NUD_TempMin.Value
            NUD_TempWarnMin.Minimum = -110
            If NUD_TempWarnMax.Maximum < .sngWarnTempMax Then
                NUD_TempWarnMax.Value = NUD_TempWarnMax.Maximum
            Else
                NUD_TempWarnMax.Value = .sngWarnTempMax
            End If
            If NUD_TempWarnMin.Minimum > .sngWarnTempMin Then
                NUD_TempWarnMin.Value = NUD_TempWarnMin.Minimum
            Else
                NUD_TempWarnMin.Value = .sngWarnTempMin
            End If

            '湿度設定初期値
            If .lngHumi = 0 Then
                ' With humidity off, the group is disabled and the four fields only have their
                ' displayed text blanked; no bounds are set.
                chk_Humi.Checked = False
                Grb_Humi.Enabled = False

                NUD_HumiMax.Text = ""
                NUD_HumiMin.Text = ""
                NUD_HumiWarnMax.Text = ""
                NUD_HumiWarnMin.Text = ""
            Else
                chk_Humi.Checked = True
                Grb_Humi.Enabled = True
                NUD_HumiMax.Maximum = 100
                ' Humidity uses the same pattern as temperature: 10 to 100 for max, 0 to 90 for
                ' min, and a 10-point gap between them.
                NUD_HumiMax.Minimum = 10
                NUD_HumiMin.Maximum = 90
                NUD_HumiMin.Minimum = 0
                If NUD_HumiMax.Maximum < .lngHumiMax Then
                    NUD_HumiMax.Value = NUD_HumiMax.Maximum
                Else
                    ' Values that fit pass through GetRoundDownVal with the humidity format. A
                    ' value clamped to Maximum is used as it is.
                    NUD_HumiMax.Value = GetRoundDownVal(.lngHumiMax, PgmData.HedDBInf.lngHumiFormat)
                End If
                NUD_HumiMin.Maximum = NUD_HumiMax.Value - 10
                If NUD_HumiMin.Minimum > .lngHumiMin Then
                    NUD_HumiMin.Value = NUD_HumiMin.Minimum
                Else
                    NUD_HumiMin.Value = GetRoundDownVal(.lngHumiMin, PgmData.HedDBInf.lngHumiFormat)
                End If
                NUD_HumiMax.Minimum = NUD_HumiMin.Value + 10
                g_lngHumiMax = NUD_HumiMax.Value
                g_lngHumiMin = NUD_HumiMin.Value

                '湿度警報設定初期値
                NUD_HumiWarnMax.Maximum = 100
                ' The humidity alarm band is bounded by the chosen set range and by 0 to 100.
                NUD_HumiWarnMax.Minimum = NUD_HumiMax.Value
                NUD_HumiWarnMin.Maximum = NUD_HumiMin.Value
                NUD_HumiWarnMin.Minimum = 0
                If NUD_HumiWarnMax.Maximum < .lngWarnHumiMax Then
                    NUD_HumiWarnMax.Value = NUD_HumiWarnMax.Maximum
                Else
                    NUD_HumiWarnMax.Value = GetRoundDownVal(.lngWarnHumiMax, PgmData.HedDBInf.lngHumiFormat)
                End If
                If NUD_HumiWarnMin.Minimum > .lngWarnHumiMin Then
                    NUD_HumiWarnMin.Value = NUD_HumiWarnMin.Minimum
                Else
                    NUD_HumiWarnMin.Value = GetRoundDownVal(.lngWarnHumiMin, PgmData.HedDBInf.lngHumiFormat)
                End If

            End If

            ' When enabled, the stored count is used directly as the combo index, so it must be
            ' below the number of items. Index -1 shows no selection.
            If .lngRef = 0 Then
                chk_Ref.Checked = False
                Lab_Ref.Enabled = False
                cmb_Ref.Enabled = False
                cmb_Ref.SelectedIndex = -1
            Else
                chk_Ref.Checked = True
                Lab_Ref.Enabled = True
                cmb_Ref.Enabled = True
                cmb_Ref.SelectedIndex = .lngRefCnt
            End If

            If .lngSample = 0 Then
                ' Each of these flags treats any nonzero value as checked.
                chk_Sample.Checked = False
            Else
                chk_Sample.Checked = True
            End If

            If .lngWind = 0 Then
                chk_Wind.Checked = False
            Else
                chk_Wind.Checked = True
            End If

            If .lngHeater = 0 Then
                chk_Heater.Checked = False
            Else
                chk_Heater.Checked = True
            End If

            If .lngDehu = 0 Then
                chk_Dehu.Checked = False
            Else
                chk_Dehu.Checked = True
            End If

            If .lngSubHu = 0 Then
                chk_SubHu.Checked = False
            Else
                chk_SubHu.Checked = True
            End If

            If .lngAutoDrain = 0 Then
                chk_AutoDrain.Checked = False
            Else
                chk_AutoDrain.Checked = True
            End If

            If .lngCngRate = 0 Then
                chk_ChangeRate.Checked = False
            Else
                chk_ChangeRate.Checked = True
            End If

            ' The pressure section is loaded only for types 1 and 3.
            If .lngType = 3 Or .lngType = 1 Then
                '圧力設定初期値
                If g_PrgInit.PrgInit.lngPress = 0 Then
                    ' The gate is the global g_PrgInit.PrgInit.lngPress, not the record's own
                    ' flag. The check box still shows the record's flag, but the group is enabled
                    ' only when both are nonzero.
                    chk_Press.Checked = (.lngPress <> 0)
                    Grb_Press.Enabled = False

                    NUD_PressMax.Text = ""
                    NUD_PressMin.Text = ""
                    NUD_PressWarnMax.Text = ""
                    NUD_PressWarnMin.Text = ""
                Else
                    chk_Press.Checked = (.lngPress <> 0)
                    Grb_Press.Enabled = (.lngPress <> 0)
                    ' Max ranges from 10 to GetPressMax() and min from 0 to GetPressMax() - 10,
                    ' again with a 10-unit gap once the values are chosen.
                    NUD_PressMax.Maximum = GetPressMax()
                    NUD_PressMax.Minimum = 10
                    NUD_PressMin.Maximum = GetPressMax() - 10
                    NUD_PressMin.Minimum = 0
                    If NUD_PressMax.Maximum < .lngPressMax Then
                        NUD_PressMax.Value = NUD_PressMax.Maximum
                    Else
                        NUD_PressMax.Value = .lngPressMax
                    End If
                    NUD_PressMin.Maximum = NUD_PressMax.Value - 10
                    If NUD_PressMin.Minimum > .lngPressMin Then
                        NUD_PressMin.Value = NUD_PressMin.Minimum
                    Else
                        NUD_PressMin.Value = .lngPressMin
                    End If
                    NUD_PressMax.Minimum = NUD_PressMin.Value + 10

                    '圧力警報設定初期値
                    NUD_PressWarnMax.Maximum = GetWarnPressMax()
                    ' The pressure alarm band is bounded by GetWarnPressMax() above, 0 below, and
                    ' the chosen set range inside.
                    NUD_PressWarnMax.Minimum = NUD_PressMax.Value
                    NUD_PressWarnMin.Maximum = NUD_PressMin.Value
                    NUD_PressWarnMin.Minimum = 0
                    If NUD_PressWarnMax.Maximum < .lngWarnPressMax Then
                        NUD_PressWarnMax.Value = NUD_PressWarnMax.Maximum
                    Else
                        NUD_PressWarnMax.Value = .lngWarnPressMax
                    End If
                    If NUD_PressWarnMin.Minimum > .lngWarnPressMin Then
                        NUD_PressWarnMin.Value = NUD_PressWarnMin.Minimum
                    Else
                        NUD_PressWarnMin.Value = .lngWarnPressMin
                    End If

                End If
            End If

            ' The wall-temperature section is loaded only for type 3. It uses the same bounds and
            ' 10-degree gap as the chamber temperature.
            If .lngType = 3 Then
                '壁面温度初期値
                If .lngWallTemp = 0 Then
                    chk_WallTemp.Checked = False
                    Grb_WallTemp.Enabled = False

                    NUD_WallTempMax.Text = ""
                    NUD_WallTempMin.Text = ""
                    NUD_WallTempWarnMax.Text = ""
                    NUD_WallTempWarnMin.Text = ""
                Else
                    chk_WallTemp.Checked = True
                    Grb_WallTemp.Enabled = True
                    NUD_WallTempMax.Maximum = 800
                    NUD_WallTempMax.Minimum = -90
                    NUD_WallTempMin.Maximum = 790
                    NUD_WallTempMin.Minimum = -100

                    If NUD_WallTempMax.Maximum < .lngWallTempMax Then
                        NUD_WallTempMax.Value = NUD_WallTempMax.Maximum
                    Else
                        NUD_WallTempMax.Value = .lngWallTempMax
                    End If
                    NUD_WallTempMin.Maximum = NUD_WallTempMax.Value - 10
                    If NUD_WallTempMin.Minimum > .lngWallTempMin Then
                        NUD_WallTempMin.Value = NUD_WallTempMin.Minimum
                    Else
                        NUD_WallTempMin.Value = .lngWallTempMin
                    End If
                    NUD_WallTempMax.Minimum = NUD_WallTempMin.Value + 10

                    '壁面警報温度設定初期値
                    NUD_WallTempWarnMax.Maximum = 810
                    ' The wall-temperature alarm band has the same -110 to 810 outer bounds as the
                    ' temperature alarm band.
                    NUD_WallTempWarnMax.Minimum = NUD_WallTempMax.Value
                    NUD_WallTempWarnMin.Maximum = NUD_WallTempMin.Value
                    NUD_WallTempWarnMin.Minimum = -110
                    If NUD_WallTempWarnMax.Maximum < .lngWarnWallTempMax Then
                        NUD_WallTempWarnMax.Value = NUD_WallTempWarnMax.Maximum
                    Else
                        NUD_WallTempWarnMax.Value = .lngWarnWallTempMax
                    End If
                    If NUD_WallTempWarnMin.Minimum > .lngWarnWallTempMin Then
                        NUD_WallTempWarnMin.Value = NUD_WallTempWarnMin.Minimum
                    Else
                        NUD_WallTempWarnMin.Value = .lngWarnWallTempMin
                    End If
                End If
            End If

            ' Any nonzero flag checks its box.
            chk_ProdTempMon.Checked = (.lngProdTempMon <> 0)
            chk_AtReturn.Checked = (.lngAtReturn <> 0)
            chk_HumiPressCtrl.Checked = (.lngHumiPressCtrl <> 0)
            ' Only value 1 selects the profile option; every other value selects optAll.
            If .lngPrgDataType = 1 Then
                optProfile.Checked = True
            Else
                optAll.Checked = True
            End If

            ' Cleared so the form starts with no type change pending.
            changeType = False

            'TS設定
            g_bleTSSetData = True
            ' All 16 boxes, indexed 1 to 16, are cleared first, so only entries from the stored
            ' list end up checked.
            For lngD = 1 To 16
                Chk_TS(lngD).Checked = False
            Next lngD
            ' An empty string, or a string equal to the OFF_F resource text (case-insensitive),
            ' means no TS. Otherwise it is a comma-separated list of box numbers.
            If .strTS = "" OrElse String.Compare(.strTS, CStr(rm.getstring("OFF_F")), True) = 0 Then
                chk_TS_Not.Checked = True
            Else
                chk_TS_Not.Checked = False
                strtmp = .strTS.Split(","c)
                For lngD = 0 To strtmp.Length - 1
                    If IsNumeric(strtmp(lngD)) = True Then
                        ' Non-numeric and out-of-range entries are skipped. Example: "2,5,x,20"
                        ' checks boxes 2 and 5. A fractional entry such as 3.5 passes the range
                        ' test, and CInt rounds it to the even number 4.
                        If CDbl(strtmp(lngD)) >= 1 AndAlso CDbl(strtmp(lngD)) <= 16 Then
                            Chk_TS(CInt(strtmp(lngD))).Checked = True
                        End If
                    End If
                Next lngD

            End If
            g_bleTSSetData = False

            'アラームデータの検出の設定
            If .lngType = 3 OrElse .lngType = 0 OrElse .lngType = 5 Then

                ' Alarm-detection flags are read only for types 0, 3 and 5. The header arrays are
                ' indexed 0 for temperature, 1 for humidity, 2 for wall temperature and 6 for
                ' pressure.
                FuncCheck = (g_PgmData2.HedDBInf.lngFuncCheck <> 0)

                WarnTempMin = g_PgmData2.HedDBInf.blnWarnMin(0)
                WarnTempMax = g_PgmData2.HedDBInf.blnWarnMax(0)
                WarnDevTempMin = g_PgmData2.HedDBInf.blnWarnDevMin(0)
                WarnDevTempMax = g_PgmData2.HedDBInf.blnWarnDevMax(0)
                WarnHumiMin = g_PgmData2.HedDBInf.blnWarnMin(1)
                WarnHumiMax = g_PgmData2.HedDBInf.blnWarnMax(1)
                WarnDevHumiMin = g_PgmData2.HedDBInf.blnWarnDevMin(1)
                WarnDevHumiMax = g_PgmData2.HedDBInf.blnWarnDevMax(1)
                WarnPressMin = g_PgmData2.HedDBInf.blnWarnMin(6)
                WarnPressMax = g_PgmData2.HedDBInf.blnWarnMax(6)
                WarnDevPressMin = g_PgmData2.HedDBInf.blnWarnDevMin(6)
                WarnDevPressMax = g_PgmData2.HedDBInf.blnWarnDevMax(6)
                WarnWallTempMin = g_PgmData2.HedDBInf.blnWarnMin(2)
                WarnWallTempMax = g_PgmData2.HedDBInf.blnWarnMax(2)
                WarnDevWallTempMin = g_PgmData2.HedDBInf.blnWarnDevMin(2)
                WarnDevWallTempMax = g_PgmData2.HedDBInf.blnWarnDevMax(2)

                ' The defaults are applied after the flags are loaded, so when the header's
                ' function-check flag is zero the values loaded above are not the last ones
                ' written.
                If FuncCheck = False Then
                    setAlarmDetecteionDefault()
                End If

            End If

            '表示フォーマットの設定
            NUD_TempMax.DecimalPlaces = PgmData.HedDBInf.lngTempFormat
            ' Decimal places are set after the values, so they change only how the already-chosen
            ' numbers are displayed.
            NUD_TempMin.DecimalPlaces = PgmData.HedDBInf.lngTempFormat

            NUD_TempWarnMax.DecimalPlaces = PgmData.HedDBInf.lngTempFormat
            NUD_TempWarnMin.DecimalPlaces = PgmData.HedDBInf.lngTempFormat

            NUD_HumiMax.DecimalPlaces = PgmData.HedDBInf.lngHumiFormat
            NUD_HumiMin.DecimalPlaces = PgmData.HedDBInf.lngHumiFormat

            NUD_HumiWarnMax.DecimalPlaces = PgmData.HedDBInf.lngHumiFormat
            NUD_HumiWarnMin.DecimalPlaces = PgmData.HedDBInf.lngHumiFormat

            ' For type 3 the pressure fields use the temperature format. Every other type uses the
            ' pressure format.
            If .lngType = 3 Then
                NUD_PressMax.DecimalPlaces = PgmData.HedDBInf.lngTempFormat
                NUD_PressMin.DecimalPlaces = PgmData.HedDBInf.lngTempFormat

                NUD_PressWarnMax.DecimalPlaces = PgmData.HedDBInf.lngTempFormat
                NUD_PressWarnMin.DecimalPlaces = PgmData.HedDBInf.lngTempFormat

            Else
                NUD_PressMax.DecimalPlaces = PgmData.HedDBInf.lngPressFormat
                NUD_PressMin.DecimalPlaces = PgmData.HedDBInf.lngPressFormat

                NUD_PressWarnMax.DecimalPlaces = PgmData.HedDBInf.lngPressFormat
                NUD_PressWarnMin.DecimalPlaces = PgmData.HedDBInf.lngPressFormat

            End If

            ' The wall-temperature fields always use the temperature format, even when that
            ' section is hidden or not loaded.
            NUD_WallTempMax.DecimalPlaces = PgmData.HedDBInf.lngTempFormat
            NUD_WallTempMin.DecimalPlaces = PgmData.HedDBInf.lngTempFormat

            NUD_WallTempWarnMax.DecimalPlaces = PgmData.HedDBInf.lngTempFormat
            NUD_WallTempWarnMin.DecimalPlaces = PgmData.HedDBInf.lngTempFormat

        End With

        ' This line is reached only if no step above throws. No Try/Finally wraps the fill, so an
        ' exception would leave the flag True.
        ChangePrgDataTypeCancel = False
    End Sub

End Class
