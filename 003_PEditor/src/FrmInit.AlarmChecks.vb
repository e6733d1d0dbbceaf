' Keeps the alarm-detection checkboxes, the range spinners for temperature, humidity, pressure and
' wall temperature, and the chamber-type switch of the init dialog consistent with one another.
' Form-level Boolean fields such as FuncCheck and WarnHumiMin hold the user's alarm choices. The
' Click handlers write those fields. setAlarmDetecteion and changeCheckBox copy them back into the
' checkboxes while a section is active, and they clear the boxes without touching the fields when
' it is not. The spinner handlers keep each max at least 10 above its min and each warning limit
' outside its range. Changing the chamber type asks the user to confirm, then loads and converts
' program data.
Partial Public Class FrmInit
    Inherits System.Windows.Forms.Form


    ''' ********************************************************************************
    ''' <summary>
    '''     setAlarmDetecteion()
    ''' </summary>
    ''' <remarks></remarks>
    ''' ********************************************************************************
    Private Sub setAlarmDetecteion()

        ' chamberType is enmPGDATA_TYPE.Custom only when the chamber label equals the CHAMBER_B
        ' resource string. Any other label gives 0, and then the whole method does nothing.
        Dim chamberType As Long = IIf(txt_Chamber.Text = rm.getString("CHAMBER_B"), enmPGDATA_TYPE.Custom, 0)
        ' Profile mode (optProfile checked) selects SetProfile, and anything else selects SetAll.
        ' IIf returns Object, so the chosen value is converted to Long here.
        Dim sel As Long = IIf(optProfile.Checked, enmPGDATA_PRGDATATYPE.SetProfile, enmPGDATA_PRGDATATYPE.SetAll)

        If enmPGDATA_TYPE.Custom = chamberType Then
            ' In SetAll mode the checkboxes are restored from the remembered fields. In profile
            ' mode (the Else branch) every alarm box is cleared and the table is disabled, but the
            ' fields keep their values, so switching back to SetAll brings the earlier choices
            ' back.
            If sel = enmPGDATA_PRGDATATYPE.SetAll Then
                ' FuncCheck is restored first because the table enabling at the end of this branch
                ' reads chk_FuncCheck.Checked, not the field.
                chk_FuncCheck.Checked = FuncCheck
                chk_WarnTempMin.Checked = WarnTempMin
                chk_WarnTempMax.Checked = WarnTempMax
                chk_WarnDevTempMin.Checked = WarnDevTempMin
                chk_WarnDevTempMax.Checked = WarnDevTempMax

                ' Humidity alarms are restored only while the humidity section itself is checked.
                ' Otherwise its four boxes are cleared so no alarm is requested for an unused
                ' channel. The pressure and wall-temperature blocks below follow the same rule.
                If chk_Humi.Checked Then
                    chk_WarnHumiMin.Checked = WarnHumiMin
                    chk_WarnHumiMax.Checked = WarnHumiMax
                    chk_WarnDevHumiMin.Checked = WarnDevHumiMin
                    chk_WarnDevHumiMax.Checked = WarnDevHumiMax
                Else
                    chk_WarnHumiMin.Checked = False
                    chk_WarnHumiMax.Checked = False
                    chk_WarnDevHumiMin.Checked = False
                    chk_WarnDevHumiMax.Checked = False
                End If

                If chk_Press.Checked Then
                    chk_WarnPressMin.Checked = WarnPressMin
                    chk_WarnPressMax.Checked = WarnPressMax
                    chk_WarnDevPressMin.Checked = WarnDevPressMin
                    chk_WarnDevPressMax.Checked = WarnDevPressMax
                Else
                    chk_WarnPressMin.Checked = False
                    chk_WarnPressMax.Checked = False
                    chk_WarnDevPressMin.Checked = False
                    chk_WarnDevPressMax.Checked = False
                End If

                If chk_WallTemp.Checked Then
                    chk_WarnWallTempMin.Checked = WarnWallTempMin
                    chk_WarnWallTempMax.Checked = WarnWallTempMax
                    chk_WarnDevWallTempMin.Checked = WarnDevWallTempMin
                    chk_WarnDevWallTempMax.Checked = WarnDevWallTempMax
                Else
                    chk_WarnWallTempMin.Checked = False
                    chk_WarnWallTempMax.Checked = False
                    chk_WarnDevWallTempMin.Checked = False
                    chk_WarnDevWallTempMax.Checked = False
                End If

                ' The detection table is usable only while the function check is on. Its
                ' checkboxes keep their states while the table is disabled.
                If chk_FuncCheck.Checked Then
                    tbl_WarnDetect.Enabled = True
                Else
                    tbl_WarnDetect.Enabled = False
                End If
            Else
                chk_FuncCheck.Checked = False
                chk_WarnTempMin.Checked = False
                chk_WarnTempMax.Checked = False
                chk_WarnDevTempMin.Checked = False
                chk_WarnDevTempMax.Checked = False
                chk_WarnHumiMin.Checked = False
                chk_WarnHumiMax.Checked = False
                chk_WarnDevHumiMin.Checked = False
                chk_WarnDevHumiMax.Checked = False
                chk_WarnPressMin.Checked = False
                chk_WarnPressMax.Checked = False
                chk_WarnDevPressMin.Checked = False
                chk_WarnDevPressMax.Checked = False
                chk_WarnWallTempMin.Checked = False
                chk_WarnWallTempMax.Checked = False
                chk_WarnDevWallTempMin.Checked = False
                chk_WarnDevWallTempMax.Checked = False
                tbl_WarnDetect.Enabled = False
            End If
        End If

    End Sub


    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     ‹@‹”Œ˜”@FrmInit_KeyDown()
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    '''     Enter“ü—Í‚ÅOKƒ{ƒ^ƒ“‘€ì‚ª“®‚­‚æ‚¤‚É‚·‚é(ƒJƒXƒ^ƒ€Œn‚¾‚¯?)
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub FrmInit_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Pressing Enter anywhere in the form behaves like clicking OK. cmd_Ok_Click receives the
        ' form as sender and Nothing as its event arguments.
        If e.KeyCode = Keys.Enter Then
            Dim ctl As Control = ActiveControl

            ' Enter‚ª‰Ÿ‚³‚ê‚½‚ç•K—v‚È‚ç‚Î¡‚Ì’l‚ğŠm’è
            If TypeOf ctl Is NumericUpDown Then
                ' Calling the Leave handler first commits a value still being typed into the
                ' focused spinner, so OK does not read a stale value. Nothing is passed as
                ' EventArgs, so that handler must not rely on e.
                Call NumericUpDown_Leave(ctl, Nothing)
            End If

            ' OK!
            Call cmd_Ok_Click(sender, Nothing)
        End If
    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     ‹@”\Œ˜”@changeCheckBox()
    ''' </summary>
    ''' <param name="target"></param>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub changeCheckBox(ByVal target As Integer)

        ' target selects the section: 2 is humidity, 3 is pressure and 4 is wall temperature, and
        ' any other value changes nothing. work holds g_PrgInit.PrgInit, whose stored limits fill
        ' the spinners when a section is enabled; this method only reads it.
        Dim work As PRG_Init = g_PrgInit.PrgInit

        ' Œ»İ‚Ìƒvƒƒtƒ@ƒCƒ‹İ’è
        Dim sel As Long = IIf(optProfile.Checked, _
                                        enmPGDATA_PRGDATATYPE.SetProfile, enmPGDATA_PRGDATATYPE.SetAll)

        ' ‰ÂO@Šm“_
        If target = 2 Then
            ' A section is disabled when its own checkbox is off or when profile mode is selected,
            ' so profile mode disables it whatever the checkbox says.
            If chk_Humi.Checked = False OrElse sel = enmPGDATA_PRGDATATYPE.SetProfile Then

                ' ”ñŠˆ«‰»
                Grb_Humi.Enabled = False
                ' Blanking Text clears what the spinner displays while it is disabled; the stored
                ' limits in work are left unchanged.
                NUD_HumiMax.Text = ""
                NUD_HumiMin.Text = ""
                NUD_HumiWarnMax.Text = ""
                NUD_HumiWarnMin.Text = ""
                lblWarnHumi.Enabled = False

                'Šm“_
                chk_WarnHumiMin.Enabled = False
                chk_WarnHumiMax.Enabled = False
                chk_WarnDevHumiMin.Enabled = False
                chk_WarnDevHumiMax.Enabled = False
                ' Setting Checked from code does not raise the Click handlers, so the remembered
                ' Warn fields survive here and are restored when the section is enabled again.
                chk_WarnHumiMin.Checked = False
                chk_WarnHumiMax.Checked = False
                chk_WarnDevHumiMin.Checked = False
                chk_WarnDevHumiMax.Checked = False

            Else

                ' ƒmƒ‚ƒmƒ‚
                Grb_Humi.Enabled = True
                ' Humidity limits are shown through GetRoundDownVal with the humidity format from
                ' the header, so the stored integers are displayed in that format.
                NUD_HumiMax.Text = GetRoundDownVal(work.lngHumiMax, PgmData.HedDBInf.lngHumiFormat)
                NUD_HumiMin.Text = GetRoundDownVal(work.lngHumiMin, PgmData.HedDBInf.lngHumiFormat)
                NUD_HumiWarnMax.Text = GetRoundDownVal(work.lngWarnHumiMax, PgmData.HedDBInf.lngHumiFormat)
                NUD_HumiWarnMin.Text = GetRoundDownVal(work.lngWarnHumiMin, PgmData.HedDBInf.lngHumiFormat)
                lblWarnHumi.Enabled = True
                'Šm“_
                chk_WarnHumiMin.Enabled = True
                chk_WarnHumiMax.Enabled = True
                chk_WarnDevHumiMin.Enabled = True
                chk_WarnDevHumiMax.Enabled = True
                ' Reading the Warn fields returns the boxes to the user's last choices, because
                ' the disabling branch above cleared only the boxes.
                chk_WarnHumiMin.Checked = WarnHumiMin
                chk_WarnHumiMax.Checked = WarnHumiMax
                chk_WarnDevHumiMin.Checked = WarnDevHumiMin
                chk_WarnDevHumiMax.Checked = WarnDevHumiMax

            End If
        End If

        ' ˜ABˆ«ˆ³Šm“_
        If target = 3 Then
            ' Pressure follows the same enable rule as humidity: its own checkbox must be on and
            ' profile mode must be off.
            If chk_Press.Checked = False OrElse sel = enmPGDATA_PRGDATATYPE.SetProfile Then

                ' ”ñŠˆ«‰»
                Grb_Press.Enabled = False
                NUD_PressMax.Text = ""
                NUD_PressMin.Text = ""
                NUD_PressWarnMax.Text = ""
                NUD_PressWarnMin.Text = ""
                lblWarnPress.Enabled = False
                'Šm“_
                chk_WarnPressMin.Enabled = False
                chk_WarnPressMax.Enabled = False
                chk_WarnDevPressMin.Enabled = False
                chk_WarnDevPressMax.Enabled = False
                chk_WarnPressMin.Checked = False
                chk_WarnPressMax.Checked = False
                chk_WarnDevPressMin.Checked = False
                chk_WarnDevPressMax.Checked = False

            Else

                ' ‰Â“®
                Grb_Press.Enabled = True
                ' When both stored pressure limits round down to 0, they are treated as unset and
                ' defaults are shown: GetPressMax for the max and 0 for the min. Otherwise the
                ' stored values are shown.
                If GetRoundDownVal(work.lngPressMax, PgmData.HedDBInf.lngTempFormat) = 0 And _
                   GetRoundDownVal(work.lngPressMin, PgmData.HedDBInf.lngTempFormat) = 0 Then
                    NUD_PressMax.Text = GetPressMax()
                    NUD_PressMin.Text = 1
                    NUD_PressMin.Text = 0
                Else
                    ' The stored pressure values go into Text as they are, without passing through
                    ' GetRoundDownVal as the humidity values do.
                    NUD_PressMax.Text = work.lngPressMax
                    NUD_PressMin.Text = work.lngPressMin
                End If
                ' The warning pair uses the same zero-pair rule, with GetWarnPressMax as the
                ' default maximum and 0 as the minimum.
                If GetRoundDownVal(work.lngWarnPressMax, PgmData.HedDBInf.lngTempFormat) = 0 And _
                  GetRoundDownVal(work.lngWarnPressMin, PgmData.HedDBInf.lngTempFormat) = 0 Then
                    NUD_PressWarnMax.Text = GetWarnPressMax()
                    NUD_PressWarnMin.Text = 0
                Else
                    NUD_PressWarnMax.Text = work.lngWarnPressMax
                    NUD_PressWarnMin.Text = work.lngWarnPressMin
                End If
                ' Only for the CHAMBER_B chamber are the pressure warning limits also written into
                ' slot 6 of the index tables in g_PgmData2, scaled by 1000; for example, a warning
                ' max of 2.5 becomes 2500. Both deviation limits for that slot are fixed at 4000.
                If txt_Chamber.Text = rm.getString("CHAMBER_B") Then
                    ' Convert.ToInt64 rounds the scaled Decimal to the nearest whole number, with
                    ' halves going to the even neighbour. For example, 1.2345 × 1000 = 1234.5 is
                    ' stored as 1234.
                    g_PgmData2.DataIdxInf.lngWarnMax(6) = Convert.ToInt64(NUD_PressWarnMax.Value * 1000)
                    g_PgmData2.DataIdxInf.lngWarnMin(6) = Convert.ToInt64(NUD_PressWarnMin.Value * 1000)
                    g_PgmData2.DataIdxInf.lngWarnDevMax(6) = 4000
                    g_PgmData2.DataIdxInf.lngWarnDevMin(6) = 4000
                End If

                lblWarnPress.Enabled = True
                'Šm“_
                chk_WarnPressMin.Enabled = True
                chk_WarnPressMax.Enabled = True
                chk_WarnDevPressMin.Enabled = True
                chk_WarnDevPressMax.Enabled = True
                chk_WarnPressMin.Checked = WarnPressMin
                chk_WarnPressMax.Checked = WarnPressMax
                chk_WarnDevPressMin.Checked = WarnDevPressMin
                chk_WarnDevPressMax.Checked = WarnDevPressMax

            End If
        End If

        ' Ç“àÁ”\–hŽ~‘[’uİ’è
        If target = 4 Then
            ' Wall temperature follows the same enable rule as humidity and pressure.
            If chk_WallTemp.Checked = False OrElse sel = enmPGDATA_PRGDATATYPE.SetProfile Then

                ' ”ñŠˆ«‰»
                Grb_WallTemp.Enabled = False
                NUD_WallTempMax.Text = ""
                NUD_WallTempMin.Text = ""
                NUD_WallTempWarnMax.Text = ""
                NUD_WallTempWarnMin.Text = ""
                lblWarnWallTemp.Enabled = False
                'Šm“_
                chk_WarnWallTempMin.Enabled = False
                chk_WarnWallTempMax.Enabled = False
                chk_WarnDevWallTempMin.Enabled = False
                chk_WarnDevWallTempMax.Enabled = False
                chk_WarnWallTempMin.Checked = False
                chk_WarnWallTempMax.Checked = False
                chk_WarnDevWallTempMin.Checked = False
                chk_WarnDevWallTempMax.Checked = False

            Else

                ' –Ä‰Œ§İ’è
                Grb_WallTemp.Enabled = True
                ' Zero-pair wall-temperature limits fall back to 800 and -100, and the warning
                ' pair falls back to 810 and -110. Each default warning limit therefore sits 10
                ' outside its range.
                If GetRoundDownVal(work.lngWallTempMax, PgmData.HedDBInf.lngTempFormat) = 0 And _
                   GetRoundDownVal(work.lngWallTempMin, PgmData.HedDBInf.lngTempFormat) = 0 Then
                    NUD_WallTempMax.Text = 800
                    NUD_WallTempMin.Text = -100
                Else
                    NUD_WallTempMax.Text = work.lngWallTempMax
                    NUD_WallTempMin.Text = work.lngWallTempMin
                End If
                If GetRoundDownVal(work.lngWarnWallTempMax, PgmData.HedDBInf.lngTempFormat) = 0 And _
                   GetRoundDownVal(work.lngWarnWallTempMin, PgmData.HedDBInf.lngTempFormat) = 0 Then
                    NUD_WallTempWarnMax.Text = 810
                    NUD_WallTempWarnMin.Text = -110
                Else
                    NUD_WallTempWarnMax.Text = work.lngWarnWallTempMax
                    NUD_WallTempWarnMin.Text = work.lngWarnWallTempMin
                End If
                lblWarnWallTemp.Enabled = True
                'Šm“_
                chk_WarnWallTempMin.Enabled = True
                chk_WarnWallTempMax.Enabled = True
                chk_WarnDevWallTempMin.Enabled = True
                chk_WarnDevWallTempMax.Enabled = True
                chk_WarnWallTempMin.Checked = WarnWallTempMin
                chk_WarnWallTempMax.Checked = WarnWallTempMax
                chk_WarnDevWallTempMin.Checked = WarnDevWallTempMin
                chk_WarnDevWallTempMax.Checked = WarnDevWallTempMax

            End If
        End If

        work = Nothing

    End Sub


    ''' ********************************************************************************
    ''' <summary>
    '''     â“®”\@NumericUpDown_Enter()
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' ********************************************************************************
    Private Sub NumericUpDown_Enter(sender As Object, e As EventArgs)
        ' No Handles clause binds this method, so it runs only for spinners attached to it with
        ' AddHandler. The cast throws InvalidCastException if any other control type raises the
        ' event.
        Dim tmp As NumericUpDown = CType(sender, NumericUpDown)

        ' WarnStr remembers the last spinner entered, so re-entering the same spinner shows no
        ' message. If focus enters another spinner and then returns, the message appears again; a
        ' warning spinner counts here even though it shows nothing.
        If WarnStr = tmp.Name Then Exit Sub
        WarnStr = tmp.Name

        Dim st As Integer
        st = 0
        ' Upper-range spinners map to 1 and lower-range spinners map to 2. Warning spinners and
        ' any other controls leave st at 0 and show no message.
        Select Case tmp.Name
            Case NUD_TempMax.Name : st = 1
            Case NUD_TempMin.Name : st = 2
            Case NUD_HumiMax.Name : st = 1
            Case NUD_HumiMin.Name : st = 2
            Case NUD_PressMax.Name : st = 1
            Case NUD_PressMin.Name : st = 2
            Case NUD_WallTempMax.Name : st = 1
            Case NUD_WallTempMin.Name : st = 2
        End Select
        If st = 1 Then
            MessageBox.Show(rm.getString("T_CHANGE_UPPER"), rm.getString("RANGE"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        ElseIf st = 2 Then
            MessageBox.Show(rm.getString("T_CHANGE_LOWER"), rm.getString("RANGE"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If
        ' The mouse event is sent through the Win32Api wrapper every time a new spinner is
        ' entered, whether or not a message box was shown.
        Call Win32Api.mouse_event(4, 0, 0, 0, 0)

    End Sub

    ''' ********************************************************************************
    ''' <summary>
    '''     â“®”\@NumericUpDown_ValueChanged()
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' ********************************************************************************
    Private Sub NumericUpDown_ValueChanged(sender As Object, e As EventArgs)

        ' Each branch moves the bounds of the partner spinners rather than the value of the
        ' sender. This keeps each max at least 10 above its min, each warning max at or above the
        ' range max, and each warning min at or below the range min.
        Dim tmp As NumericUpDown = CType(sender, NumericUpDown)

        Select Case tmp.Name

            Case NUD_TempMax.Name
                ' Example: setting TempMax to 50 gives TempMin.Maximum 40 and TempWarnMax.Minimum
                ' 50. If TempMin currently holds more than 40, NumericUpDown clamps it to 40. That
                ' raises ValueChanged for TempMin, which sets TempMax.Minimum to 50.
                NUD_TempMin.Maximum = NUD_TempMax.Value - 10
                NUD_TempWarnMax.Minimum = NUD_TempMax.Value

            Case NUD_TempMin.Name
                ' Mirror case: TempMin set to 20 makes TempMax.Minimum 30 and TempWarnMin.Maximum
                ' 20.
                NUD_TempMax.Minimum = NUD_TempMin.Value + 10
                NUD_TempWarnMin.Maximum = NUD_TempMin.Value

            Case NUD_HumiMax.Name
                ' Humidity, pressure and wall temperature use the same gap of 10 in each spinner's
                ' own units, whatever its decimal places.
                NUD_HumiMin.Maximum = NUD_HumiMax.Value - 10
                NUD_HumiWarnMax.Minimum = NUD_HumiMax.Value

            Case NUD_HumiMin.Name
                NUD_HumiMax.Minimum = NUD_HumiMin.Value + 10
                NUD_HumiWarnMin.Maximum = NUD_HumiMin.Value

            Case NUD_PressMax.Name
                NUD_PressMin.Maximum = NUD_PressMax.Value - 10
                NUD_PressWarnMax.Minimum = NUD_PressMax.Value

            Case NUD_PressMin.Name
                NUD_PressMax.Minimum = NUD_PressMin.Value + 10
                NUD_PressWarnMin.Maximum = NUD_PressMin.Value

            Case NUD_WallTempMax.Name
                NUD_WallTempMin.Maximum = NUD_WallTempMax.Value - 10
                NUD_WallTempWarnMax.Minimum = NUD_WallTempMax.Value

            Case NUD_WallTempMin.Name
                NUD_WallTempMax.Minimum = NUD_WallTempMin.Value + 10
                NUD_WallTempWarnMin.Maximum = NUD_WallTempMin.Value

        End Select

    End Sub


#Region "µ±¸ÝŽÀsŒ˜”""

    ''' ********************************************************************************
    ''' <summary>
    '''     ‹@”\@chk_FuncCheck_Click()
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' ********************************************************************************
    Private Sub chk_FuncCheck_Click(sender As Object, e As EventArgs) Handles chk_FuncCheck.Click
        ' Click is raised by user clicks, not when code sets Checked. These fields therefore
        ' record only the user's choices, which setAlarmDetecteion and changeCheckBox read back
        ' later.
        FuncCheck = chk_FuncCheck.Checked
    End Sub

    Private Sub chk_WarnTempMax_Click(sender As Object, e As EventArgs) Handles chk_WarnTempMax.Click
        WarnTempMax = chk_WarnTempMax.Checked
    End Sub

    Private Sub chk_WarnTempMin_Click(sender As Object, e As EventArgs) Handles chk_WarnTempMin.Click
        WarnTempMin = chk_WarnTempMin.Checked
    End Sub

    Private Sub chk_WarnHumiMax_Click(sender As Object, e As EventArgs) Handles chk_WarnHumiMax.Click
        WarnHumiMax = chk_WarnHumiMax.Checked
    End Sub

    Private Sub chk_WarnHumiMin_Click(sender As Object, e As EventArgs) Handles chk_WarnHumiMin.Click
        WarnHumiMin = chk_WarnHumiMin.Checked
    End Sub

    Private Sub chk_WarnPressMax_Click(sender As Object, e As EventArgs) Handles chk_WarnPressMax.Click
        WarnPressMax = chk_WarnPressMax.Checked
    End Sub

    Private Sub chk_WarnPressMin_Click(sender As Object, e As EventArgs) Handles chk_WarnPressMin.Click
        WarnPressMin = chk_WarnPressMin.Checked
    End Sub

    Private Sub chk_WarnWallTempMax_Click(sender As Object, e As EventArgs) Handles chk_WarnWallTempMax.Click
        WarnWallTempMax = chk_WarnWallTempMax.Checked
    End Sub

    Private Sub chk_WarnWallTempMin_Click(sender As Object, e As EventArgs) Handles chk_WarnWallTempMin.Click
        WarnWallTempMin = chk_WarnWallTempMin.Checked
    End Sub

    ''' <summary>
    ''' The deviation handlers follow the same pattern for the Dev fields, which setAlarmDetecteion
    ''' and changeCheckBox restore along with the limit fields.
    ''' </summary>
    Private Sub chk_WarnDevTempMax_Click(sender As Object, e As EventArgs) Handles chk_WarnDevTempMax.Click
        WarnDevTempMax = chk_WarnDevTempMax.Checked
    End Sub

    Private Sub chk_WarnDevTempMin_Click(sender As Object, e As EventArgs) Handles chk_WarnDevTempMin.Click
        WarnDevTempMin = chk_WarnDevTempMin.Checked
    End Sub

    Private Sub chk_WarnDevHumiMax_Click(sender As Object, e As EventArgs) Handles chk_WarnDevHumiMax.Click
        WarnDevHumiMax = chk_WarnDevHumiMax.Checked
    End Sub

    Private Sub chk_WarnDevHumiMin_Click(sender As Object, e As EventArgs) Handles chk_WarnDevHumiMin.Click
        WarnDevHumiMin = chk_WarnDevHumiMin.Checked
    End Sub

    Private Sub chk_WarnDevPressMax_Click(sender As Object, e As EventArgs) Handles chk_WarnDevPressMax.Click
        WarnDevPressMax = chk_WarnDevPressMax.Checked
    End Sub

    Private Sub chk_WarnDevPressMin_Click(sender As Object, e As EventArgs) Handles chk_WarnDevPressMin.Click
        WarnDevPressMin = chk_WarnDevPressMin.Checked
    End Sub


    Private Sub chk_WarnDevWallTempMax_Click(sender As Object, e As EventArgs) Handles chk_WarnDevWallTempMax.Click
        WarnDevWallTempMax = chk_WarnDevWallTempMax.Checked
    End Sub

    Private Sub chk_WarnDevWallTempMin_Click(sender As Object, e As EventArgs) Handles chk_WarnDevWallTempMin.Click
        WarnDevWallTempMin = chk_WarnDevWallTempMin.Checked
    End Sub
#End Region


    Private Sub Grb_ChamberType_Enter(sender As Object, e As EventArgs) Handles Grb_ChamberType.Enter
    End Sub

    Private Sub Grb_ChamberType_Click(sender As Object, e As EventArgs) Handles Grb_ChamberType.Click
    End Sub


    Private Sub cmb_Ref_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Ref.SelectedIndexChanged

    End Sub


    Private Sub cmd_ChangeType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmd_ChangeType.SelectedIndexChanged
    End Sub

    Private Sub cmd_ChangeType_Click(sender As Object, e As EventArgs) Handles cmd_ChangeType.Click
    End Sub

    Private Sub cmd_ChangeType_TabIndexChanged(sender As Object, e As EventArgs) Handles cmd_ChangeType.TabIndexChanged
    End Sub

    Private Sub cmd_ChangeType_TextChanged(sender As Object, e As EventArgs) Handles cmd_ChangeType.TextChanged
        ' The data type is captured from the profile option at the moment the text changes, before
        ' any dialog, and is passed to ChangePrgDataType.
        Dim sel As Long = IIf(optProfile.Checked, _
                                        enmPGDATA_PRGDATATYPE.SetProfile, enmPGDATA_PRGDATATYPE.SetAll)
        Dim changed As Boolean
        ' In effect, changed is true when ChkInitChange reports a change, or when both
        ' FrmEdit.GetBleChagePrg and g_PgmData1.blnPgmSave are true. The switch goes ahead only
        ' when changed is false.
        If (ChkInitChange()) Then
            changed = True
        ElseIf (Not FrmEdit.GetBleChagePrg() OrElse Not g_PgmData1.blnPgmSave) Then
            '•ÏX‚È‚µ
            changed = False
        Else
            '•ÏX‚ ‚è
            changed = True
        End If

        If changed Then
            ' When changes exist, a message is shown and the method returns. The chamber label is
            ' not reset and nothing is switched.
            MessageBox.Show(MsgStrAdjustment(rm.getString("T_CHANGE_CHANBER3")), _
                            rm.getString("SET_TI"), MessageBoxButtons.OK, MessageBoxIcon.Question, _
                            MessageBoxDefaultButton.Button2)
            Return
        End If

        ' Cancel is the default button, so pressing Enter in this dialog declines. Declining
        ' resets the label to CHAMBER_A.
        If MessageBox.Show(rm.getString("T_CHANGE_CHANBER1") & vbCrLf & rm.getString("T_CHANGE_CHANBER2"), _
                           rm.getString("SET_TI"), MessageBoxButtons.OKCancel, MessageBoxIcon.Question, _
                           MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
            txt_Chamber.Text = rm.getString("CHAMBER_A")
            Return
        Else
            ' —LŒø‰»
            If cmd_ChangeType.SelectedIndex = 1 Then
                ' Index 1 selects CHAMBER_B. The pressure spinners take the temperature format's
                ' decimal places, program data named by g_PgmData1 is loaded into FrmEditCustom,
                ' and the data is converted with type code 3.
                txt_Chamber.Text = rm.getString("CHAMBER_B")
                ' Disabling the combo makes the switch one-way for this dialog; the same happens
                ' in the other two branches.
                cmd_ChangeType.Enabled = False
                NUD_PressMax.DecimalPlaces = PgmData.HedDBInf.lngTempFormat
                NUD_PressMin.DecimalPlaces = PgmData.HedDBInf.lngTempFormat
                NUD_PressWarnMax.DecimalPlaces = PgmData.HedDBInf.lngTempFormat
                NUD_PressWarnMin.DecimalPlaces = PgmData.HedDBInf.lngTempFormat
                Call FrmEditCustom.Load_PRGDATA(g_PgmData1.strPgmNameFull, False)

                Call ChangePrgDataType(sel, 3, -1)

            ElseIf cmd_ChangeType.SelectedIndex = 2 Then
                txt_Chamber.Text = rm.getString("CHAMBER_C")
                cmd_ChangeType.Enabled = False
                ' Index 2 loads through FrmEditTri using the name in g_PgmData3 and converts with
                ' code 4. Index 3 uses FrmEdit with the same name and converts with code 5.
                Call FrmEditTri.Load_PRGDATA(g_PgmData3.strPgmNameFull, False)

                Call ChangePrgDataType(sel, 4, -1)

            ElseIf cmd_ChangeType.SelectedIndex = 3 Then
                txt_Chamber.Text = rm.getString("CHAMBER_D")
                cmd_ChangeType.Enabled = False
                Call FrmEdit.Load_PRGDATA(g_PgmData3.strPgmNameFull, False)

                Call ChangePrgDataType(sel, 5, -1)

            End If
            ' changeType is set after OK even when SelectedIndex is none of 1 to 3; in that case
            ' nothing else was changed.
            changeType = True

        End If
    End Sub

End Class
