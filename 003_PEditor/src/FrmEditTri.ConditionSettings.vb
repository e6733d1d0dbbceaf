Namespace EditTri
Partial Public Class FrmEditTri
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' 圧力上限変更
    ''' </summary>
    Private Sub NUD_GPressMax_ValueChanged(sender As Object, e As EventArgs) Handles NUD_GPressMax.ValueChanged
        Try
            ' When the flag is set, this change skips the check and clears the flag, so only the
            ' following change is checked again.
            If BleNUDChanged = True Then
                BleNUDChanged = False
                Exit Sub
            End If
            ' Keeps the pressure range at least 10 wide: min 50 and max 55 makes max 60. Setting
            ' Value raises this event again, but the gap is then exactly 10, so it stops.
            If NUD_GPressMax.Value - NUD_GPressMin.Value < 10 Then
                ' When the minimum plus 10 is above NUD_GPressMax.Maximum, this assignment throws
                ' and the message box below shows the error, so the gap is not kept in that case.
                NUD_GPressMax.Value = NUD_GPressMin.Value + 10
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub



    ''' <summary>
    ''' Moves the graph view back one step; at top step 0 the click does nothing. The new top step
    ''' plus one goes to ListMove, the routine the list scroll bar calls with its own value, so top
    ''' step 4 becomes ListMove(5).
    ''' </summary>
    Private Sub cmd_Left_Click(sender As Object, e As EventArgs) Handles cmd_Left.Click
        Try
            If intGraphTopStep <= 0 Then
                Exit Sub
            Else
                intGraphTopStep -= 1
            End If
            ' ListMove is called only after intGraphTopStep has changed; the early Exit Sub skips
            ' it, so nothing is redrawn when the view cannot move.
            ListMove(intGraphTopStep + 1)


        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the graph view forward one step, up to the limit checked below.
    ''' </summary>
    Private Sub cmd_Right_Click(sender As Object, e As EventArgs) Handles cmd_Right.Click
        Try
            ' The top step goes no higher than 99 minus the step count, e.g. 92 with 7 steps.
            If intGraphTopStep >= 99 - intGraphStepCount Then
                Exit Sub
            Else
                intGraphTopStep += 1
            End If
            ' With 7 steps shown, top step 91 becomes 92 and ListMove(93) is called. A later click
            ' then exits at the check above.
            ListMove(intGraphTopStep + 1)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the graph view back a page of 7 steps. The clamp below keeps the top step from going
    ''' under 0.
    ''' </summary>
    Private Sub cmd_LeftP_Click(sender As Object, e As EventArgs) Handles cmd_LeftP.Click
        Try
            ' This test and the clamp after the subtraction do different jobs. The test makes the
            ' click a no-op at 0, and the clamp handles a partial last page.
            If intGraphTopStep <= 0 Then
                Exit Sub
            Else
                ' A page is 7 steps; from top step 3 this gives -4, clamped to 0.
                intGraphTopStep -= 7
                If intGraphTopStep < 0 Then
                    intGraphTopStep = 0
                End If
            End If
            ListMove(intGraphTopStep + 1)


        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the graph view forward a page of 7 steps. It uses the same upper limit as
    ''' cmd_Right_Click.
    ''' </summary>
    Private Sub cmd_RightP_Click(sender As Object, e As EventArgs) Handles cmd_RightP.Click
        Try
            ' At the limit the click does nothing. Below it, the jump may overshoot, and the clamp
            ' that follows pulls it back to the limit.
            If intGraphTopStep >= 99 - intGraphStepCount Then
                Exit Sub
            Else
                ' With 7 steps, top step 90 gives 97, clamped back to 92.
                intGraphTopStep += 7
                If intGraphTopStep > 99 - intGraphStepCount Then
                    intGraphTopStep = 99 - intGraphStepCount
                End If
            End If
            ListMove(intGraphTopStep + 1)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the graph axis limits from the NumericUpDown boxes. They are stored as text
    ''' formatted with the header's format strings.
    ''' </summary>
    Private Sub cmd_GOK_Click(sender As Object, e As EventArgs) Handles cmd_GOK.Click
        Try
            ' The Decimal value is turned into text with the header's temperature format string,
            ' so the stored limit has that format's digits.
            g_PgmData3.str_GTempMin = NUD_GTempMin.Value.ToString(g_PgmData3.HedDBInf.strTempFormat)
            g_PgmData3.str_GTempMax = NUD_GTempMax.Value.ToString(g_PgmData3.HedDBInf.strTempFormat)
            ' Pressure limits are stored only when lngPress is 1; otherwise the old ones stay.
            If g_PrgInit.PrgInit.lngPress = 1 Then
                g_PgmData3.str_GPressMin = NUD_GPressMin.Value.ToString(g_PgmData3.HedDBInf.strPressFormat)
                g_PgmData3.str_GPressMax = NUD_GPressMax.Value.ToString(g_PgmData3.HedDBInf.strPressFormat)
            End If
            ' Redraw at the current position so the new limits show.
            GraphMove(pic_Graph, intGraphTopStep, intGraphStepCount)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' 終了処理変更 (コンボの並びと終了コードの対応は Load_PRGDATA と同じ)
    ''' </summary>
    Private Sub cmb_Exit_Syori_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Exit_Syori.SelectedIndexChanged
        Try
            ' プログラムNoは「次のPG」、構成品番号は「制御」のときだけ変更できる
            NUD_PGMNo.Enabled = (cmb_Exit_Syori.SelectedIndex = 3)
            NUD_ConNo.Enabled = (cmb_Exit_Syori.SelectedIndex = 2)
            ' Both number boxes are reloaded from the stored exit program and component numbers on
            ' every selection change, whether they are enabled or not.
            NUD_PGMNo.Value = g_PgmData3.DataIdxInf.lngExit_PGNo
            NUD_ConNo.Value = g_PgmData3.DataIdxInf.lngExit_ConNo

            ' Each index is mapped to an exit code. For example, index 3 stores 256 and index 6
            ' stores 8. Index 0, index 5, -1 when nothing is selected, and any other index all
            ' store 1.
            Select Case cmb_Exit_Syori.SelectedIndex
                Case 1
                    g_PgmData3.DataIdxInf.lngExit = 2
                Case 2
                    g_PgmData3.DataIdxInf.lngExit = 4
                Case 3
                    g_PgmData3.DataIdxInf.lngExit = 256
                Case 4
                    g_PgmData3.DataIdxInf.lngExit = 8388608
                Case 6
                    g_PgmData3.DataIdxInf.lngExit = 8
                Case Else
                    g_PgmData3.DataIdxInf.lngExit = 1
            End Select
            ' The program is marked modified on every selection change, including a change set
            ' from code.
            SetBleChagePrg(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' サイクルカウント1 設定変更 (0:ON のときだけ回数・範囲を入力できる)
    ''' </summary>
    Private Sub cmb_Count1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Count1.SelectedIndexChanged
        Try
            ' The raw combo index is stored as the count setting, so the item order in cmb_Count1
            ' is the stored code.
            g_PgmData3.DataIdxInf.Count(0).lngCountSet = cmb_Count1.SelectedIndex
            NUD_Count1.Enabled = (cmb_Count1.SelectedIndex = 0)
            NUD_Count1F.Enabled = (cmb_Count1.SelectedIndex = 0)
            NUD_Count1T.Enabled = (cmb_Count1.SelectedIndex = 0)
            ' The total time is recomputed after the setting is stored, so GetSumTime sees the new
            ' value.
            txt_SumTime.Text = GetSumTime()
            SetBleChagePrg(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' サイクルカウント2 設定変更
    ''' </summary>
    Private Sub cmb_Count2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Count2.SelectedIndexChanged
        Try
            g_PgmData3.DataIdxInf.Count(1).lngCountSet = cmb_Count2.SelectedIndex
            NUD_Count2.Enabled = (cmb_Count2.SelectedIndex = 0)
            NUD_Count2F.Enabled = (cmb_Count2.SelectedIndex = 0)
            NUD_Count2T.Enabled = (cmb_Count2.SelectedIndex = 0)
            txt_SumTime.Text = GetSumTime()
            SetBleChagePrg(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' サイクルカウント1 の回数・範囲変更 (範囲は 開始 &lt;= 終了 に保つ)
    ''' </summary>
    Private Sub NUD_Count1_ValueChanged(sender As Object, e As EventArgs) Handles NUD_Count1.ValueChanged, NUD_Count1F.ValueChanged, NUD_Count1T.ValueChanged
        ' One handler serves the count box and both range boxes.
        Try
            ' BleNUDChanged is set by NumericUpDown_Leave to skip one forced change.
            If BleNUDChanged = True Then
                BleNUDChanged = False
                Exit Sub
            End If
            ' The box that was edited keeps its value and the other end of the range follows it.
            If sender Is NUD_Count1F AndAlso NUD_Count1T.Value < NUD_Count1F.Value Then NUD_Count1T.Value = NUD_Count1F.Value
            If sender Is NUD_Count1T AndAlso NUD_Count1F.Value > NUD_Count1T.Value Then NUD_Count1F.Value = NUD_Count1T.Value
            ' While BleLoadChanged is True, the boxes change but Count(0) is left as it is. The
            ' sum time is still recomputed and the program is still marked modified.
            If BleLoadChanged = False Then
                With g_PgmData3.DataIdxInf.Count(0)
                    ' CType rounds a fractional Decimal to the nearest Long, with ties going to
                    ' the even number.
                    .lngCount = CType(NUD_Count1.Value, Long)
                    .lngFrom = CType(NUD_Count1F.Value, Long)
                    .lngTo = CType(NUD_Count1T.Value, Long)
                End With
            End If
            txt_SumTime.Text = GetSumTime()
            SetBleChagePrg(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' サイクルカウント2 の回数・範囲変更
    ''' </summary>
    Private Sub NUD_Count2_ValueChanged(sender As Object, e As EventArgs) Handles NUD_Count2.ValueChanged, NUD_Count2F.ValueChanged, NUD_Count2T.ValueChanged
        Try
            If BleNUDChanged = True Then
                BleNUDChanged = False
                Exit Sub
            End If
            ' Count(1) follows the same rules as Count(0) above, with the same flags.
            If sender Is NUD_Count2F AndAlso NUD_Count2T.Value < NUD_Count2F.Value Then NUD_Count2T.Value = NUD_Count2F.Value
            If sender Is NUD_Count2T AndAlso NUD_Count2F.Value > NUD_Count2T.Value Then NUD_Count2F.Value = NUD_Count2T.Value
            If BleLoadChanged = False Then
                With g_PgmData3.DataIdxInf.Count(1)
                    .lngCount = CType(NUD_Count2.Value, Long)
                    .lngFrom = CType(NUD_Count2F.Value, Long)
                    .lngTo = CType(NUD_Count2T.Value, Long)
                End With
            End If
            txt_SumTime.Text = GetSumTime()
            SetBleChagePrg(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' 開始温度の設定方法変更 (2:任意の値 のときだけ値を入力できる)
    ''' </summary>
    Private Sub cmb_StartTemp_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_StartTemp.SelectedIndexChanged
        Try
            ' The raw combo index is stored, so index 2 is the stored code for a value typed into
            ' NUD_StartTemp.
            g_PgmData3.DataIdxInf.lngStartInfTemp = cmb_StartTemp.SelectedIndex
            NUD_StartTemp.Enabled = (cmb_StartTemp.SelectedIndex = 2)

            ' The stored start value is shown again; a value outside the box's range is skipped.
            Dim ss As Single = Val(Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngStart(OnKnd.Temp) / 1000, g_PgmData3.HedDBInf.lngTempFormat), g_PgmData3.HedDBInf.strTempFormat))
            ' Both bounds are checked before Value is set, because a NumericUpDown throws on a
            ' value outside Minimum and Maximum.
            If NUD_StartTemp.Maximum >= ss And NUD_StartTemp.Minimum <= ss Then
                NUD_StartTemp.Value = ss
                NUD_StartTemp.Text = ss.ToString
            End If

            ' The graph is redrawn with the current top step and step count, so the view does not
            ' scroll.
            GraphMove(pic_Graph, intGraphTopStep, intGraphStepCount)
            SetBleChagePrg(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' 開始湿度の設定方法変更 (湿度ありのときだけ)
    ''' </summary>
    Private Sub cmb_StartHumi_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_StartHumi.SelectedIndexChanged
        Try
            ' Without the humidity option, nothing is stored, the graph is not redrawn and the
            ' program is not marked modified.
            If g_PrgInit.PrgInit.lngHumi <> 1 Then Exit Sub

            g_PgmData3.DataIdxInf.lngStartInfHumi = cmb_StartHumi.SelectedIndex
            NUD_StartHumi.Enabled = (cmb_StartHumi.SelectedIndex = 2)

            ' The conversion is the same as for temperature, but uses the humidity start slot and
            ' the humidity format.
            Dim ss As Single = Val(Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngStart(OnKnd.Humi) / 1000, g_PgmData3.HedDBInf.lngHumiFormat), g_PgmData3.HedDBInf.strHumiFormat))
            If NUD_StartHumi.Maximum >= ss And NUD_StartHumi.Minimum <= ss Then
                NUD_StartHumi.Value = ss
                NUD_StartHumi.Text = ss.ToString
            End If

            GraphMove(pic_Graph, intGraphTopStep, intGraphStepCount)
            SetBleChagePrg(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' 開始圧力の設定方法変更 (圧力使用のときだけ)
    ''' </summary>
    Private Sub cmb_StartPress_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_StartPress.SelectedIndexChanged
        Try
            ' Without the pressure option, the whole change is ignored, as for humidity.
            If g_PrgInit.PrgInit.lngPress <> 1 Then Exit Sub

            g_PgmData3.DataIdxInf.lngStartInfPress = cmb_StartPress.SelectedIndex
            NUD_StartPress.Enabled = (cmb_StartPress.SelectedIndex = 2)

            Dim ss As Single = Val(Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngStart(OnKnd.Press) / 1000, g_PgmData3.HedDBInf.lngPressFormat), g_PgmData3.HedDBInf.strPressFormat))
            If NUD_StartPress.Maximum >= ss And NUD_StartPress.Minimum <= ss Then
                NUD_StartPress.Value = ss
                NUD_StartPress.Text = ss.ToString
            End If

            GraphMove(pic_Graph, intGraphTopStep, intGraphStepCount)
            SetBleChagePrg(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' 開始値の入力確定 (値を確定させてグラフを描き直す)
    ''' </summary>
    Private Sub NUD_Start_Leave(sender As Object, e As EventArgs) Handles NUD_StartTemp.Leave, NUD_StartHumi.Leave, NUD_StartPress.Leave
        Try
            Dim ctl As NumericUpDown = CType(sender, NumericUpDown)
            ' Reading Value commits the typed text. Going through Maximum and Minimum makes the
            ' last assignment a real change, so ValueChanged fires for the committed value.
            Dim ss As Single = Convert.ToSingle(ctl.Value)
            ' With value 30, maximum 100 and minimum -40, the box goes 30 to 100 to -40 to 30.
            ' Every step is a real change, so ValueChanged fires three times and the last one
            ' carries 30.
            ctl.Value = ctl.Maximum
            ctl.Value = ctl.Minimum
            ctl.Value = ss

            ' The redraw comes after the cycle, so the graph uses the committed value.
            GraphMove(pic_Graph, intGraphTopStep, intGraphStepCount)
            SetBleChagePrg(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' 警報・偏差警報の入力確定
    ''' </summary>
    Private Sub NUD_Warn_Leave(sender As Object, e As EventArgs) Handles NUD_WarnTempMax.Leave, NUD_WarnTempMin.Leave, NUD_WarnHumiMax.Leave, NUD_WarnHumiMin.Leave, NUD_WarnDevTempMax.Leave, NUD_WarnDevTempMin.Leave
        ' Six warning and deviation boxes share this handler.
        Try
            Dim ctl As NumericUpDown = CType(sender, NumericUpDown)
            ' Same cycle as the start values; warning limits do not redraw the graph.
            Dim ss As Single = Convert.ToSingle(ctl.Value)
            ctl.Value = ctl.Maximum
            ctl.Value = ctl.Minimum
            ' The Maximum and Minimum cycle ends with the typed value again, so any ValueChanged
            ' handler on these boxes sees it as the last change.
            ctl.Value = ss

            SetBleChagePrg(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cmb_StartTemp_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles cmb_StartTemp.PreviewKeyDown
        ' Shift+Tab goes back to the first row of the list, the reverse of Tab from the list.
        If e.KeyCode = Keys.Tab AndAlso e.Shift Then
            txt_Temp(0).Focus()
            ' Marking Shift+Tab as an input key stops the form's own tab navigation from moving
            ' focus again after the Focus call above.
            e.IsInputKey = True
        End If
    End Sub

End Class
End Namespace
