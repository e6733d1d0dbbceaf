' A modal dialog that edits one program step: its duration in hour, minute and second spinners,
' plus setpoints for temperature, humidity, pressure and wall temperature. The constructor sets
' spinner ranges from the global settings and fills the slope combo boxes. Load writes captions,
' enables the groups the equipment supports and attaches a shared Leave handler. Shown, every
' spinner Leave and the OK button each pull the duration back under psngLimitHour, and Leave and
' OK also raise it to the header minimum. In add mode, OK also rejects a duration that does not
' fit before the next graph point, then reports the outcome through DialogResult.
Namespace EditCustom
Public Class frmPgmGraphDataCustom
    ''' <summary>
    ''' Compared against the duration in seconds and split with \ 3600 and Mod 60, so it is used as
    ''' a seconds count; -1 turns off every limit check.
    ''' </summary>
    Public psngLimitHour As Single 'プログラム制限時間

    Private Const gc_intTimeTop_Humi = 130
    Private Const gc_intTimeTop_Press = 157
    Private Const gc_intTimeTop_Diff = 3
    Private Const gc_intHeight_Humi = 214
    Private Const gc_intHeight_Press = 241
    Private BleNUDChanged As Boolean = False
    '---------------------------------------------------------------------------
    '   機能：OKボタンクリック時処理
    '   引数：なし
    '   戻値：なし
    '---------------------------------------------------------------------------
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Try
            Dim intPgmTime As Integer
            ' Total seconds from the three spinners, e.g. 1 h 30 min 15 s gives 3600 + 1800 + 15 =
            ' 5415; every clamp below compares against this figure.
            intPgmTime = CInt(NUD_Hour.Value * 3600 + NUD_Minute.Value * 60 + NUD_Sec.Value)
            '第５版制限時間エラーチェック
            If psngLimitHour <> -1 Then   '起動時に限界値を超えるかチェック

                ' Caps the duration at the limit. For a limit of 5430 the spinners become 1 h,
                ' (5430 Mod 3600) \ 60 = 30 min, and 30 s with pressure control; without pressure
                ' control the seconds become 0 and the total is 5430 - 30 = 5400, so it never
                ' exceeds the limit.
                If psngLimitHour < intPgmTime Then   '第５版経過時間エラーチェック
                    NUD_Hour.Value = psngLimitHour \ (60 * 60)
                    NUD_Minute.Value = (psngLimitHour Mod (60 * 60)) \ 60
                    If g_PrgInit.PrgInit.lngPress = 1 Then  '圧力制御あり？
                        NUD_Sec.Value = (psngLimitHour Mod (60 * 60)) Mod 60
                        intPgmTime = CInt(psngLimitHour)
                    Else            '圧力制御なし
                        NUD_Sec.Value = 0
                        intPgmTime = CInt(psngLimitHour - ((psngLimitHour Mod (60 * 60)) Mod 60))
                    End If
                End If

                ' Raises the duration to the header minimum; here it runs only when a limit is
                ' set, unlike NumericUpDown_Leave. Without pressure control leftover seconds round
                ' up to the next minute, e.g. a minimum of 90 gives 0 h 2 min 0 s = 120 rather
                ' than 60, which would fall below it.
                If intPgmTime < g_PgmData2.HedDBInf.lngTimeMin Then   'タイムステップクリア時
                    NUD_Hour.Value = g_PgmData2.HedDBInf.lngTimeMin \ (60 * 60)
                    NUD_Minute.Value = (g_PgmData2.HedDBInf.lngTimeMin Mod (60 * 60)) \ 60
                    If g_PrgInit.PrgInit.lngPress = 1 Then  '圧力制御あり？
                        NUD_Sec.Value = g_PgmData2.HedDBInf.lngTimeMin Mod (60 * 60) Mod 60
                    Else            '圧力制御なし
                        If (g_PgmData2.HedDBInf.lngTimeMin Mod (60 * 60)) Mod 60 > 0 Then '端数秒数が0以上の場合
                            NUD_Minute.Value += 1
                        End If
                        NUD_Sec.Value = 0
                    End If
                    ' Rebuilt from the spinners because the round-up above can change the minute
                    ' value.
                    intPgmTime = CInt(NUD_Hour.Value * 3600 + NUD_Minute.Value * 60 + NUD_Sec.Value)
                End If
            End If

            ' In add mode Tag is used as an index into the current kind's points; when a later
            ' point exists, the duration must stay below the gap between point Tag+1 and point
            ' Tag. With points at 3600 and 7200 the gap is 3600, so 3600 s is refused and 3540 s
            ' passes.
            If g_GEI.int_Mode = enmMode.ModeAdd Then        '2010.06.02
                If Me.Tag > 0 Then
                    If g_GD(CInt(g_GEI.int_Kind)).intCnt > Me.Tag Then
                        If CInt(g_GD(CInt(g_GEI.int_Kind)).GDI(Me.Tag + 1).sngTime - g_GD(CInt(g_GEI.int_Kind)).GDI(CInt(Me.Tag)).sngTime) <= intPgmTime Then

                            ' Builds the allowed range text for the message from the header
                            ' limits; seconds are appended only when pressure control is on,
                            ' matching the clamps above that keep seconds only in that case.
                            Dim strPgmTimeMax As String = g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString + " " + RM.getstring("HOUR") + " " + _
                                                        g_PgmData2.HedDBInf.lngTimeMax_Min.ToString + " " + RM.getstring("MIN")
                            Dim strPgmTimeMin As String = g_PgmData2.HedDBInf.lngTimeMin_Hour.ToString(g_PgmData2.HedDBInf.strFormatMax) + " " + RM.getstring("HOUR") + " " + _
                                                        g_PgmData2.HedDBInf.lngTimeMin_Min.ToString + " " + RM.getstring("MIN")
                            If g_PrgInit.PrgInit.lngPress = 1 Then  '圧力制御あり？
                                strPgmTimeMax = strPgmTimeMax + " " + g_PgmData2.HedDBInf.lngTimeMax_Sec.ToString + " " + RM.getstring("SEC")
                                strPgmTimeMin = strPgmTimeMin + " " + g_PgmData2.HedDBInf.lngTimeMin_Sec.ToString + " " + RM.getstring("SEC")
                            End If

                            MessageBox.Show(MsgStrAdjustment(RM.getString("T_STEP_TIME_ERR1")) & vbCrLf & vbCrLf & _
                                            MsgStrAdjustment(RM.getString("T_STEP_TIME_ERR2") & "：" & strPgmTimeMin & " " & RM.getString("KARA") & " " & strPgmTimeMax), _
                                            RM.getString("TAITL"), System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                                             MessageBoxDefaultButton.Button1)
                            ' Focus goes back to the hour spinner and the dialog stays open, so
                            ' the caller never gets OK for a duration that overlaps the next
                            ' point.
                            NUD_Hour.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' Reached only after every check above passes or none applies.
            Me.DialogResult = Windows.Forms.DialogResult.OK    'ＯＫ処理
            Me.Close()
        Catch ex As Exception
            ' Any exception is shown and the dialog stays open without a result.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    '---------------------------------------------------------------------------
    '   機能：キャンセルボタンクリック時処理
    '   引数：なし
    '   戻値：なし
    '---------------------------------------------------------------------------
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Try
            ' Cancel result lets the caller discard whatever the spinners now hold.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Private Sub txtData_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            Dim strTrace As String = CStr(sender.Name)
            ' Enter is turned into Tab so the focus moves to the next control instead of being
            ' typed.
            If e.KeyChar = vbCr Then
                SendKeys.Send(vbTab)
                e.Handled = True
            ElseIf e.KeyChar >= " "c And e.KeyChar < "-"c Or e.KeyChar > "9"c Or e.KeyChar = "/"c Then
                e.Handled = True
            ElseIf (g_GEI.int_Kind = enmKind.kindHumi OrElse g_GEI.int_Kind = enmKind.kindPress OrElse g_GEI.int_Kind = enmKind.kindWallTemp) And e.KeyChar = "-"c Then           'KEY FLG S,N
                e.Handled = True                                             'KEY FLG S,N
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Empty text disables OK; non-numeric text pulls the focus back and leaves OK as it was; only
    ''' numeric text enables it.
    ''' </summary>
    Private Sub txtData_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim strData As String
            strData = sender.Text
            If strData.Length < 1 Then
                OK_Button.Enabled = False
                Exit Sub
            Else
                If IsNumeric(strData) = False Then
                    sender.Focus()
                    Exit Sub
                End If
            End If
            OK_Button.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Shared Leave handler for the data and time spinners, so leaving any of them also re-runs the
    ''' duration clamps.
    ''' </summary>
    Private Sub NumericUpDown_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            Dim NUD As NumericUpDown
            NUD = DirectCast(sender, NumericUpDown)

            ' The value is pushed to Maximum, then Minimum, then back, so at least one assignment
            ' differs from the current value and the control re-applies and redisplays it; it
            ' passes through Single on the way.
            Dim sngVal As Single = CSng(NUD.Value)
            NUD.Value = NUD.Maximum
            NUD.Value = NUD.Minimum
            NUD.Value = sngVal


            Dim intPgmTime As Int32
            intPgmTime = CInt(NUD_Hour.Value * 3600 + NUD_Minute.Value * 60 + NUD_Sec.Value)

            '第５版制限時間エラーチェック
            If psngLimitHour <> -1 Then   '起動時に限界値を超えるかチェック
                ' Same limit cap as in OK, e.g. a limit of 5430 gives 1 h 30 min and either 30 s
                ' or 0 s depending on pressure control.
                If psngLimitHour < intPgmTime Then   '第５版経過時間エラーチェック
                    NUD_Hour.Value = psngLimitHour \ (60 * 60)
                    NUD_Minute.Value = (psngLimitHour Mod (60 * 60)) \ 60
                    If g_PrgInit.PrgInit.lngPress = 1 Then  '圧力制御あり？
                        NUD_Sec.Value = (psngLimitHour Mod (60 * 60)) Mod 60
                        intPgmTime = CInt(psngLimitHour)
                    Else            '圧力制御なし
                        NUD_Sec.Value = 0
                        intPgmTime = CInt(psngLimitHour - ((psngLimitHour Mod (60 * 60)) Mod 60))
                    End If
                End If
            End If

            ' Unlike OK, this minimum check runs whether or not a limit is set.
            If intPgmTime < g_PgmData2.HedDBInf.lngTimeMin Then   'タイムステップクリア時
                NUD_Hour.Value = g_PgmData2.HedDBInf.lngTimeMin \ (60 * 60)
                NUD_Minute.Value = (g_PgmData2.HedDBInf.lngTimeMin Mod (60 * 60)) \ 60
                If g_PrgInit.PrgInit.lngPress = 1 Then  '圧力制御あり？
                    NUD_Sec.Value = g_PgmData2.HedDBInf.lngTimeMin Mod (60 * 60) Mod 60
                Else            '圧力制御なし
                    If (g_PgmData2.HedDBInf.lngTimeMin Mod (60 * 60)) Mod 60 > 0 Then '端数秒数が0以上の場合
                        NUD_Minute.Value += 1
                    End If
                    NUD_Sec.Value = 0
                End If
                intPgmTime = CInt(NUD_Hour.Value * 3600 + NUD_Minute.Value * 60 + NUD_Sec.Value)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Private Sub frmPgmGraphData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Lab_Time.Text = RM.getString("PRGTIME")
            Lab_Hour.Text = RM.getString("HOUR")
            Lab_Min.Text = RM.getString("MIN")
            Lab_Sec.Text = RM.getString("SEC")
            OK_Button.Text = "OK"
            Cancel_Button.Text = RM.getString("CANCEL")
            Lab_SlopeTemp.Text = RM.getString("SLOPES")
            Lab_SlopeHumi.Text = RM.getString("SLOPES")
            chk_HumiOff.Text = RM.getString("HUMI_OFF")
            chk_TempOff.Text = RM.getString("TEMP_OFF")
            Lab_SlopePress.Text = RM.getString("SLOPES")
            chk_PressOff.Text = RM.getString("PRESS_OFF")
            chk_WallTempOff.Text = RM.getString("WALLTEMP_OFF")

            '機種選択されていない場合、
            NUD_DataTemp.Maximum = GetRoundDownVal(g_PrgInit.PrgInit.lngTempMax, g_PgmData2.HedDBInf.lngTempFormat)
            NUD_DataTemp.Minimum = GetRoundDownVal(g_PrgInit.PrgInit.lngTempMin, g_PgmData2.HedDBInf.lngTempFormat)
            NUD_DataHumi.Maximum = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMax, g_PgmData2.HedDBInf.lngHumiFormat)
            NUD_DataHumi.Minimum = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMin, g_PgmData2.HedDBInf.lngHumiFormat)
            ' Without humidity the group is disabled and cleared, and the slope combo goes to
            ' index 0, the blank entry added in the constructor.
            If g_PrgInit.PrgInit.lngHumi = 1 Then
                Grb_Humi.Enabled = True
            Else
                Grb_Humi.Enabled = False
                NUD_DataHumi.Text = ""
                chk_HumiOff.Checked = False
                cmb_SlopeHumi.SelectedIndex = 0
            End If
            NUD_Hour.Maximum = g_PgmData2.HedDBInf.lngTimeMax_Hour
            NUD_Hour.Minimum = g_PgmData2.HedDBInf.lngTimeMin_Hour
            ' Pressure takes the temperature decimal format, both for its range here and for
            ' DecimalPlaces below.
            NUD_DataPress.Maximum = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData2.HedDBInf.lngTempFormat)
            NUD_DataPress.Minimum = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData2.HedDBInf.lngTempFormat)
            If g_PrgInit.PrgInit.lngPress = 0 Then
                Grb_Press.Enabled = False
            Else
                Grb_Press.Enabled = True
            End If
            If g_PrgInit.PrgInit.lngWallTemp = 0 Then
                Grb_WallTemp.Enabled = False
            Else
                Grb_WallTemp.Enabled = True
            End If
            '-- 2010.06.02 -------------------------------------------------------------------------------------------
            Grb_Humi.Visible = True
            ' The seconds spinner and label are always hidden, so seconds change only through the
            ' clamping code.
            Lab_Sec.Visible = False
            NUD_Sec.Visible = False
            Lab_Time.Visible = True
            Lab_Hour.Visible = True
            NUD_Hour.Visible = True
            NUD_Minute.Visible = True

            NUD_DataTemp.DecimalPlaces = g_PgmData2.HedDBInf.lngTempFormat
            NUD_DataHumi.DecimalPlaces = g_PgmData2.HedDBInf.lngHumiFormat
            NUD_DataPress.DecimalPlaces = g_PgmData2.HedDBInf.lngTempFormat

            '---------------------------------------------------------------------------------------------------------
            AddHandler NUD_DataTemp.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_DataHumi.Leave, AddressOf NumericUpDown_Leave

            AddHandler NUD_Hour.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_Minute.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_Sec.Leave, AddressOf NumericUpDown_Leave

            AddHandler NUD_DataPress.Leave, AddressOf NumericUpDown_Leave


            'KEY FLG S,N
            Me.Font = New Font(RM.getString("FONT_DEF").ToString, 9)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Ranges and combo items are filled before Load, so values a caller assigns between
    ''' construction and Show fall within valid bounds.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        NUD_DataTemp.Maximum = GetRoundDownVal(g_PrgInit.PrgInit.lngTempMax, g_PgmData2.HedDBInf.lngTempFormat)
        NUD_DataTemp.Minimum = GetRoundDownVal(g_PrgInit.PrgInit.lngTempMin, g_PgmData2.HedDBInf.lngTempFormat)
        NUD_DataHumi.Maximum = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMax, g_PgmData2.HedDBInf.lngHumiFormat)
        NUD_DataHumi.Minimum = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMin, g_PgmData2.HedDBInf.lngHumiFormat)
        NUD_DataPress.Maximum = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData2.HedDBInf.lngTempFormat)
        NUD_DataPress.Minimum = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData2.HedDBInf.lngTempFormat)
        NUD_DataWallTemp.Maximum = GetRoundDownVal(g_PrgInit.PrgInit.lngWallTempMax, g_PgmData2.HedDBInf.lngTempFormat)
        NUD_DataWallTemp.Minimum = GetRoundDownVal(g_PrgInit.PrgInit.lngWallTempMin, g_PgmData2.HedDBInf.lngTempFormat)
        ' The hour spinner range comes from the header hour limits; minutes and seconds keep their
        ' designer ranges.
        NUD_Hour.Maximum = g_PgmData2.HedDBInf.lngTimeMax_Hour
        NUD_Hour.Minimum = g_PgmData2.HedDBInf.lngTimeMin_Hour

        Grb_Temp.Text = RM.getString("TEMP")
        Lab_DataTemp.Text = "[" & RM.getString("ONDO") & "]"
        Grb_Humi.Text = RM.getString("HUMI")
        Lab_DataHumi.Text = "[" & RM.getString("PRH") & "]"
        Grb_Press.Text = RM.getString("PRESS")
        Lab_DataPress.Text = "[" & RM.getString("KPA") & "]"
        Grb_WallTemp.Text = RM.getString("WALLTEMP")    'add 2016/05/18
        Lab_DataWallTemp.Text = "[" & RM.getString("ONDO") & "]"    'add 2016/05/18

        ' Each slope combo holds index 0 blank, 1 ON and 2 OFF, in that order.
        cmb_SlopeTemp.Items.Add("")
        cmb_SlopeTemp.Items.Add(RM.getString("ON_F"))
        cmb_SlopeTemp.Items.Add(RM.getString("OFF_F"))
        cmb_SlopeHumi.Items.Add("")
        cmb_SlopeHumi.Items.Add(RM.getString("ON_F"))
        cmb_SlopeHumi.Items.Add(RM.getString("OFF_F"))
        cmb_SlopePress.Items.Add("")
        cmb_SlopePress.Items.Add(RM.getString("ON_F"))
        cmb_SlopePress.Items.Add(RM.getString("OFF_F"))
        cmb_SlopeWallTemp.Items.Add("")             'add 2016/05/18
        cmb_SlopeWallTemp.Items.Add(RM.getString("ON_F"))
        cmb_SlopeWallTemp.Items.Add(RM.getString("OFF_F"))

    End Sub
    Private Sub frmPgmGraphData_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Clamps the duration the caller loaded before the user edits it; unlike OK it uses >=, so
        ' a value equal to the limit is rewritten to the same time, and the minimum is not checked
        ' here.
        If psngLimitHour <> -1 Then    '制限時間がある
            Dim intPgmTime As Int32
            intPgmTime = CInt(NUD_Hour.Value * 3600 + NUD_Minute.Value * 60 + NUD_Sec.Value)
            ' A limit of 7260 turns 3 h 0 min into 2 h 1 min, with 0 s in both cases since 7260
            ' Mod 60 is 0.
            If intPgmTime >= psngLimitHour Then   '起動時に限界値を超えるかチェック
                NUD_Hour.Value = psngLimitHour \ (60 * 60)
                NUD_Minute.Value = (psngLimitHour Mod (60 * 60)) \ 60
                If g_PrgInit.PrgInit.lngPress = 1 Then  '圧力制御あり？
                    NUD_Sec.Value = (psngLimitHour Mod (60 * 60)) Mod 60
                Else            '圧力制御なし
                    NUD_Sec.Value = 0
                End If
            End If
        End If
    End Sub
    Private Sub chk_TempOff_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_TempOff.CheckedChanged
        ' With pressure control the box stays enabled; without it, checking the box disables it,
        ' so the user cannot clear it again, while clearing it leaves it as it was.
        If g_PrgInit.PrgInit.lngPress = 1 Then
            chk_TempOff.Enabled = True
        Else
            If chk_TempOff.Checked = False Then
            Else
                chk_TempOff.Enabled = False
            End If
        End If
    End Sub

End Class
End Namespace
