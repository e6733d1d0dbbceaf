' Keeps the initial-settings form's limit boxes consistent with each other and decides whether the
' user has changed any setting. When a limit box loses focus, NumericUpDown_Leave clamps it so
' that each upper and lower limit stay at least 10 apart. It then moves the matching warning limit
' to the limit or beyond it, and copies the results into globals and into g_PrgInit.PrgInit.
' ChkInitChange compares the on-screen state against g_PrgInit.PrgInit and g_PgmData2.HedDBInf,
' and returns True at the first difference. For blank boxes it substitutes PrgInitOrign or the
' pressure getters. Cancel drops the edits by replacing PrgInit with a clone of PrgInitOrign, and
' the two time-switch handlers share g_bleTSSetData so that the changes they make to each other's
' boxes do not set off the opposite handler.
Partial Public Class FrmInit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared focus-loss handler for every limit box: it picks the box by comparing the sender's
    ''' Name with each control's Name, so any new limit box needs its own Case. Any exception ends
    ''' in the message box below, and assignments already made stay in place. That includes a sender
    ''' that is not a NumericUpDown, or a clamped value outside a box's Minimum/Maximum, which
    ''' NumericUpDown rejects by throwing.
    ''' </summary>
    Private Sub NumericUpDown_Leave(sender As System.Object, e As System.EventArgs)

        Try
            Dim NUD_Control As NumericUpDown
            Dim sngTemp As Single
            NUD_Control = CType(sender, NumericUpDown)

            ' Round-trips the Decimal value through Single, so the write-back in the Else branch
            ' stores the Single-rounded value; the Text test comes after this read.
            sngTemp = CSng(NUD_Control.Value)

            ' A blank box returns before any clamping or global update, so stored values stay as
            ' they were; ChkInitChange likewise treats a blank box as its original value.
            If NUD_Control.Text = "" Then
                '--- 空白状態ならばこのままはスルー
                Return
            Else
                NUD_Control.Value = CDec(sngTemp)
            End If

            Select Case NUD_Control.Name
                Case NUD_TempMin.Name
                    '--- 温度下限
                    If (NUD_TempMax.Value - NUD_TempMin.Value) < 10 Then
                        ' Keeps the lower limit at least 10 below the upper: with max 50 and a
                        ' typed min of 45 the gap is 5, so min becomes 40.
                        NUD_TempMin.Value = NUD_TempMax.Value - 10
                    End If
                    ' The warning lower limit is reset 10 below the lower limit every time (40
                    ' gives 30), overwriting anything typed into the warning box before.
                    NUD_TempWarnMin.Value = NUD_TempMin.Value - 10
                    g_sngTempMin = CSng(NUD_TempMin.Value)
                Case NUD_TempMax.Name
                    '--- 温度上限
                    If (NUD_TempMax.Value - NUD_TempMin.Value) < 10 Then
                        ' Mirror of the lower case: with min 20 and a typed max of 25, max becomes
                        ' 30, and the line after sets the warning upper limit to 40.
                        NUD_TempMax.Value = NUD_TempMin.Value + 10
                    End If
                    NUD_TempWarnMax.Value = NUD_TempMax.Value + 10
                    g_sngTempMax = CSng(NUD_TempMax.Value)
                Case NUD_TempWarnMin.Name
                    '--- 温度警報下限
                    If NUD_TempMin.Value < NUD_TempWarnMin.Value Then
                        ' A warning lower limit above the lower limit is pulled down to it, so
                        ' WarnMin <= Min holds once focus leaves; lower values are kept as typed.
                        NUD_TempWarnMin.Value = NUD_TempMin.Value
                    End If
                Case NUD_TempWarnMax.Name
                    '--- 温度警報上限
                    If NUD_TempWarnMax.Value < NUD_TempMax.Value Then
                        ' Likewise a warning upper limit below the upper limit is raised to it, so
                        ' WarnMax >= Max.
                        NUD_TempWarnMax.Value = NUD_TempMax.Value
                    End If

                Case NUD_HumiMin.Name
                    '--- 湿度下限
                    If (NUD_HumiMax.Value - NUD_HumiMin.Value) < 10 Then
                        NUD_HumiMin.Value = NUD_HumiMax.Value - 10
                    End If
                    ' Unlike temperature, the humidity warning lower limit is set equal to the
                    ' lower limit, with no 10-unit offset.
                    NUD_HumiWarnMin.Value = NUD_HumiMin.Value
                    ' The humidity limit is kept both as a Long global and, as Single, in PrgInit;
                    ' ChkInitChange compares against the PrgInit copy.
                    g_lngHumiMin = CType(NUD_HumiMin.Value, Long)
                    g_PrgInit.PrgInit.lngHumiMin = CType(NUD_HumiMin.Value, Single)
                    g_PrgInit.PrgInit.lngWarnHumiMin = CType(NUD_HumiWarnMin.Value, Single)
                Case NUD_HumiMax.Name
                    '--- 湿度上限
                    If (NUD_HumiMax.Value - NUD_HumiMin.Value) < 10 Then
                        NUD_HumiMax.Value = NUD_HumiMin.Value + 10
                    End If
                    ' As with the lower limit, the warning upper limit follows the upper limit
                    ' exactly.
                    NUD_HumiWarnMax.Value = NUD_HumiMax.Value
                    g_PrgInit.PrgInit.lngHumiMax = CType(NUD_HumiMax.Value, Single)
                    g_PrgInit.PrgInit.lngWarnHumiMax = CType(NUD_HumiWarnMax.Value, Single)
                    g_lngHumiMax = CType(NUD_HumiMax.Value, Long)
                Case NUD_HumiWarnMin.Name
                    '--- 湿度警報下限
                    If NUD_HumiMin.Value < NUD_HumiWarnMin.Value Then
                        NUD_HumiWarnMin.Value = NUD_HumiMin.Value
                    End If
                    ' Only the warning field is written back; the humidity lower limit itself is
                    ' left alone here.
                    g_PrgInit.PrgInit.lngWarnHumiMin = CType(NUD_HumiWarnMin.Value, Single)
                Case NUD_HumiWarnMax.Name
                    '--- 湿度警報上限
                    If NUD_HumiWarnMax.Value < NUD_HumiMax.Value Then
                        NUD_HumiWarnMax.Value = NUD_HumiMax.Value
                    End If
                    g_PrgInit.PrgInit.lngWarnHumiMax = CType(NUD_HumiWarnMax.Value, Single)
                Case NUD_PressMin.Name
                    '--- 気圧下限
                    If (NUD_PressMax.Value - NUD_PressMin.Value) < 10 Then
                        NUD_PressMin.Value = NUD_PressMax.Value - 10
                    End If
                    ' Pressure follows the humidity pattern: the warning lower limit equals the
                    ' lower limit.
                    NUD_PressWarnMin.Value = NUD_PressMin.Value
                    g_sngPressMin = CSng(NUD_PressMin.Value)
                    g_PrgInit.PrgInit.lngPressMin = CType(NUD_PressMin.Value, Single)
                    g_PrgInit.PrgInit.lngWarnPressMin = CType(NUD_PressWarnMin.Value, Single)
                Case NUD_PressMax.Name
                    '--- 気圧上限
                    If (NUD_PressMax.Value - NUD_PressMin.Value) < 10 Then
                        NUD_PressMax.Value = NUD_PressMin.Value + 10
                    End If
                    ' The pressure warning upper limit depends on the chamber shown: for CHAMBER_B
                    ' it is Max + 8.7, otherwise Max + 10, and in both cases it is capped at
                    ' GetWarnPressMax(). With Max 100 and a cap of 105, chamber B gives min(108.7,
                    ' 105) = 105.
                    If txt_Chamber.Text = rm.getString("CHAMBER_B") Then
                        NUD_PressWarnMax.Value = If(((CType(NUD_PressMax.Value, Double) + 8.7) > GetWarnPressMax()), GetWarnPressMax(), (CType(NUD_PressMax.Value, Double) + 8.7))
                    Else
                        ' Here the +10 is added to the Decimal before it is converted to Double
                        ' for the comparison with the cap.
                        NUD_PressWarnMax.Value = If(CType(NUD_PressMax.Value + 10, Double) > GetWarnPressMax(), GetWarnPressMax(), CType(NUD_PressMax.Value + 10, Double))
                    End If
                    g_sngPressMax = CSng(NUD_PressMax.Value)
                    g_PrgInit.PrgInit.lngPressMax = CType(NUD_PressMax.Value, Single)
                    ' Stored after the cap is applied, so PrgInit holds the warning limit that the
                    ' box shows.
                    g_PrgInit.PrgInit.lngWarnPressMax = CType(NUD_PressWarnMax.Value, Single)
                Case NUD_PressWarnMin.Name
                    '--- 気圧警報下限
                    If NUD_PressMin.Value < NUD_PressWarnMin.Value Then
                        NUD_PressWarnMin.Value = NUD_PressMin.Value
                    End If
                    g_PrgInit.PrgInit.lngWarnPressMin = CType(NUD_PressWarnMin.Value, Single)
                Case NUD_PressWarnMax.Name
                    '--- 気圧警報上限
                    If NUD_PressWarnMax.Value < NUD_PressMax.Value Then
                        ' Same rule as for the other warning upper limits: it never stays below
                        ' the pressure upper limit.
                        NUD_PressWarnMax.Value = NUD_PressMax.Value
                    End If
                    g_PrgInit.PrgInit.lngWarnPressMax = CType(NUD_PressWarnMax.Value, Single)
                Case NUD_WallTempMin.Name
                    '--- 壁面温度下限
                    If (NUD_WallTempMax.Value - NUD_WallTempMin.Value) < 10 Then
                        NUD_WallTempMin.Value = NUD_WallTempMax.Value - 10
                    End If
                    ' Wall temperature uses the air-temperature rule: the warning lower limit sits
                    ' 10 below the lower limit, e.g. 5 gives -5.
                    NUD_WallTempWarnMin.Value = NUD_WallTempMin.Value - 10
                    g_lngWallTempMin = CType(NUD_WallTempMin.Value, Long)
                    g_PrgInit.PrgInit.lngWallTempMin = CType(NUD_WallTempMin.Value, Single)
                    g_PrgInit.PrgInit.lngWarnWallTempMin = CType(NUD_WallTempWarnMin.Value, Single)
                Case NUD_WallTempMax.Name
                    '--- 壁面温度上限
                    If (NUD_WallTempMax.Value - NUD_WallTempMin.Value) < 10 Then
                        NUD_WallTempMax.Value = NUD_WallTempMin.Value + 10
                    End If
                    ' The warning upper limit sits 10 above the upper limit, e.g. 60 gives 70.
                    NUD_WallTempWarnMax.Value = NUD_WallTempMax.Value + 10
                    g_lngWallTempMax = CType(NUD_WallTempMax.Value, Long)
                    g_PrgInit.PrgInit.lngWallTempMax = CType(NUD_WallTempMax.Value, Single)
                    g_PrgInit.PrgInit.lngWarnWallTempMax = CType(NUD_WallTempWarnMax.Value, Single)
                Case NUD_WallTempWarnMin.Name
                    '--- 壁面温度警報下限
                    If NUD_WallTempMin.Value < NUD_WallTempWarnMin.Value Then
                        NUD_WallTempWarnMin.Value = NUD_WallTempMin.Value
                    End If
                    g_PrgInit.PrgInit.lngWarnWallTempMin = CType(NUD_WallTempWarnMin.Value, Single)
                Case NUD_WallTempWarnMax.Name
                    '--- 壁面温度警報上限
                    If NUD_WallTempWarnMax.Value < NUD_WallTempMax.Value Then
                        NUD_WallTempWarnMax.Value = NUD_WallTempMax.Value
                    End If
                    g_PrgInit.PrgInit.lngWarnWallTempMax = CType(NUD_WallTempWarnMax.Value, Single)
            End Select

        Catch ex As Exception
            ' The handler shows the error and returns; changes made before the exception are not
            ' undone.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Private Sub chk_TS_Not_CheckedChanged(sender As Object, e As System.EventArgs) Handles chk_TS_Not.CheckedChanged

        '-------------------------------------------------------------------------------
        '   機能：運転開始タイムスイッチ指定「なし」が変化した（画面からの操作）
        '   引数：sender.              : (In)     イベントソース
        '         e                    : (In)     イベントパラメータ
        '   戻値：
        '-------------------------------------------------------------------------------

        Dim Cnt As Integer

        If Not g_bleTSSetData Then        '--- Prgcom.TSから読込んだ場合のフラグ
            ' Only checking "none" acts here; unchecking it leaves the sixteen boxes as they are.
            If chk_TS_Not.Checked Then
                ' The flag is raised while the loop unchecks, so each Chk_TS_CheckedChanged that
                ' fires sees it and leaves chk_TS_Not alone. It is lowered afterwards so that
                ' later clicks are handled again.
                g_bleTSSetData = True
                ' Chk_TS is addressed by indices 1 to 16; no index 0 is touched.
                For Cnt = 1 To 16
                    Chk_TS(Cnt).Checked = False                 '--- 全てのチェックをはずす
                Next Cnt
                g_bleTSSetData = False
            End If
        End If

    End Sub

    Private Sub Chk_TS_CheckedChanged(sender As Object, e As System.EventArgs)

        '-------------------------------------------------------------------------------
        '   機能：運転開始タイムスイッチが変化した（画面からの操作）
        '   引数：sender.              : (In)     イベントソース
        '         e                    : (In)     イベントパラメータ
        '   戻値：
        '-------------------------------------------------------------------------------

        If Not g_bleTSSetData Then                              '--- Prgcom.TSから読込んだ場合のフラグ
            ' sender is typed Object, so .Checked is resolved at run time. Only turning a box on
            ' clears "none"; unchecking the last box does not set "none" back.
            If sender.Checked = True Then
                ' Raising the flag keeps chk_TS_Not_CheckedChanged from running its uncheck loop
                ' in response.
                g_bleTSSetData = True
                chk_TS_Not.Checked = False                          '--- チェックが入っている時は未指定を外す
                g_bleTSSetData = False
            End If
        End If

    End Sub

    Private Sub cmd_Cancel_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Cancel.Click

        '-------------------------------------------------------------------------------
        '   機能：キャンセルボタンがクリックされた
        '   引数：sender                 : (In)     イベントソース
        '         e                      : (In)     イベントパラメータ
        '   戻値：なし
        '-------------------------------------------------------------------------------

        g_PrgInit.PrgInit = g_PrgInit.PrgInitOrign.Clone

        ' Hides rather than closes, so the form instance and its controls remain for the next
        ' showing. PrgInit has just been replaced by PrgInitOrign.Clone, so values written by
        ' NumericUpDown_Leave are dropped.
        Me.Hide()

    End Sub

    Private Function ChkInitChange() As Boolean

        '--------------------------------------------------------------------------------
        '   機能：初期設定が変化したかチェックする
        '   引数：なし
        '   戻値：True -> 変化した, False -> 変化なし
        '-------------------------------------------------------------------------------

        Try
            Dim lngCntI As Long '温度設定用
            Dim lngCntJ As Long
            Dim lngTmpType As Long
            Dim sngTemp As Single
            Dim lngTemp As Long
            Dim strTemp As String
            Dim bleTmp As Boolean


            ' The result starts as True, so every Exit Function below reports a change and only
            ' reaching the end sets False; an exception also leaves it True.
            ChkInitChange = True
            ' The stored type decides which groups are compared: type 1 skips the measurement
            ' checks outside profile mode, and type 3 adds the function check flags.
            lngTmpType = g_PrgInit.PrgInit.lngType      '呼び元のタイプ

            ' changeType is tested before anything else; when it is set, no field is compared.
            If changeType Then
                '-- タイプが変化している場合は変化したことにしておく
                Exit Function
            End If

            ' Outside profile mode, type 1 jumps to PASS and skips the temperature and humidity
            ' comparisons and the pressure and wall temperature enable checks.
            If optProfile.Checked = False Then
                If 1 = lngTmpType Then
                    GoTo PASS
                End If
            End If

            '-- パラメータ条件のチェック（全モード）

            If NUD_TempMax.Text = "" Then
                ' A blank box counts as its original value, so it shows no change only while
                ' PrgInit still matches PrgInitOrign for that field.
                sngTemp = g_PrgInit.PrgInitOrign.lngTempMax
            Else
                sngTemp = CSng(NUD_TempMax.Value)
            End If

            If sngTemp <> g_PrgInit.PrgInit.lngTempMax Then
                Exit Function
            End If

            If NUD_TempMin.Text = "" Then
                sngTemp = g_PrgInit.PrgInitOrign.lngTempMin
            Else
                sngTemp = CSng(NUD_TempMin.Value)
            End If

            If sngTemp <> g_PrgInit.PrgInit.lngTempMin Then
                Exit Function
            End If

            If NUD_TempWarnMax.Text = "" Then
                sngTemp = g_PrgInit.PrgInitOrign.sngWarnTempMax
            Else
                sngTemp = CSng(NUD_TempWarnMax.Value)
            End If

            If sngTemp <> g_PrgInit.PrgInit.sngWarnTempMax Then
                Exit Function
            End If

            If NUD_TempWarnMin.Text = "" Then
                sngTemp = g_PrgInit.PrgInitOrign.sngWarnTempMin
            Else
                sngTemp = CSng(NUD_TempWarnMin.Value)
            End If

            If sngTemp <> g_PrgInit.PrgInit.sngWarnTempMin Then
                Exit Function
            End If

            If chk_Humi.Checked = True Then
                ' The settings store each option as 1 or 0, as GetDispInit writes it.
                lngTemp = 1
            Else
                ' False converts to 0 in a Long, which is the stored value for an option that is
                ' off.
                lngTemp = False
            End If

            If g_PrgInit.PrgInit.lngHumi <> lngTemp Then
                Exit Function
            End If

            ' Humidity limits are compared only when humidity is on and profile mode is off; with
            ' humidity off, edits to its limits are not looked at.
            If lngTemp = 1 Then
                If optProfile.Checked = False Then
                    If NUD_HumiMax.Text = "" Then
                        sngTemp = g_PrgInit.PrgInitOrign.lngHumiMax
                    Else
                        sngTemp = CSng(NUD_HumiMax.Value)
                    End If

                    If sngTemp <> g_PrgInit.PrgInit.lngHumiMax Then
                        Exit Function
                    End If

                    If NUD_HumiMin.Text = "" Then
                        sngTemp = g_PrgInit.PrgInitOrign.lngHumiMin
                    Else
                        sngTemp = CSng(NUD_HumiMin.Value)
                    End If

                    If sngTemp <> g_PrgInit.PrgInit.lngHumiMin Then
                        Exit Function
                    End If

                    If NUD_HumiWarnMax.Text = "" Then
                        sngTemp = g_PrgInit.PrgInitOrign.lngWarnHumiMax
                    Else
                        sngTemp = CSng(NUD_HumiWarnMax.Value)
                    End If

                    If sngTemp <> g_PrgInit.PrgInit.lngWarnHumiMax Then
                        Exit Function
                    End If

                    If NUD_HumiWarnMin.Text = "" Then
                        sngTemp = g_PrgInit.PrgInitOrign.lngWarnHumiMin
                    Else
                        sngTemp = CSng(NUD_HumiWarnMin.Value)
                    End If

                    If sngTemp <> g_PrgInit.PrgInit.lngWarnHumiMin Then
                        Exit Function
                    End If
                End If
            End If

            ' A disabled option is skipped, so its stored value never counts as a change; an
            ' enabled one is compared as SetON or SetOFF converted to Long.
            If chk_Press.Enabled = True Then
                lngTemp = CType(IIf(chk_Press.Checked = True, enmPGDATA_VALIDSET.SetON, enmPGDATA_VALIDSET.SetOFF), Long)
                If g_PrgInit.PrgInit.lngPress <> lngTemp Then
                    Exit Function
                End If
            End If

            If chk_WallTemp.Enabled = True Then
                lngTemp = CType(IIf(chk_WallTemp.Checked = True, enmPGDATA_VALIDSET.SetON, enmPGDATA_VALIDSET.SetOFF), Long)
                If g_PrgInit.PrgInit.lngWallTemp <> lngTemp Then
                    Exit Function
                End If
            End If

' Type 1 outside profile mode jumps straight here.
PASS:
            ' The device options and the pressure and wall temperature limits are compared only
            ' outside profile mode.
            If optProfile.Checked = False Then
                If chk_Ref.Checked = True Then
                    lngTemp = 1
                Else
                    lngTemp = False
                End If
                If g_PrgInit.PrgInit.lngRef <> lngTemp Then
                    Exit Function
                Else
                    ' The count is compared only while the refrigerators are on: with them off
                    ' nothing is selected (-1) and the stored count is kept.
                    If lngTemp = 1 AndAlso g_PrgInit.PrgInit.lngRefCnt <> cmb_Ref.SelectedIndex Then
                        Exit Function
                    End If
                End If
                If chk_Sample.Checked = True Then
                    lngTemp = 1
                Else
                    lngTemp = False
                End If
                If g_PrgInit.PrgInit.lngSample <> lngTemp Then
                    Exit Function
                End If
                If chk_Wind.Checked = True Then
                    lngTemp = 1
                Else
                    lngTemp = False
                End If
                If g_PrgInit.PrgInit.lngWind <> lngTemp Then
                    Exit Function
                End If

                '追加項目
                If chk_Heater.Enabled = True Then
                    ' Each added option below is compared only while its box is enabled, the same
                    ' as pressure and wall temperature.
                    If chk_Heater.Checked = True Then
                        lngTemp = 1
                    Else
                        lngTemp = False
                    End If
                    If g_PrgInit.PrgInit.lngHeater <> lngTemp Then
                        Exit Function
                    End If
                End If
                If chk_Dehu.Enabled = True Then
                    If chk_Dehu.Checked = True Then
                        lngTemp = 1
                    Else
                        lngTemp = False
                    End If
                    If g_PrgInit.PrgInit.lngDehu <> lngTemp Then
                        Exit Function
                    End If
                End If
                If chk_SubHu.Enabled = True Then
                    If chk_SubHu.Checked = True Then
                        lngTemp = 1
                    Else
                        lngTemp = False
                    End If
                    If g_PrgInit.PrgInit.lngSubHu <> lngTemp Then
                        Exit Function
                    End If
                End If
                If chk_AutoDrain.Enabled = True Then
                    lngTemp = CType(IIf(chk_AutoDrain.Checked = True, enmPGDATA_VALIDSET.SetON, enmPGDATA_VALIDSET.SetOFF), Long)
                    If g_PrgInit.PrgInit.lngAutoDrain <> lngTemp Then
                        Exit Function
                    End If
                End If
                If chk_ProdTempMon.Enabled = True Then
                    lngTemp = CType(IIf(chk_ProdTempMon.Checked = True, enmPGDATA_VALIDSET.SetON, enmPGDATA_VALIDSET.SetOFF), Long)
                    If g_PrgInit.PrgInit.lngProdTempMon <> lngTemp Then
                        Exit Function
                    End If
                End If
                If chk_AtReturn.Enabled = True Then
                    lngTemp = CType(IIf(chk_AtReturn.Checked = True, enmPGDATA_VALIDSET.SetON, enmPGDATA_VALIDSET.SetOFF), Long)
                    If g_PrgInit.PrgInit.lngAtReturn <> lngTemp Then
                        Exit Function
                    End If
                End If
                If chk_HumiPressCtrl.Enabled = True Then
                    lngTemp = CType(IIf(chk_HumiPressCtrl.Checked = True, enmPGDATA_VALIDSET.SetON, enmPGDATA_VALIDSET.SetOFF), Long)
                    If g_PrgInit.PrgInit.lngHumiPressCtrl <> lngTemp Then
                        Exit Function
                    End If
                End If
                ' Pressure limits are compared when the stored pressure flag is on. When the box
                ' was enabled, the flag has already been matched against the checkbox above.
                If g_PrgInit.PrgInit.lngPress = enmPGDATA_VALIDSET.SetON Then
                    If NUD_PressMax.Text = "" Then
                        ' A blank pressure upper limit or warning upper limit is compared against
                        ' what GetDispInit stores (GetPressMax() / GetWarnPressMax()), not the
                        ' original value.
                        sngTemp = GetPressMax()
                    Else
                        sngTemp = CSng(NUD_PressMax.Value)
                    End If

                    If sngTemp <> g_PrgInit.PrgInit.lngPressMax Then
                        Exit Function
                    End If

                    If NUD_PressMin.Text = "" Then
                        sngTemp = g_PrgInit.PrgInitOrign.lngPressMin
                    Else
                        sngTemp = CSng(NUD_PressMin.Value)
                    End If

                    If sngTemp <> g_PrgInit.PrgInit.lngPressMin Then
                        Exit Function
                    End If

                    If NUD_PressWarnMax.Text = "" Then
                        sngTemp = GetWarnPressMax()
                    Else
                        sngTemp = CSng(NUD_PressWarnMax.Value)
                    End If

                    If sngTemp <> g_PrgInit.PrgInit.lngWarnPressMax Then
                        Exit Function
                    End If

                    If NUD_PressWarnMin.Text = "" Then
                        sngTemp = g_PrgInit.PrgInitOrign.lngWarnPressMin
                    Else
                        sngTemp = CSng(NUD_PressWarnMin.Value)
                    End If

                    If sngTemp <> g_PrgInit.PrgInit.lngWarnPressMin Then
                        Exit Function
                    End If
                End If

                ' Wall temperature limits follow the same rule, keyed on the stored wall
                ' temperature flag; blank boxes fall back to PrgInitOrign.
                If g_PrgInit.PrgInit.lngWallTemp = enmPGDATA_VALIDSET.SetON Then
                    '壁面温度外部制御

                    If NUD_WallTempMax.Text = "" Then
                        sngTemp = g_PrgInit.PrgInitOrign.lngWallTempMax
                    Else
                        sngTemp = CSng(NUD_WallTempMax.Value)
                    End If

                    If sngTemp <> g_PrgInit.PrgInit.lngWallTempMax Then
                        Exit Function
                    End If

                    If NUD_WallTempMin.Text = "" Then
                        sngTemp = g_PrgInit.PrgInitOrign.lngWallTempMin
                    Else
                        sngTemp = CSng(NUD_WallTempMin.Value)
                    End If

                    If sngTemp <> g_PrgInit.PrgInit.lngWallTempMin Then
                        Exit Function
                    End If

                    If NUD_WallTempWarnMax.Text = "" Then
                        sngTemp = g_PrgInit.PrgInitOrign.lngWarnWallTempMax
                    Else
                        sngTemp = CSng(NUD_WallTempWarnMax.Value)
                    End If

                    If sngTemp <> g_PrgInit.PrgInit.lngWarnWallTempMax Then
                        Exit Function
                    End If

                    If NUD_WallTempWarnMin.Text = "" Then
                        sngTemp = g_PrgInit.PrgInitOrign.lngWarnWallTempMin
                    Else
                        sngTemp = CSng(NUD_WallTempWarnMin.Value)
                    End If

                    If sngTemp <> g_PrgInit.PrgInit.lngWarnWallTempMin Then
                        Exit Function
                    End If

                End If
            End If

            ' The profile option maps to SetProfile and anything else to SetAll, so switching
            ' between the two modes counts as a change.
            lngTemp = CType(IIf(optProfile.Checked = True, enmPGDATA_PRGDATATYPE.SetProfile, enmPGDATA_PRGDATATYPE.SetAll), Long)

            If g_PrgInit.PrgInit.lngPrgDataType <> lngTemp Then
                Exit Function
            End If

            If optProfile.Checked = False Then
                ' Rebuilds the time-switch text in the form strTS is compared in: the checked box
                ' numbers in ascending order, comma-separated. For example, boxes 2, 5 and 12 give
                ' "2,5,12".
                strTemp = ""
                If chk_TS_Not.Checked = False Then
                    bleTmp = False
                    For lngCntI = 1 To 16
                        If Chk_TS(lngCntI).Checked = True Then
                            bleTmp = True
                            If strTemp.Length > 0 Then
                                strTemp = strTemp & ","
                            End If
                            strTemp = strTemp & lngCntI.ToString
                        End If
                    Next
                    ' Having no box checked is written the same way as checking "none": the OFF_F
                    ' resource text.
                    If bleTmp = False Then
                        strTemp = rm.getstring("OFF_F")
                    End If
                Else
                    strTemp = rm.getstring("OFF_F")
                End If

                If strTemp <> g_PrgInit.PrgInit.strTS Then
                    ' A stored empty strTS is treated as equal to the OFF_F text, so an unset time
                    ' switch and an explicit "none" do not count as a change.
                    If strTemp <> rm.getstring("OFF_F") Or g_PrgInit.PrgInit.strTS <> "" Then
                        Exit Function
                    End If
                End If
            End If

            ' Type 3 also compares the function check settings, which are held in
            ' g_PgmData2.HedDBInf rather than in PrgInit; the master flag is stored as 1 or 0.
            If lngTmpType = 3 Then
                '機能チェック（項目)
                If g_PgmData2.HedDBInf.lngFuncCheck <> CType(IIf(chk_FuncCheck.Checked = True, 1, 0), Long) Then
                    Exit Function
                Else
                    ' The per-item warning flags count only while function check is on. Indices 0,
                    ' 1, 6 and 2 pair with the temperature, humidity, pressure and wall
                    ' temperature boxes, as labelled below.
                    If chk_FuncCheck.Checked = True Then
                        '温度
                        If g_PgmData2.HedDBInf.blnWarnMin(0) <> chk_WarnTempMin.Checked Then
                            Exit Function
                        End If
                        If g_PgmData2.HedDBInf.blnWarnMax(0) <> chk_WarnTempMax.Checked Then
                            Exit Function
                        End If
                        If g_PgmData2.HedDBInf.blnWarnDevMin(0) <> chk_WarnDevTempMin.Checked Then
                            Exit Function
                        End If
                        If g_PgmData2.HedDBInf.blnWarnDevMax(0) <> chk_WarnDevTempMax.Checked Then
                            Exit Function
                        End If
                        '湿度
                        If g_PgmData2.HedDBInf.blnWarnMin(1) <> chk_WarnHumiMin.Checked Then
                            Exit Function
                        End If
                        If g_PgmData2.HedDBInf.blnWarnMax(1) <> chk_WarnHumiMax.Checked Then
                            Exit Function
                        End If
                        If g_PgmData2.HedDBInf.blnWarnDevMin(1) <> chk_WarnDevHumiMin.Checked Then
                            Exit Function
                        End If
                        If g_PgmData2.HedDBInf.blnWarnDevMax(1) <> chk_WarnDevHumiMax.Checked Then
                            Exit Function
                        End If
                        '気圧
                        If g_PgmData2.HedDBInf.blnWarnMin(6) <> chk_WarnPressMin.Checked Then
                            Exit Function
                        End If
                        If g_PgmData2.HedDBInf.blnWarnMax(6) <> chk_WarnPressMax.Checked Then
                            Exit Function
                        End If
                        If g_PgmData2.HedDBInf.blnWarnDevMin(6) <> chk_WarnDevPressMin.Checked Then
                            Exit Function
                        End If
                        If g_PgmData2.HedDBInf.blnWarnDevMax(6) <> chk_WarnDevPressMax.Checked Then
                            Exit Function
                        End If
                        '壁面温度外部制御
                        If g_PgmData2.HedDBInf.blnWarnMin(2) <> chk_WarnWallTempMin.Checked Then
                            Exit Function
                        End If
                        If g_PgmData2.HedDBInf.blnWarnMax(2) <> chk_WarnWallTempMax.Checked Then
                            Exit Function
                        End If
                        If g_PgmData2.HedDBInf.blnWarnDevMin(2) <> chk_WarnDevWallTempMin.Checked Then
                            Exit Function
                        End If
                        If g_PgmData2.HedDBInf.blnWarnDevMax(2) <> chk_WarnDevWallTempMax.Checked Then
                            Exit Function
                        End If
                    End If
                End If
            End If

            ' The change-rate option is compared only while its box is enabled, as SetON or
            ' SetOFF.
            If chk_ChangeRate.Enabled = True Then
                lngTemp = CType(IIf(chk_ChangeRate.Checked = True, enmPGDATA_VALIDSET.SetON, enmPGDATA_VALIDSET.SetOFF), Long)
                If g_PrgInit.PrgInit.lngCngRate <> lngTemp Then
                    Exit Function
                End If
            End If

            ' This second AtReturn comparison runs in every mode, whether or not the box is
            ' enabled, and uses 1 and 0.
            If chk_AtReturn.Checked = True Then
                lngTemp = 1
            Else
                lngTemp = 0
            End If
            If g_PrgInit.PrgInit.lngAtReturn <> lngTemp Then
                Exit Function
            End If

            ' HumiPressCtrl is compared the same way, with no Enabled or mode condition.
            If chk_HumiPressCtrl.Checked = True Then
                lngTemp = 1
            Else
                lngTemp = 0
            End If
            If g_PrgInit.PrgInit.lngHumiPressCtrl <> lngTemp Then
                Exit Function
            End If

            ' Reached only when every compared item matched its stored value.
            ChkInitChange = False

        Catch ex As Exception
            ' The message is shown and the function returns the True set at its start, so a failed
            ' comparison is reported as a change.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Function

    ''' <summary>
    ''' ChkInitChange reads chk_Humi.Checked directly when it decides whether to compare the
    ''' humidity limits; toggling the box also passes 2 to changeCheckBox.
    ''' </summary>
    Private Sub chk_Humi_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_Humi.CheckedChanged

        changeCheckBox(2)

    End Sub

End Class
