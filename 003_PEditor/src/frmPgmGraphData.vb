''' <summary>
''' Edits one step of a program graph in a modal dialog: a target value for temperature, humidity or
''' pressure, slope and on/off options, and a duration entered as hours, minutes and, in pressure
''' mode, seconds. The duration is handled as a total in seconds. It is clamped to psngLimitHour
''' (seconds, -1 for no limit) and to the lower bound g_PgmData1.HedDBInf.lngTimeMin, and that
''' clamping is repeated when the form is shown, when any NumericUpDown is left, and on OK. Control
''' ranges, decimal places and list items come from g_PrgInit and g_PgmData1 in New and Load, and
''' Load also switches the layout between the pressure and humidity variants. The form's Tag is read
''' as the index of the edited point in g_GD, and the dialog closes with DialogResult OK or Cancel.
''' </summary>
Public Class frmPgmGraphData

    '-----------------------------------------------------------------------
    ' 　　　　機能：データ入力のOKボタンクリック
    ' 　　　　引数：(i)sender   :コントロール情報
    '             ：(i)e        :イベント情報 
    ' 　　　　戻値：
    '-----------------------------------------------------------------------
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        Try

            Dim strMsg As String

            ' Total duration in seconds, despite the name; for example 1 h 30 min 30 s gives 3600
            ' + 1800 + 30 = 5430.
            Dim lngHour As Integer
            ' 処理時間の確認
            lngHour = Me.NUD_Hour.Value * 3600 + Me.NUD_Minute.Value * 60 + Me.NUD_Sec.Value

            If psngLimitHour <> -1 Then '開始時刻指定時
                ' Clamps to the limit and splits it back into fields. For a limit of 5430, hour =
                ' 5430 \ 3600 = 1 and minute = 1830 \ 60 = 30. In pressure mode the seconds stay
                ' at 30 and lngHour = 5430; otherwise seconds become 0 and lngHour = 5430 - 30 =
                ' 5400, so the duration is rounded down to a whole minute.
                If psngLimitHour < lngHour Then '処理時間が上限時間より大きい場合

                    Me.NUD_Hour.Value = psngLimitHour \ 3600
                    Me.NUD_Minute.Value = (psngLimitHour Mod 3600) \ 60

                    If g_PrgInit.PrgInit.lngPress = enmPGDATA_VALIDSET.SetON Then
                        Me.NUD_Sec.Value = psngLimitHour Mod 3600 Mod 60
                        lngHour = psngLimitHour
                    Else
                        Me.NUD_Sec.Value = 0
                        lngHour = psngLimitHour - (psngLimitHour Mod 3600 Mod 60)
                    End If
                End If

                ' 処理時間の確認
                '   上限時間より、下限時間が大きい場合は、入力エラー
                If lngHour < g_PgmData1.HedDBInf.lngTimeMin Then '処理時間が下限時間より小さい場合

                    ' Raises the fields to the lower bound. Here the check runs only when a limit
                    ' is set, whereas NumericUpDown_Leave runs it unconditionally. For lngTimeMin
                    ' = 90, pressure mode shows 0:01:30; otherwise the leftover 30 s pushes the
                    ' minute up to 2 and seconds to 0, so the result is 120 s.
                    Me.NUD_Hour.Value = g_PgmData1.HedDBInf.lngTimeMin \ 3600
                    Me.NUD_Minute.Value = (g_PgmData1.HedDBInf.lngTimeMin Mod 3600) \ 60

                    If g_PrgInit.PrgInit.lngPress = enmPGDATA_VALIDSET.SetON Then
                        Me.NUD_Sec.Value = g_PgmData1.HedDBInf.lngTimeMin Mod 3600 Mod 60
                    Else
                        ' 下限時間が秒をもつ場合、常に切り上げ。(恒温槽値分配信側の仕様)
                        If g_PgmData1.HedDBInf.lngTimeMin Mod 3600 Mod 60 > 0 Then
                            Me.NUD_Minute.Value += 1
                        End If
                        Me.NUD_Sec.Value = 0
                    End If

                    ' 念のため時間再取得
                    lngHour = Me.NUD_Hour.Value * 3600 + Me.NUD_Minute.Value * 60 + Me.NUD_Sec.Value

                End If
            End If

            '10秒区間調整区間挿入時の時間妥当性確認
            If Mdl_GraphEdit.g_GEI.int_Mode = Mdl_GraphEdit.enmMode.ModeAdd Then
                ' In add mode, Tag is the index of the point after which the new section is
                ' inserted. The check runs only when a following point Tag + 1 exists. If the gap
                ' between the two points, converted with CInt, is not larger than the entered
                ' duration, the dialog stays open. For example, points at 600 and 1200 give a gap
                ' of 600, so 600 s or more is refused.
                If Me.Tag > 0 Then
                    If Mdl_GraphEdit.g_GD(Mdl_GraphEdit.g_GEI.int_Kind).intCnt > Me.Tag Then
                        If CInt(Mdl_GraphEdit.g_GD(Mdl_GraphEdit.g_GEI.int_Kind).GDI(Me.Tag + 1).sngTime - Mdl_GraphEdit.g_GD(Mdl_GraphEdit.g_GEI.int_Kind).GDI(Me.Tag).sngTime) <= lngHour Then
                            ' Builds the allowed range for the warning, from the lower bound (tmp)
                            ' to the upper bound (strMsg). Seconds are appended only in pressure
                            ' mode, where the seconds field is shown.
                            strMsg = g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString & " " & rm.getstring("HOUR") & " " & g_PgmData1.HedDBInf.lngTimeMax_Min.ToString & " " & rm.getstring("MIN")
                            Dim tmp As String = g_PgmData1.HedDBInf.lngTimeMin_Hour.ToString(g_PgmData1.HedDBInf.strFormatMax) & " " & rm.getstring("HOUR") & " " & g_PgmData1.HedDBInf.lngTimeMin_Min.ToString & " " & rm.getstring("MIN")

                            If g_PrgInit.PrgInit.lngPress = enmPGDATA_VALIDSET.SetON Then
                                strMsg = strMsg & " " & _
                                         g_PgmData1.HedDBInf.lngTimeMax_Sec.ToString & " " & rm.getstring("SEC")
                                tmp = tmp & " " & _
                                          g_PgmData1.HedDBInf.lngTimeMin_Sec.ToString & " " & rm.getstring("SEC")
                            End If

                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_TIME_ERR1")) _
                                            & vbCrLf & vbCrLf _
                                            & MsgStrAdjustment(rm.getString("T_STEP_TIME_ERR2") & "：" & tmp & " " & rm.getString("KARA") & " " & strMsg) _
                                        , rm.getString("TAITL"), _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Warning, _
                                            MessageBoxDefaultButton.Button1)
                            ' Returns focus to the hour field and leaves DialogResult unset, so
                            ' the form stays open for correction.
                            Me.NUD_Hour.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' Reached only after clamping and, in add mode, after the gap check has passed; the
            ' caller sees OK only in that case.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()


        Catch ex As Exception

            ' Any exception is reported, and the dialog stays open because Close is never reached.
            MessageBox.Show(ex.Message, "ERROR", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Warning, _
                    MessageBoxDefaultButton.Button1)

        End Try

    End Sub

    '-----------------------------------------------------------------------
    ' 　　　　機能：データ入力のキャンセルボタンクリック
    ' 　　　　引数：(i)sender   :コントロール情報
    '             ：(i)e        :イベント情報 
    ' 　　　　戻値：
    '-----------------------------------------------------------------------
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        Try

            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception

            MessageBox.Show(ex.Message, "ERROR", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Warning, _
                    MessageBoxDefaultButton.Button1)

        End Try
    End Sub

    '-----------------------------------------------------------------------
    ' 　　　　機能：データ入力のTextBox内でキーイベント発生時チェック
    ' 　　　　引数：(i)sender   :コントロール情報
    '             ：(i)e        :key情報
    ' 　　　　戻値：
    '-----------------------------------------------------------------------
    Private Sub txtData_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Enter moves focus to the next control like Tab, and a fixed set of characters is
        ' blocked. The method has no Handles clause, so it runs only where it is attached to a
        ' control's KeyPress.
        Try

            Dim strMsg As String = sender.Name
            ' キーがEnter（ASCII 13）かを調べる
            If e.KeyChar = CChar(ChrW(13)) Then

                ' Handled = True below swallows the Enter character, so it is not inserted into
                ' the text box.
                SendKeys.Send(vbTab)

                e.Handled = True
            Else

                ' 入力された文字が数字かを調べる
                If (e.KeyChar >= CChar(" ") And e.KeyChar < CChar("-")) Or _
                   (e.KeyChar > CChar("9")) Or e.KeyChar = CChar("/") Then

                    ' Rejects space through ',', '/', and everything above '9'. This leaves
                    ' digits, '-', '.' and control characters below space, such as Backspace.
                    e.Handled = True
                Else
                    ' For humidity and pressure kinds the minus sign is also rejected, so only
                    ' non-negative numbers can be typed.
                    If (Mdl_GraphEdit.g_GEI.int_Kind = Mdl_GraphEdit.enmKind.kindHumi) Or (Mdl_GraphEdit.g_GEI.int_Kind = Mdl_GraphEdit.enmKind.kindPress) Then
                        If e.KeyChar = CChar("-") Then
                            e.Handled = True
                        End If
                    End If
                End If
            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message, "ERROR", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Warning, _
                    MessageBoxDefaultButton.Button1)

        End Try

    End Sub

    '-----------------------------------------------------------------------
    ' 　　　　機能：データ入力のTextBox内でLeaveイベント発生時チェック
    ' 　　　　引数：(i)sender   :コントロール情報
    '             ：(i)e        :key情報
    ' 　　　　戻値：
    '-----------------------------------------------------------------------
    Private Sub txtData_Leave(ByVal sender As Object, ByVal e As EventArgs)

        Try

            Dim strMsg As String

            ' sender is late bound, so any control with Text and Focus members works here.
            strMsg = sender.Text

            ' An empty box disables OK until a later Leave sees a numeric value.
            If strMsg.Length < 1 Then
                OK_Button.Enabled = False
                Exit Sub
            Else

                ' Non-numeric text pulls focus back to the box and leaves OK's enabled state as it
                ' was.
                If Not IsNumeric(strMsg) Then
                    sender.Focus()
                    Exit Sub
                End If

            End If

            OK_Button.Enabled = True

            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Warning, _
                    MessageBoxDefaultButton.Button1)

        End Try

    End Sub

    ''' <summary>
    ''' Attached in Load to all six NumericUpDowns, so the duration clamping below also runs after
    ''' leaving the temperature, humidity or pressure value.
    ''' </summary>
    Private Sub NumericUpDown_Leave(ByVal sender As Object, ByVal e As EventArgs)  '2017.03.06

        Try
            Dim NUD As NumericUpDown = CType(sender, NumericUpDown)
            Dim txt As Single
            ' Reading Value first commits any text the user typed into the control.
            txt = CType(NUD.Value, Single)

            ' Moving the value through Maximum and Minimum before restoring it makes the final
            ' assignment a real change, so the control rewrites its display from the stored value.
            NUD.Value = NUD.Maximum
            NUD.Value = NUD.Minimum
            NUD.Value = CType(txt, Decimal)

            Dim lngHour As Integer
            ' 処理時間の確認
            lngHour = Me.NUD_Hour.Value * 3600 + Me.NUD_Minute.Value * 60 + Me.NUD_Sec.Value
            ' Same upper-limit clamping as OK_Button_Click.
            If psngLimitHour <> -1 Then '開始時刻指定時
                If psngLimitHour < lngHour Then '処理時間が上限時間より大きい場合

                    Me.NUD_Hour.Value = psngLimitHour \ 3600
                    Me.NUD_Minute.Value = (psngLimitHour Mod 3600) \ 60

                    If g_PrgInit.PrgInit.lngPress = enmPGDATA_VALIDSET.SetON Then
                        Me.NUD_Sec.Value = psngLimitHour Mod 3600 Mod 60
                        lngHour = psngLimitHour
                    Else
                        Me.NUD_Sec.Value = 0
                        lngHour = psngLimitHour - (psngLimitHour Mod 3600 Mod 60)
                    End If
                End If
            End If

            ' 処理時間の確認
            '   上限時間より、下限時間が大きい場合は、入力エラー
            If lngHour < g_PgmData1.HedDBInf.lngTimeMin Then '処理時間が下限時間より小さい場合

                Me.NUD_Hour.Value = g_PgmData1.HedDBInf.lngTimeMin \ 3600
                Me.NUD_Minute.Value = (g_PgmData1.HedDBInf.lngTimeMin Mod 3600) \ 60

                If g_PrgInit.PrgInit.lngPress = enmPGDATA_VALIDSET.SetON Then
                    Me.NUD_Sec.Value = g_PgmData1.HedDBInf.lngTimeMin Mod 3600 Mod 60
                Else
                    ' 下限時間が秒をもつ場合、常に切り上げ。(恒温槽値分配信側の仕様)
                    If g_PgmData1.HedDBInf.lngTimeMin Mod 3600 Mod 60 > 0 Then
                        Me.NUD_Minute.Value += 1
                    End If
                    Me.NUD_Sec.Value = 0
                End If

                ' 念のため時間再取得
                lngHour = Me.NUD_Hour.Value * 3600 + Me.NUD_Minute.Value * 60 + Me.NUD_Sec.Value

            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message, "ERROR", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Warning, _
                    MessageBoxDefaultButton.Button1)

        End Try

    End Sub

    Private Sub frmPgmGraphData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Sets localized captions, value ranges and layout. It runs after New, so the ranges set
        ' there are set again here with the same values.
        Try

            '----表示ラベル名称設定----
            '処理時間
            Lab_Time.Text = rm.getString("PRGTIME")
            'XXX時間
            Lab_Hour.Text = rm.getString("HOUR")
            'XXX分
            Lab_Min.Text = rm.getString("MIN")
            'Sec Ver0.1
            Lab_Sec.Text = rm.getString("SEC")

            'ボタン 
            OK_Button.Text = "OK"
            Cancel_Button.Text = rm.getString("CANCEL")

            '温度 (104A,104D,104S,104L) 
            '   温度には勾配制御ボックスしかない
            '勾配制御(104A,104D,104S,104L)
            Lab_SlopeTemp.Text = rm.getString("SLOPES")
            '湿度
            Lab_SlopeHumi.Text = rm.getString("SLOPES") 'Ver0.2
            chk_HumiOff.Text = rm.getString("HUMI_OFF") 'Ver0.3
            chk_TempOff.Text = rm.getString("TEMP_OFF")
            '圧力
            Lab_SlopePress.Text = rm.getString("SLOPES") 'Ver0.3
            Lab_PressCtrl.Text = rm.getString("PRESSCTRL") 'Ver0.3

            '----最大入力値の設定----
            '温度(104A,104D,104S,104L)
            NUD_DataTemp.Maximum = GetRoundDownVal(g_PrgInit.PrgInit.lngTempMax, g_PgmData1.HedDBInf.lngTempFormat)
            NUD_DataTemp.Minimum = GetRoundDownVal(g_PrgInit.PrgInit.lngTempMin, g_PgmData1.HedDBInf.lngTempFormat) '2017.03.06
            '湿度
            NUD_DataHumi.Maximum = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMax, g_PgmData1.HedDBInf.lngHumiFormat)
            NUD_DataHumi.Minimum = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMin, g_PgmData1.HedDBInf.lngHumiFormat)

            ' With humidity turned off, the humidity group is disabled and its inputs are reset to
            ' empty, unchecked and the blank slope item.
            If g_PrgInit.PrgInit.lngHumi = enmPGDATA_VALIDSET.SetON Then
                Grb_Humi.Enabled = True
            Else
                Grb_Humi.Enabled = False
                Me.NUD_DataHumi.Text = ""
                Me.chk_HumiOff.Checked = False 'Ver0.3
                cmb_SlopeHumi.SelectedIndex = 0
            End If

            ' 表示
            NUD_Hour.Maximum = g_PgmData1.HedDBInf.lngTimeMax_Hour
            ' Only hours get explicit bounds here; the minute and second ranges are left as the
            ' designer set them.
            NUD_Hour.Minimum = g_PgmData1.HedDBInf.lngTimeMin_Hour

            '圧力 Ver0.2
            NUD_DataPress.Maximum = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData1.HedDBInf.lngPressFormat) 'Ver0.3
            NUD_DataPress.Minimum = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData1.HedDBInf.lngPressFormat) 'Ver0.3
            ' Pressure mode shows the seconds field and the pressure group in place of the
            ' humidity group, and lowers the time row and the form height. The rows use 157/154 in
            ' this mode and 130/127 in humidity mode.
            If g_PrgInit.PrgInit.lngPress = enmPGDATA_VALIDSET.SetON Then
                Grb_Press.Enabled = True
                chk_TempOff.Enabled = True

                Me.Grb_Humi.Visible = False
                Me.Grb_Press.Visible = True

                chk_TempOff.Visible = True
                Lab_Sec.Visible = True
                NUD_Sec.Visible = True

                Lab_Time.Top = gc_intTimeTop_Press
                Lab_Hour.Top = gc_intTimeTop_Press
                Lab_Min.Top = gc_intTimeTop_Press
                Lab_Sec.Top = gc_intTimeTop_Press

                NUD_Hour.Top = 154
                NUD_Minute.Top = 154
                NUD_Sec.Top = 154

                Me.Height = gc_intHeight_Press
            Else
                Grb_Press.Enabled = False
                cmb_SlopePress.SelectedIndex = 0
                cmb_PressCtrl.SelectedIndex = 0

                ' Outside pressure mode, the temperature-off box is usable only when lngCompact is
                ' on; otherwise it is forced unchecked.
                If g_PrgInit.PrgInit.lngCompact = enmPGDATA_VALIDSET.SetON Then
                    chk_TempOff.Enabled = True
                Else
                    chk_TempOff.Enabled = False
                    chk_TempOff.Checked = False
                End If

                Me.Grb_Humi.Visible = True
                Me.Grb_Press.Visible = False

                If g_PrgInit.PrgInit.lngCompact = enmPGDATA_VALIDSET.SetON Then
                    chk_TempOff.Visible = True
                Else
                    chk_TempOff.Visible = False
                End If

                Lab_Sec.Visible = False
                NUD_Sec.Visible = False

                Lab_Sec.Top = gc_intTimeTop_Humi
                NUD_Sec.Top = CInt(gc_intTimeTop_Humi - 3)

                Lab_Time.Top = gc_intTimeTop_Humi
                Lab_Hour.Top = gc_intTimeTop_Humi
                Lab_Min.Top = gc_intTimeTop_Humi
                NUD_Hour.Top = CInt(gc_intTimeTop_Humi - 3)
                NUD_Minute.Top = CInt(gc_intTimeTop_Humi - 3)

                Me.Height = gc_intHeight_Humi

            End If

            ' The decimal places come from the same format values passed to GetRoundDownVal, so
            ' the bounds and the shown precision agree.
            Me.NUD_DataTemp.DecimalPlaces = g_PgmData1.HedDBInf.lngTempFormat
            Me.NUD_DataHumi.DecimalPlaces = g_PgmData1.HedDBInf.lngHumiFormat
            Me.NUD_DataPress.DecimalPlaces = g_PgmData1.HedDBInf.lngPressFormat

            ' Handlers are attached here rather than with Handles; each form instance loads once,
            ' so each handler is attached once.
            AddHandler Me.NUD_DataTemp.Leave, AddressOf NumericUpDown_Leave  '2017.03.06
            AddHandler Me.NUD_DataHumi.Leave, AddressOf NumericUpDown_Leave
            AddHandler Me.NUD_Hour.Leave, AddressOf NumericUpDown_Leave
            AddHandler Me.NUD_Minute.Leave, AddressOf NumericUpDown_Leave
            AddHandler Me.NUD_Sec.Leave, AddressOf NumericUpDown_Leave
            AddHandler Me.NUD_DataPress.Leave, AddressOf NumericUpDown_Leave

            Me.Font = New Font(rm.getString("FONT_DEF").ToString(), 9)

            Exit Sub
        Catch ex As Exception

            MessageBox.Show(ex.Message, "ERROR", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Warning, _
                    MessageBoxDefaultButton.Button1)

        End Try

    End Sub


    ''' <summary>
    ''' Upper limit for the duration, in seconds; -1 means no limit. Every check compares it with
    ''' -1, so if it is left at its default of 0 the duration is capped at zero.
    ''' </summary>
    Public psngLimitHour As Single

    '乾燥時間表示のXX時間ラベルY座標
    Const gc_intTimeTop_Humi = 130
    Const gc_intTimeTop_Press = 157 'Ver0.2
    Const gc_intTimeTop_Diff = 3

    '乾燥時間表示のボックス範囲Y座標
    'Ver0.2
    Const gc_intHeight_Humi = 214
    Const gc_intHeight_Press = 241

    ''' <summary>
    ''' Not read by any method here.
    ''' </summary>
    Private BleNUDChanged As Boolean = False

    Public Sub New()

        MyBase.New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim blePress As Boolean

        ' Oven type selects the HPA unit caption for pressure; every other type uses KPA.
        blePress = (enmPGDATA_TYPE.Oven = g_PrgInit.PrgInit.lngType)

        NUD_DataTemp.Maximum = GetRoundDownVal(g_PrgInit.PrgInit.lngTempMax, g_PgmData1.HedDBInf.lngTempFormat)
        NUD_DataTemp.Minimum = GetRoundDownVal(g_PrgInit.PrgInit.lngTempMin, g_PgmData1.HedDBInf.lngTempFormat) '2017.03.06
        NUD_DataHumi.Maximum = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMax, g_PgmData1.HedDBInf.lngHumiFormat)
        NUD_DataHumi.Minimum = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMin, g_PgmData1.HedDBInf.lngHumiFormat)

        ' 表示
        NUD_Hour.Maximum = g_PgmData1.HedDBInf.lngTimeMax_Hour
        NUD_Hour.Minimum = g_PgmData1.HedDBInf.lngTimeMin_Hour

        '----表示値の設定----
        '温度(104A,104D,104S,104L)
        Grb_Temp.Text = rm.getString("TEMP")
        Lab_DataTemp.Text = "[" & rm.getString("ONDO") & "]"

        '湿度
        Grb_Humi.Text = rm.getString("HUMI")
        Lab_DataHumi.Text = "[" & rm.getString("PRH") & "]"

        ' Each slope list holds a blank entry at index 0, ON_F at index 1 and OFF_F at index 2.
        ' cmb_PressCtrl_SelectedIndexChanged relies on index 2 when it forces the slope.
        cmb_SlopeTemp.Items.Add("")
        cmb_SlopeTemp.Items.Add(rm.getString("ON_F"))
        cmb_SlopeTemp.Items.Add(rm.getString("OFF_F"))

        cmb_SlopeHumi.Items.Add("")
        cmb_SlopeHumi.Items.Add(rm.getString("ON_F"))
        cmb_SlopeHumi.Items.Add(rm.getString("OFF_F"))

        '圧力 Ver0.2
        NUD_DataPress.Maximum = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData1.HedDBInf.lngPressFormat)
        NUD_DataPress.Minimum = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData1.HedDBInf.lngPressFormat)
        Grb_Press.Text = rm.getString("PRESS")

        Lab_DataPress.Text = "[" & IIf(blePress, rm.getString("HPA"), rm.getString("KPA")) & "]"

        'Ver0.3 勾配制御
        cmb_SlopePress.Items.Add("")
        cmb_SlopePress.Items.Add(rm.getString("ON_F"))
        cmb_SlopePress.Items.Add(rm.getString("OFF_F"))

        'Ver0.3 圧力制御
        With cmb_PressCtrl
            ' Pressure control indexes: 0 blank, 1 USUALCTRL, 2 VACUUMING, 3 AIREXPOSURE, 4 INERT,
            ' 5 OFF_F. Setting SelectedIndex to 0 raises SelectedIndexChanged, and at index 0 that
            ' handler only re-enables controls that are currently disabled.
            .Items.Clear()
            .Items.Add("")
            .Items.Add(rm.getString("USUALCTRL"))
            .Items.Add(rm.getString("VACUUMING"))
            .Items.Add(rm.getString("AIREXPOSURE"))
            .Items.Add(rm.getString("INERT"))
            .Items.Add(rm.getString("OFF_F"))
            .SelectedIndex = 0
        End With

    End Sub

    ''' <summary>
    ''' Clamps the initial duration to the limit once the form is visible. It uses &lt;=, so a value
    ''' equal to the limit is rewritten too. No lower-bound check is done here.
    ''' </summary>
    Private Sub frmPgmGraphData_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim lngHour As Integer
        ' 処理時間の確認
        lngHour = Me.NUD_Hour.Value * 3600 + Me.NUD_Minute.Value * 60 + Me.NUD_Sec.Value
        If psngLimitHour <> -1 Then '開始時刻指定時
            If psngLimitHour <= lngHour Then '処理時間が上限時間以上の場合

                Me.NUD_Hour.Value = psngLimitHour \ 3600
                Me.NUD_Minute.Value = (psngLimitHour Mod 3600) \ 60
                If g_PrgInit.PrgInit.lngPress = enmPGDATA_VALIDSET.SetON Then
                    Me.NUD_Sec.Value = psngLimitHour Mod 3600 Mod 60
                Else
                    Me.NUD_Sec.Value = 0
                End If
            End If
        End If
    End Sub

    Private Sub cmb_PressCtrl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_PressCtrl.SelectedIndexChanged
        Try
            ' Has effect only in pressure mode. In Load the list is reset only outside pressure
            ' mode, where this handler does nothing.
            If g_PrgInit.PrgInit.lngPress = enmPGDATA_VALIDSET.SetON Then
                '--- 圧力タイプの時 ---
                If Me.cmb_PressCtrl.SelectedIndex = 5 Or Me.cmb_PressCtrl.SelectedIndex = 4 Or Me.cmb_PressCtrl.SelectedIndex = 3 Or _
                    Me.cmb_PressCtrl.SelectedIndex = 2 Then
                    ' Indexes 2 to 5 lock the slope list on its third item (OFF_F).
                    Me.cmb_SlopePress.Enabled = False
                    Me.cmb_SlopePress.SelectedIndex = 2

                ElseIf Me.cmb_PressCtrl.SelectedIndex = 1 Then
                    ' When leaving a locked state in move or time mode, the slope is restored from
                    ' the bleIncl flag of point Tag in g_GD(2).
                    If Me.cmb_SlopePress.Enabled = False Then
                        If g_GEI.int_Mode = enmMode.ModeMove Or g_GEI.int_Mode = enmMode.ModeTime Then
                            Me.cmb_SlopePress.SelectedIndex = IIf(g_GD(2).GDI(Me.Tag).bleIncl, enmEditIdx.SetOFF, enmEditIdx.SetON)
                        End If

                    End If

                    Me.cmb_SlopePress.Enabled = True
                Else
                    If Me.cmb_SlopePress.Enabled = False Then
                        If g_GEI.int_Mode = enmMode.ModeMove Or g_GEI.int_Mode = enmMode.ModeTime Then
                            Me.cmb_SlopePress.SelectedIndex = IIf(g_GD(2).GDI(Me.Tag).bleIncl, enmEditIdx.SetOFF, enmEditIdx.SetON)
                        End If
                    End If

                    Me.cmb_SlopePress.Enabled = True
                End If

                ' オフ
                If Me.cmb_PressCtrl.SelectedIndex = 5 Then

                    '--Ver0.4
                    Me.NUD_Hour.Enabled = False
                    Me.NUD_Minute.Enabled = False
                    Me.NUD_Sec.Enabled = False

                    Me.NUD_Hour.Text = ""
                    Me.NUD_Minute.Text = ""
                    Me.NUD_Sec.Text = ""

                Else
                    '--Ver0.4
                    If Me.NUD_Hour.Enabled = False Then
                        '乾燥時間
                        If g_GEI.int_Mode = enmMode.ModeMove Or g_GEI.int_Mode = enmMode.ModeTime Then

                            Dim dlbDispTime As Single
                            dlbDispTime = g_GD(2).GDI(Me.Tag).sngTime - g_GD(2).GDI(Me.Tag - 1).sngTime
                            ' Ver0.2
                            If dlbDispTime > g_PgmData1.HedDBInf.lngTimeMax Then
                                Me.NUD_Hour.Value = g_PgmData1.HedDBInf.lngTimeMax_Hour
                                Me.NUD_Minute.Value = g_PgmData1.HedDBInf.lngTimeMax_Min
                                Me.NUD_Sec.Value = g_PgmData1.HedDBInf.lngTimeMax_Sec
                            ElseIf dlbDispTime < g_PgmData1.HedDBInf.lngTimeMin Then
                                Me.NUD_Hour.Value = g_PgmData1.HedDBInf.lngTimeMin_Hour
                                Me.NUD_Minute.Value = g_PgmData1.HedDBInf.lngTimeMin_Min
                                Me.NUD_Sec.Value = g_PgmData1.HedDBInf.lngTimeMin_Sec
                            Else
                                Me.NUD_Hour.Text = dlbDispTime \ 3600
                                Me.NUD_Minute.Text = (dlbDispTime Mod 3600) \ 60
                                Me.NUD_Sec.Text = dlbDispTime Mod 3600 Mod 60
                            End If

                        End If
                    End If
                    Me.NUD_Hour.Enabled = True
                    Me.NUD_Minute.Enabled = True
                    Me.NUD_Sec.Enabled = True
                End If

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Warning, _
                    MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Turning temperature off forces humidity off and locks that box while humidity is enabled.
    ''' Turning it back on restores humidity-off from the bleNot flag of point Tag in g_GD(1).
    ''' </summary>
    Private Sub chk_TempOff_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_TempOff.CheckedChanged
        '処方設定ツール　Ver0.3R　追加
        If chk_TempOff.Checked = True Then
            If g_PrgInit.PrgInit.lngHumi = enmPGDATA_VALIDSET.SetON Then
                chk_HumiOff.Checked = True
                chk_HumiOff.Enabled = False
            End If
        Else
            If g_PrgInit.PrgInit.lngHumi = enmPGDATA_VALIDSET.SetON Then
                chk_HumiOff.Checked = CBool(IIf(g_GD(1).GDI(Me.Tag).bleNot, True, False))
                chk_HumiOff.Enabled = True
            End If
        End If
    End Sub

End Class
