' A dialog for editing one step of a program graph: a temperature value, an optional humidity
' value, a slope mode for each, and a step duration entered as hours, minutes and seconds. The
' constructor fills value ranges and slope items from shared settings. Load localizes the form,
' lays out the time row and attaches the Leave handlers. Shown pulls the starting time down to
' psngLimitHour. The duration is clamped between psngLimitHour and lngTimeMin when a spin box
' loses focus and again on OK, and in add mode OK refuses a duration that reaches the next graph
' point. When the temperature slope is the change-rate item, AskTime works out the duration from
' the temperature change since the previous step and the rate.
Namespace EditTri
''' <summary>
''' Load reads stepNo and Shown reads psngLimitHour, so the caller sets both, and Tag (the graph
''' point index used by OK and the slope handlers), before showing the form.
''' </summary>
Public Class frmPgmGraphDataTri

    ''' <summary>
    ''' Upper bound on the step duration in seconds, compared with the hour*3600+minute*60+second
    ''' total; -1 turns the upper bound off, and in OK and Shown it also skips the lngTimeMin check.
    ''' </summary>
    Public psngLimitHour As Single
    ''' <summary>
    ''' Position of the step being edited; AskTime treats GDI(stepNo - 1) as the previous step, so 1
    ''' or less rules out change-rate mode.
    ''' </summary>
    Public stepNo As Single
    ''' <summary>
    ''' Label top and spin box top for the time row; the spin boxes sit 3 pixels higher so their
    ''' text lines up with the labels.
    ''' </summary>
    Private Const gc_intTimeTop_Humi As Integer = 160
    Private Const gc_intTimeTop_Press As Integer = 157
    Private Const gc_intTimeTop_Diff As Integer = 3
    Private Const gc_intHeight_Humi As Integer = 250
    Private BleNUDChanged As Boolean = False

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Try
            ' Total duration in seconds, e.g. 1 h 2 min 3 s gives 3600 + 120 + 3 = 3723.
            Dim intTime As Integer = (NUD_Hour.Value * 3600) + (NUD_Minute.Value * 60) + NUD_Sec.Value
            If psngLimitHour <> -1 Then
                ' When seconds are not in use (lngCngRate not 1) the limit is cut down to whole
                ' minutes, e.g. a limit of 3725 becomes 1 h 2 min 0 s and intTime 3720.
                If psngLimitHour < intTime Then
                    NUD_Hour.Value = psngLimitHour \ 3600
                    NUD_Minute.Value = (psngLimitHour Mod 3600) \ 60
                    If g_PrgInit.PrgInit.lngCngRate = 1 Then
                        NUD_Sec.Value = (psngLimitHour Mod 3600) Mod 60
                        intTime = psngLimitHour
                    Else
                        NUD_Sec.Value = 0
                        intTime = (psngLimitHour - ((psngLimitHour Mod 3600) Mod 60))
                    End If
                End If
                ' Raising to the minimum rounds up to the next whole minute when seconds are off,
                ' so the result is never below lngTimeMin: a minimum of 90 gives 0 h 1 min, the 30
                ' s remainder bumps it to 2 min, total 120.
                If intTime < g_PgmData3.HedDBInf.lngTimeMin Then
                    NUD_Hour.Value = g_PgmData3.HedDBInf.lngTimeMin \ 3600
                    NUD_Minute.Value = (g_PgmData3.HedDBInf.lngTimeMin Mod 3600) \ 60
                    If g_PrgInit.PrgInit.lngCngRate = 1 Then
                        NUD_Sec.Value = (g_PgmData3.HedDBInf.lngTimeMin Mod 3600) Mod 60
                    Else
                        If (g_PgmData3.HedDBInf.lngTimeMin Mod 3600) Mod 60 > 0 Then
                            NUD_Minute.Value += 1
                        End If
                        NUD_Sec.Value = 0
                    End If
                    ' Recomputed from the spin boxes because the clamped values above are what the
                    ' dialog will return.
                    intTime = (NUD_Hour.Value * 3600) + (NUD_Minute.Value * 60) + NUD_Sec.Value
                End If
            End If

            ' g_PgmData3.HedDBInf.lngTimeMax_Hour,lngTimeMax_Min(追加個所)の設定の為追加
            If g_GEI.int_Mode = enmMode.ModeAdd Then
                ' タグデータに値がある場合のみ
                If Me.Tag > 0 Then
                    ' タグデータまでstr_Dataにデータがある場合のみ
                    If g_GD(g_GEI.int_Kind).intCnt > Me.Tag Then
                        ' In add mode the new step is inserted between points Tag and Tag+1 of the
                        ' current graph kind, so its duration must be strictly less than the
                        ' CInt-rounded time gap between them; the check runs only when Tag is
                        ' positive and a point Tag+1 exists (intCnt > Tag).
                        If CInt(g_GD(g_GEI.int_Kind).GDI(Me.Tag + 1).sngTime - g_GD(g_GEI.int_Kind).GDI(Me.Tag).sngTime) <= intTime Then
                            ' The message shows the allowed range from the header's minimum to
                            ' maximum hours and minutes; seconds are added only when they are in
                            ' use.
                            Dim strTimeMax As String = g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString + " " + rm.getstring("HOUR") + " " + g_PgmData3.HedDBInf.lngTimeMax_Min.ToString + " " + rm.getstring("MIN")
                            Dim strTimeMin As String = g_PgmData3.HedDBInf.lngTimeMin_Hour.ToString(g_PgmData3.HedDBInf.strFormatMax) + " " + rm.getstring("HOUR") + " " + g_PgmData3.HedDBInf.lngTimeMin_Min.ToString + " " + rm.getstring("MIN")

                            '0秒分のメッセージ追加
                            If g_PrgInit.PrgInit.lngCngRate = 1 Then
                                strTimeMax = strTimeMax + " " + g_PgmData3.HedDBInf.lngTimeMax_Sec.ToString + " " + rm.getstring("SEC")
                                strTimeMin = strTimeMin + " " + g_PgmData3.HedDBInf.lngTimeMin_Sec.ToString + " " + rm.getstring("SEC")
                            End If

                            MessageBox.Show(MsgStrAdjustment(rm.getString("T_STEP_TIME_ERR1")) _
                                            & vbCrLf + vbCrLf _
                                            & MsgStrAdjustment(rm.getString("T_STEP_TIME_ERR2") & "：" & strTimeMin & " " & rm.getString("KARA") & " " & strTimeMax), _
                                            rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

                            ' Focus returns to the hour box and the dialog stays open so the user
                            ' can shorten the duration.
                            NUD_Hour.Focus()

                            Exit Sub

                        End If
                    End If
                End If
            End If

            ' The caller reads the spin boxes after an OK result.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Try
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Enter moves to the next control by sending Tab. The filter blocks space through ',', '/' and
    ''' everything above '9', which leaves digits, '-', '.' and control keys such as Backspace;
    ''' humidity and pressure kinds also block '-', so only they are kept non-negative.
    ''' </summary>
    Private Sub txtData_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            Dim strName As String = sender.Name
            If e.KeyChar = ControlChars.Cr Then
                SendKeys.Send(vbTab)
                e.Handled = True
            ElseIf (e.KeyChar >= " "c And e.KeyChar < "-"c) Or e.KeyChar > "9"c Or e.KeyChar = "/"c Then
                e.Handled = True
            ElseIf (g_GEI.int_Kind = enmKind.kindHumi Or g_GEI.int_Kind = enmKind.kindPress) And e.KeyChar = "-"c Then
                e.Handled = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' An empty text disables OK; non-numeric text pulls focus back and leaves OK as it was; only
    ''' numeric text re-enables OK.
    ''' </summary>
    Private Sub txtData_Leave(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            Dim strData As String = sender.Text
            If strData.Length < 1 Then
                OK_Button.Enabled = False
                Exit Sub
            ElseIf Not IsNumeric(strData) Then
                sender.Focus()
                Exit Sub
            End If
            OK_Button.Enabled = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub NumericUpDown_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim nud As NumericUpDown = sender
            ' Setting Maximum, then Minimum, then the old value forces the control to rewrite its
            ' shown text from the stored value. Each real change raises ValueChanged, so on the
            ' temperature box AskTime runs during this round trip.
            Dim NUD_Data_Old As Single = nud.Value
            nud.Value = nud.Maximum
            nud.Value = nud.Minimum
            nud.Value = NUD_Data_Old

            ' Same clamping as OK, except that here the lngTimeMin floor applies even when
            ' psngLimitHour is -1.
            Dim intTime As Integer = (NUD_Hour.Value * 3600) + (NUD_Minute.Value * 60) + NUD_Sec.Value
            If psngLimitHour <> -1 Then
                If psngLimitHour < intTime Then
                    NUD_Hour.Value = psngLimitHour \ 3600
                    NUD_Minute.Value = (psngLimitHour Mod 3600) \ 60
                    If g_PrgInit.PrgInit.lngCngRate = 1 Then
                        NUD_Sec.Value = (psngLimitHour Mod 3600) Mod 60
                        intTime = psngLimitHour
                    Else
                        NUD_Sec.Value = 0
                        intTime = (psngLimitHour - ((psngLimitHour Mod 3600) Mod 60))
                    End If
                End If
            End If
            If intTime < g_PgmData3.HedDBInf.lngTimeMin Then
                NUD_Hour.Value = g_PgmData3.HedDBInf.lngTimeMin \ 3600
                NUD_Minute.Value = (g_PgmData3.HedDBInf.lngTimeMin Mod 3600) \ 60
                If g_PrgInit.PrgInit.lngCngRate = 1 Then
                    NUD_Sec.Value = (g_PgmData3.HedDBInf.lngTimeMin Mod 3600) Mod 60
                Else
                    If (g_PgmData3.HedDBInf.lngTimeMin Mod 3600) Mod 60 > 0 Then
                        NUD_Minute.Value += 1
                    End If
                    NUD_Sec.Value = 0
                End If
                intTime = (NUD_Hour.Value * 3600) + (NUD_Minute.Value * 60) + NUD_Sec.Value
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub frmPgmGraphDataTri_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            Lab_Time.Text = rm.getString("PRGTIME")

            Lab_Hour.Text = rm.getString("HOUR")
            Lab_Min.Text = rm.getString("MIN")
            Lab_Sec.Text = rm.getString("SEC")

            OK_Button.Text = "OK"
            Cancel_Button.Text = rm.getString("CANCEL")

            Lab_SlopeTemp.Text = rm.getString("SLOPES")
            Lab_SlopeHumi.Text = rm.getString("SLOPES")

            chk_HumiOff.Text = rm.getString("HUMI_OFF")

            Rate.Text = rm.getstring("CHANGE_RATE")

            ' The constructor always adds the change-rate item; here it is kept only when seconds
            ' are in use and a previous step exists, and removed otherwise.
            If (g_PrgInit.PrgInit.lngCngRate = 1) And (stepNo > 1) Then
                If cmb_SlopeTemp.FindStringExact(rm.getString("ON_CR")) = -1 Then
                    cmb_SlopeTemp.Items.Add(rm.getString("ON_CR"))
                End If
            ElseIf cmb_SlopeTemp.FindStringExact(rm.getString("ON_CR")) > -1 Then
                cmb_SlopeTemp.Items.Remove(rm.getString("ON_CR"))
            End If

            ' Ranges are set again on Load, before DecimalPlaces below, from the current program
            ' settings and header formats.
            NUD_DataTemp.Maximum = GetRoundDownVal(g_PrgInit.PrgInit.lngTempMax, g_PgmData3.HedDBInf.lngTempFormat)
            NUD_DataTemp.Minimum = GetRoundDownVal(g_PrgInit.PrgInit.lngTempMin, g_PgmData3.HedDBInf.lngTempFormat)

            NUD_DataHumi.Maximum = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMax, g_PgmData3.HedDBInf.lngHumiFormat)
            NUD_DataHumi.Minimum = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMin, g_PgmData3.HedDBInf.lngHumiFormat)
            ' Without humidity the group is disabled and reset: value cleared, off unchecked,
            ' slope set to index 0, the blank item added in the constructor.
            If g_PrgInit.PrgInit.lngHumi = 1 Then
                Grb_Humi.Enabled = True
            Else
                Grb_Humi.Enabled = False
                NUD_DataHumi.Text = ""
                chk_HumiOff.Checked = False
                cmb_SlopeHumi.SelectedIndex = 0
            End If

            ' Only the hour box gets its range from the header; minute and second ranges come from
            ' the designer.
            NUD_Hour.Maximum = g_PgmData3.HedDBInf.lngTimeMax_Hour
            NUD_Hour.Minimum = g_PgmData3.HedDBInf.lngTimeMin_Hour

            ' Fixed layout for a form that has a humidity group; the height of 250 matches these
            ' positions.
            Lab_Time.Top = gc_intTimeTop_Humi
            Lab_Hour.Top = gc_intTimeTop_Humi
            NUD_Hour.Top = gc_intTimeTop_Press
            Lab_Min.Top = gc_intTimeTop_Humi
            NUD_Minute.Top = gc_intTimeTop_Press
            Lab_Sec.Top = gc_intTimeTop_Humi
            NUD_Sec.Top = gc_intTimeTop_Press

            Me.Height = gc_intHeight_Humi

            NUD_DataTemp.DecimalPlaces = g_PgmData3.HedDBInf.lngTempFormat
            NUD_DataHumi.DecimalPlaces = g_PgmData3.HedDBInf.lngHumiFormat

            ' Every value and time spin box shares one Leave handler, so leaving any of them
            ' re-clamps the duration.
            AddHandler NUD_DataTemp.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_DataHumi.Leave, AddressOf NumericUpDown_Leave

            AddHandler NUD_Hour.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_Minute.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_Sec.Leave, AddressOf NumericUpDown_Leave

            Me.Font = New Drawing.Font(rm.getString("FONT_DEF").ToString(), 9)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Public Sub New()
        InitializeComponent()
        Select Case g_PrgInit.PrgInit.lngType
        End Select

        NUD_DataTemp.Maximum = GetRoundDownVal(g_PrgInit.PrgInit.lngTempMax, g_PgmData3.HedDBInf.lngTempFormat)
        NUD_DataTemp.Minimum = GetRoundDownVal(g_PrgInit.PrgInit.lngTempMin, g_PgmData3.HedDBInf.lngTempFormat)

        NUD_DataHumi.Maximum = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMax, g_PgmData3.HedDBInf.lngHumiFormat)
        NUD_DataHumi.Minimum = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMin, g_PgmData3.HedDBInf.lngHumiFormat)

        NUD_Hour.Maximum = g_PgmData3.HedDBInf.lngTimeMax_Hour
        NUD_Hour.Minimum = g_PgmData3.HedDBInf.lngTimeMin_Hour

        Grb_Temp.Text = rm.getString("TEMP")
        Lab_DataTemp.Text = "[" & rm.getString("ONDO") & "]"
        Lab_DataTemp2.Text = "[" & rm.getString("ONDO") & "]"
        Grb_Humi.Text = rm.getString("HUMI")
        Lab_DataHumi.Text = "[" & rm.getString("PRH") & "]"

        ' Item order is 0 blank, 1 ON_F, 2 OFF_F, 3 ON_CR; Load may later remove ON_CR.
        cmb_SlopeTemp.Items.Add("")
        cmb_SlopeTemp.Items.Add(rm.getString("ON_F"))
        cmb_SlopeTemp.Items.Add(rm.getString("OFF_F"))
        cmb_SlopeTemp.Items.Add(rm.getstring("ON_CR"))


        cmb_SlopeHumi.Items.Add("")
        cmb_SlopeHumi.Items.Add(rm.getString("ON_F"))
        cmb_SlopeHumi.Items.Add(rm.getString("OFF_F"))

    End Sub

    ''' <summary>
    ''' Runs after the caller has filled the spin boxes; it applies only the upper limit, dropping
    ''' seconds when they are not in use, and leaves the lngTimeMin check to Leave and OK.
    ''' </summary>
    Private Sub frmPgmGraphDataTri_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim intTime As Integer = (NUD_Hour.Value * 3600) + (NUD_Minute.Value * 60) + NUD_Sec.Value
        If psngLimitHour <> -1 Then
            If intTime >= psngLimitHour Then
                NUD_Hour.Value = psngLimitHour \ 3600
                NUD_Minute.Value = (psngLimitHour Mod 3600) \ 60
                If g_PrgInit.PrgInit.lngCngRate = 1 Then
                    NUD_Sec.Value = (psngLimitHour Mod 3600) Mod 60
                Else
                    NUD_Sec.Value = 0
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' When humidity exists, the second block runs last, so the humidity off box ends up enabled
    ''' and mirrors the stored bleNot flag of humidity point Tag.
    ''' </summary>
    Private Sub chk_TempOff_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If g_PrgInit.PrgInit.lngHumi = 1 Then
            chk_HumiOff.Checked = True
            chk_HumiOff.Enabled = False
        End If

        If g_PrgInit.PrgInit.lngHumi = 1 Then
            chk_HumiOff.Checked = IIf(g_GD(enmKind.kindHumi).GDI(Me.Tag).bleNot, True, False)
            chk_HumiOff.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' ON_F and OFF_F leave the duration editable, with seconds only when lngCngRate is 1, and show
    ''' the dummy in place of the rate box.
    ''' </summary>
    Private Sub cmb_SlopeTemp_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmb_SlopeTemp.SelectedIndexChanged
        Dim tempSlope As String = cmb_SlopeTemp.Text
        If tempSlope = rm.getString("ON_F") OrElse _
           tempSlope = rm.getString("OFF_F") Then 'ON/OFF制御
            RateUpDown.Visible = False
            RateUpDownDummy.Visible = True
            NUD_Hour.Enabled = True
            NUD_Minute.Enabled = True
            NUD_Sec.Enabled = If(g_PrgInit.PrgInit.lngCngRate = 1, True, False)
        ElseIf tempSlope = rm.getString("ON_CR") Then '変化率制御
            RateUpDown.Visible = True
            RateUpDownDummy.Visible = False
            RateUpDown.Value = IIf(IsNumeric(g_PgmData3.str_Data(Me.Tag, 12)), g_PgmData3.str_Data(Me.Tag, 12), 1.0)
            NUD_Hour.Enabled = False
            NUD_Minute.Enabled = False
            NUD_Sec.Enabled = False
            AskTime()
        End If

    End Sub

    Private Sub NUD_DataTemp_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NUD_DataTemp.ValueChanged
        AskTime()
    End Sub

    Private Sub RateUpDown_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RateUpDown.ValueChanged
        AskTime()
    End Sub

    ''' <summary>
    ''' Runs only in change-rate mode. Example: previous step 20, new value 80, rate 2 per minute
    ''' gives (80 - 20) / 2 = 30 minutes, times 60 = 1800 s, shown as 0 h 30 min 0 s. Math.Abs gives
    ''' the same duration for falling values.
    ''' </summary>
    Public Sub AskTime()
        Try
            If cmb_SlopeTemp.SelectedItem <> rm.getString("ON_CR") Then
                Return
            End If

            ' Switching back to OFF_F raises SelectedIndexChanged again, which unlocks the time
            ' boxes.
            If 1 >= stepNo Then 'ステップ位置がが0番目ならエラーメッセージ
                MessageBox.Show(rm.getString("CHGRATE_ERROR_TEMP"), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                cmb_SlopeTemp.SelectedItem = rm.getString("OFF_F")
                Return
            End If

            ' The previous step's value comes from point stepNo - 1 of the current graph kind.
            If (Not IsNumeric(NUD_DataTemp.Value) OrElse Not IsNumeric(g_GD(g_GEI.int_Kind).GDI(stepNo - 1).sngData)) Then
                MessageBox.Show(rm.getString("CHGRATE_ERROR_STEP1"), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

                cmb_SlopeTemp.SelectedItem = rm.getString("OFF_F")
                Return
            End If
            'データ
            Dim SetTime As Double = Double.Parse(Me.NUD_DataTemp.Value) - Double.Parse(g_GD(g_GEI.int_Kind).GDI(stepNo - 1).sngData)

            '変化率
            If RateUpDown.Value = 0 Then
                ' A zero rate leaves the current duration unchanged instead of dividing by zero.
                Exit Sub
            End If
            SetTime /= Double.Parse(RateUpDown.Value)

            '時間
            '分から秒に
            SetTime *= 60
            '絶対値
            SetTime = Math.Abs(SetTime)
            '小数点以下を削除
            SetTime = Format(SetTime, "0")
            '時間分秒に変換
            Dim Time As New TimeSpan(0, 0, CInt(SetTime))
            '表示
            NUD_Hour.Value = Convert.ToUInt32(Time.Days * 24 + Time.Hours).ToString("0000")
            ' Hours take whole days times 24 plus the hours part, so durations past a day do not
            ' wrap; the formatted strings convert back to numbers when assigned to Value.
            NUD_Minute.Value = Convert.ToUInt32(Time.Minutes).ToString("00")
            NUD_Sec.Value = Convert.ToUInt32(Time.Seconds).ToString("00")

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub
End Class
End Namespace
