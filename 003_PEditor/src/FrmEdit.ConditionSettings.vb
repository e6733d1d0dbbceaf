' These handlers keep the condition-setting controls in line with the program data in g_PgmData1
' and refresh whatever depends on them. Count range inputs keep From no greater than To, copy
' their values into DataIdxInf.Count unless BleLoadChanged is set, and then recompute txt_SumTime.
' Start-condition combos store the chosen mode, enable the manual input only for index 2, and
' reload that input from the stored start value. Leave handlers re-assign each value. Graph bounds
' are applied only by cmd_GOK, and the arrow buttons scroll the graph window through
' intGraphTopStep.
Option Explicit On

Partial Public Class FrmEdit
    Inherits System.Windows.Forms.Form

    'ｸﾞﾗﾌ用

    Private Sub NUD_Count1T_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_Count1T.ValueChanged
        Try
            ' A True BleNUDChanged suppresses exactly one run of a ValueChanged handler. The flag
            ' is cleared and nothing is stored or recomputed, so the next change is handled
            ' normally.
            If BleNUDChanged = True Then
                BleNUDChanged = False
                Exit Sub
            End If
            ' Keeps From no greater than To by lowering From. For example, with From 8 and To
            ' changed to 5, From becomes 5. Assigning NUD_Count1F.Value raises that control's own
            ' ValueChanged event.
            If NUD_Count1F.Value > NUD_Count1T.Value Then
                NUD_Count1F.Value = NUD_Count1T.Value
            End If
            ' While BleLoadChanged is True, the control values are not copied into Count(0). The
            ' sum time below is still recomputed.
            If BleLoadChanged = False Then
                With g_PgmData1.DataIdxInf.Count(0)
                    ' Convert.ToInt64 on a Decimal rounds to the nearest whole number, with halves
                    ' going to the even value, so a fractional control value is stored rounded.
                    .lngFrom = Convert.ToInt64(NUD_Count1F.Value)
                    .lngTo = Convert.ToInt64(NUD_Count1T.Value)
                End With
            End If
            ' GetSumTime runs after the store above, so the text reflects the values just written.
            txt_SumTime.Text = GetSumTime()
            Call SetBleChagePrg(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cmb_Count2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Count2.SelectedIndexChanged
        Try
            ' The raw combo index is stored, so reordering the combo items changes the meaning of
            ' the stored value. An empty selection stores -1.
            g_PgmData1.DataIdxInf.Count(1).lngCountSet = cmb_Count2.SelectedIndex
            ' Only index 0 enables the count, from and to inputs for Count(1). Any other index,
            ' including -1, disables all three.
            If cmb_Count2.SelectedIndex <> 0 Then
                NUD_Count2.Enabled = False
                NUD_Count2F.Enabled = False
                NUD_Count2T.Enabled = False
            Else
                NUD_Count2.Enabled = True
                NUD_Count2F.Enabled = True
                NUD_Count2T.Enabled = True
            End If

            txt_SumTime.Text = GetSumTime()
            SetBleChagePrg(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub NUD_Count2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_Count2.ValueChanged
        Try
            If BleNUDChanged = True Then
                BleNUDChanged = False
                Exit Sub
            End If
            ' All three Count(1) fields are written together from the current control values,
            ' whichever of them changed.
            If BleLoadChanged = False Then
                With g_PgmData1.DataIdxInf.Count(1)
                    .lngCount = Convert.ToInt64(NUD_Count2.Value)
                    .lngFrom = Convert.ToInt64(NUD_Count2F.Value)
                    .lngTo = Convert.ToInt64(NUD_Count2T.Value)

                End With
            End If
            txt_SumTime.Text = GetSumTime()
            SetBleChagePrg(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub NUD_Count2F_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_Count2F.ValueChanged
        Try
            If BleNUDChanged = True Then
                BleNUDChanged = False
                Exit Sub
            End If
            ' Mirror of the To handler: raising From pushes To up. For example, with To 3 and From
            ' set to 6, To becomes 6. The nested To handler then stores the same pair before this
            ' one stores it again.
            If NUD_Count2T.Value < NUD_Count2F.Value Then
                NUD_Count2T.Value = NUD_Count2F.Value
            End If

            If BleLoadChanged = False Then
                With g_PgmData1.DataIdxInf.Count(1)
                    .lngFrom = Convert.ToInt64(NUD_Count2F.Value)
                    .lngTo = Convert.ToInt64(NUD_Count2T.Value)
                End With
            End If
            txt_SumTime.Text = GetSumTime()
            SetBleChagePrg(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub NUD_Count2T_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_Count2T.ValueChanged
        Try
            If BleNUDChanged = True Then
                BleNUDChanged = False
                Exit Sub
            End If
            ' Lowering To pulls From down to match, so the stored pair never has From above To.
            If NUD_Count2F.Value > NUD_Count2T.Value Then
                NUD_Count2F.Value = NUD_Count2T.Value
            End If

            If BleLoadChanged = False Then
                With g_PgmData1.DataIdxInf.Count(1)
                    .lngFrom = Convert.ToInt64(NUD_Count2F.Value)
                    .lngTo = Convert.ToInt64(NUD_Count2T.Value)
                End With
            End If
            txt_SumTime.Text = GetSumTime()
            SetBleChagePrg(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cmb_StartTemp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_StartTemp.SelectedIndexChanged
        Try
            ' The selected index is stored as the start mode. Only index 2 enables the manual
            ' start temperature input.
            g_PgmData1.DataIdxInf.lngStartInfTemp = cmb_StartTemp.SelectedIndex
            If cmb_StartTemp.SelectedIndex <> 2 Then
                NUD_StartTemp.Enabled = False
            Else
                NUD_StartTemp.Enabled = True
            End If

            ' The stored start value is divided by 1000, passed through GetRoundDownVal with
            ' lngTempFormat, formatted with strTempFormat, and read back with Val. For example, a
            ' stored 25500 becomes 25.5 before rounding and formatting. Val takes only the leading
            ' number and uses '.' as the decimal separator whatever the culture.
            Dim iVal As Single = Val(Format(GetRoundDownVal(g_PgmData1.DataIdxInf.lngStart(0) / 1000.0R, g_PgmData1.HedDBInf.lngTempFormat), g_PgmData1.HedDBInf.strTempFormat))

            ' The value is loaded only when it lies within the control's Minimum and Maximum,
            ' because an assignment outside that range would throw. Out of range, the control
            ' keeps its previous value.
            If (Convert.ToSingle(NUD_StartTemp.Maximum) >= iVal And iVal >= Convert.ToSingle(NUD_StartTemp.Minimum)) Then
                NUD_StartTemp.Value = iVal
                NUD_StartTemp.Text = iVal.ToString()
            End If

            ' Redraws the graph at the current scroll position and width so the new start mode is
            ' shown.
            GraphMove(pic_Graph, intGraphTopStep, intGraphStepCount)
            SetBleChagePrg(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub NUD_StartTemp_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_StartTemp.Leave
        Try
            ' Every Leave handler below follows this pattern. Reading Value commits any typed text
            ' first. The value then passes through Single, so only about seven significant digits
            ' survive.
            Dim ctl As NumericUpDown = CType(sender, NumericUpDown)

            Dim iVal As Single = Convert.ToSingle(ctl.Value)
            ' Stepping through Maximum and Minimum before restoring the value makes the control
            ' report at least one real change, so ValueChanged fires and the displayed text is
            ' reformatted even when the number itself did not change.
            ctl.Value = ctl.Maximum
            ctl.Value = ctl.Minimum
            ctl.Value = iVal

            ' Start values feed the graph, so the graph is redrawn after the value is normalized.
            GraphMove(pic_Graph, intGraphTopStep, intGraphStepCount)
            SetBleChagePrg(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cmb_StartHumi_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_StartHumi.SelectedIndexChanged
        Try
            ' Humidity settings are used only when lngHumi is 1. Otherwise the selection change is
            ' ignored and nothing is stored or redrawn.
            If g_PrgInit.PrgInit.lngHumi = 1 Then
                g_PgmData1.DataIdxInf.lngStartInfHumi = cmb_StartHumi.SelectedIndex
                If cmb_StartHumi.SelectedIndex <> 2 Then
                    NUD_StartHumi.Enabled = False
                Else
                    NUD_StartHumi.Enabled = True
                End If

                ' Same derivation as the temperature start, using lngStart(1) and the humidity
                ' format settings.
                Dim iVal As Single = Val(Format(GetRoundDownVal(g_PgmData1.DataIdxInf.lngStart(1) / 1000.0R, g_PgmData1.HedDBInf.lngHumiFormat), g_PgmData1.HedDBInf.strHumiFormat))

                If (Convert.ToSingle(NUD_StartHumi.Maximum) >= iVal And iVal >= Convert.ToSingle(NUD_StartHumi.Minimum)) Then
                    NUD_StartHumi.Value = iVal
                    NUD_StartHumi.Text = iVal.ToString()
                End If

                GraphMove(pic_Graph, intGraphTopStep, intGraphStepCount)
                SetBleChagePrg(True)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub NUD_StartHumi_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_StartHumi.Leave
        Try
            Dim ctl As NumericUpDown = CType(sender, NumericUpDown)

            Dim iVal As Single = Convert.ToSingle(ctl.Value)
            ctl.Value = ctl.Maximum
            ctl.Value = ctl.Minimum
            ctl.Value = iVal

            GraphMove(pic_Graph, intGraphTopStep, intGraphStepCount)
            SetBleChagePrg(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' The warning-limit Leave handlers normalize the value and mark the program changed, but they
    ''' do not call GraphMove.
    ''' </summary>
    Private Sub NUD_WarnTempMin_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_WarnTempMin.Leave
        Try
            Dim ctl As NumericUpDown = CType(sender, NumericUpDown)

            Dim iVal As Single = Convert.ToSingle(ctl.Value)
            ctl.Value = ctl.Maximum
            ctl.Value = ctl.Minimum
            ctl.Value = iVal

            SetBleChagePrg(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub NUD_WarnTempMax_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_WarnTempMax.Leave
        Try
            Dim ctl As NumericUpDown = CType(sender, NumericUpDown)

            Dim iVal As Single = Convert.ToSingle(ctl.Value)
            ctl.Value = ctl.Maximum
            ctl.Value = ctl.Minimum
            ctl.Value = iVal

            SetBleChagePrg(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub NUD_WarnHumiMin_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_WarnHumiMin.Leave
        Try
            Dim ctl As NumericUpDown = CType(sender, NumericUpDown)

            Dim iVal As Single = Convert.ToSingle(ctl.Value)
            ctl.Value = ctl.Maximum
            ctl.Value = ctl.Minimum
            ctl.Value = iVal

            SetBleChagePrg(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub NUD_WarnHumiMax_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_WarnHumiMax.Leave
        Try
            Dim ctl As NumericUpDown = CType(sender, NumericUpDown)

            Dim iVal As Single = Convert.ToSingle(ctl.Value)
            ctl.Value = ctl.Maximum
            ctl.Value = ctl.Minimum
            ctl.Value = iVal

            SetBleChagePrg(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub NUD_WarnDevTempMax_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_WarnDevTempMax.Leave
        Try
            Dim ctl As NumericUpDown = CType(sender, NumericUpDown)

            Dim iVal As Single = Convert.ToSingle(ctl.Value)
            ctl.Value = ctl.Maximum
            ctl.Value = ctl.Minimum
            ctl.Value = iVal

            SetBleChagePrg(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cmb_StartPRESS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_StartPress.SelectedIndexChanged
        Try
            ' Pressure settings are used only when lngPress is 1. Otherwise the selection change
            ' has no effect.
            If g_PrgInit.PrgInit.lngPress = 1 Then
                g_PgmData1.DataIdxInf.lngStartInfPress = cmb_StartPress.SelectedIndex
                If cmb_StartPress.SelectedIndex <> 2 Then
                    NUD_StartPress.Enabled = False
                Else
                    NUD_StartPress.Enabled = True
                End If

                ' Same derivation as the temperature start, using lngStart(6) and the pressure
                ' format settings.
                Dim iVal As Single = Val(Format(GetRoundDownVal(g_PgmData1.DataIdxInf.lngStart(6) / 1000.0R, g_PgmData1.HedDBInf.lngPressFormat), g_PgmData1.HedDBInf.strPressFormat))

                If (Convert.ToSingle(NUD_StartPress.Maximum) >= iVal And iVal >= Convert.ToSingle(NUD_StartPress.Minimum)) Then
                    NUD_StartPress.Value = iVal
                    NUD_StartPress.Text = iVal.ToString()
                End If

                GraphMove(pic_Graph, intGraphTopStep, intGraphStepCount)
                SetBleChagePrg(True)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub NUD_StartPRESS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_StartPress.Leave
        Try
            Dim ctl As NumericUpDown = CType(sender, NumericUpDown)

            Dim iVal As Single = Convert.ToSingle(ctl.Value)
            ctl.Value = ctl.Maximum
            ctl.Value = ctl.Minimum
            ctl.Value = iVal

            GraphMove(pic_Graph, intGraphTopStep, intGraphStepCount)
            SetBleChagePrg(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub NUD_WarnDevTempMin_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_WarnDevTempMin.Leave
        Try
            Dim ctl As NumericUpDown = CType(sender, NumericUpDown)

            Dim iVal As Single = Convert.ToSingle(ctl.Value)
            ctl.Value = ctl.Maximum
            ctl.Value = ctl.Minimum
            ctl.Value = iVal

            SetBleChagePrg(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub NUD_WarnDevPressMin_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_WarnDevPressMin.Leave
        Try
            Dim ctl As NumericUpDown = CType(sender, NumericUpDown)

            Dim iVal As Single = Convert.ToSingle(ctl.Value)
            ctl.Value = ctl.Maximum
            ctl.Value = ctl.Minimum
            ctl.Value = iVal

            SetBleChagePrg(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub NUD_WarnDevPressMax_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_WarnDevPressMax.Leave
        Try
            Dim ctl As NumericUpDown = CType(sender, NumericUpDown)

            Dim iVal As Single = Convert.ToSingle(ctl.Value)
            ctl.Value = ctl.Maximum
            ctl.Value = ctl.Minimum
            ctl.Value = iVal

            SetBleChagePrg(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub NUD_GTempMin_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_GTempMin.ValueChanged
        Try
            If BleNUDChanged = True Then
                BleNUDChanged = False
                Exit Sub
            End If
            ' Keeps a gap of at least 10 between the graph bounds by pulling the minimum down. For
            ' example, with Max 50 and Min set to 45, Min becomes 40. This assignment re-enters
            ' the handler, which then sees a gap of exactly 10 and stops. If Max minus 10 is below
            ' the control's Minimum, the assignment throws and the message box is shown.
            If NUD_GTempMax.Value - NUD_GTempMin.Value < 10 Then
                NUD_GTempMin.Value = NUD_GTempMax.Value - 10
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub NUD_GTempMax_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_GTempMax.ValueChanged
        Try
            If BleNUDChanged = True Then
                BleNUDChanged = False
                Exit Sub
            End If
            ' Raising the maximum instead: with Min 30 and Max set to 35, Max becomes 40. These
            ' graph bounds are not stored until cmd_GOK is clicked.
            If NUD_GTempMax.Value - NUD_GTempMin.Value < 10 Then
                NUD_GTempMax.Value = NUD_GTempMin.Value + 10
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub NUD_GPressMin_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_GPressMin.ValueChanged
        Try
            If BleNUDChanged = True Then
                BleNUDChanged = False
                Exit Sub
            End If
            ' Same minimum gap of 10 for the pressure graph bounds, pulling the minimum down.
            If NUD_GPressMax.Value - NUD_GPressMin.Value < 10 Then
                NUD_GPressMin.Value = NUD_GPressMax.Value - 10
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub NUD_GPressMax_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_GPressMax.ValueChanged
        Try
            If BleNUDChanged = True Then
                BleNUDChanged = False
                Exit Sub
            End If
            ' Same gap rule for pressure, pushing the maximum up.
            If NUD_GPressMax.Value - NUD_GPressMin.Value < 10 Then
                NUD_GPressMax.Value = NUD_GPressMin.Value + 10
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cmd_Left_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Left.Click

        Try
            ' intGraphTopStep is the first visible step of the graph and cannot go below 0.
            ' ListMove receives that index plus one.
            If intGraphTopStep <= 0 Then Exit Sub
            intGraphTopStep -= 1
            ListMove(intGraphTopStep + 1)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cmd_Right_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Right.Click
        Try
            ' The top step is capped at 99 minus intGraphStepCount. For example, with 10 visible
            ' steps it stops at 89.
            If intGraphTopStep >= (99 - intGraphStepCount) Then Exit Sub
            intGraphTopStep += 1
            ListMove(intGraphTopStep + 1)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cmd_LeftP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_LeftP.Click
        Try
            If intGraphTopStep <= 0 Then Exit Sub
            ' Pages back by 7 and clamps at 0. For example, a top step of 3 becomes -4 and is then
            ' set to 0.
            intGraphTopStep -= 7
            If intGraphTopStep < 0 Then intGraphTopStep = 0
            ListMove(intGraphTopStep + 1)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cmd_RightP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_RightP.Click
        Try
            If intGraphTopStep >= (99 - intGraphStepCount) Then Exit Sub
            ' Pages forward by 7 with the same cap. For example, with 10 visible steps, a top step
            ' of 85 becomes 92 and is then set to 89.
            intGraphTopStep += 7
            If intGraphTopStep > (99 - intGraphStepCount) Then intGraphTopStep = 99 - intGraphStepCount
            ListMove(intGraphTopStep + 1)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cmd_GOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_GOK.Click
        Try
            ' Graph bounds are stored as text formatted with the data's own temperature and
            ' pressure formats. Pressure bounds are stored only when lngPress is 1, and the graph
            ' is redrawn afterward.
            g_PgmData1.str_GTempMin = NUD_GTempMin.Value.ToString(g_PgmData1.HedDBInf.strTempFormat)
            g_PgmData1.str_GTempMax = NUD_GTempMax.Value.ToString(g_PgmData1.HedDBInf.strTempFormat)
            If g_PrgInit.PrgInit.lngPress = 1 Then
                g_PgmData1.str_GPressMin = NUD_GPressMin.Value.ToString(g_PgmData1.HedDBInf.strPressFormat)
                g_PgmData1.str_GPressMax = NUD_GPressMax.Value.ToString(g_PgmData1.HedDBInf.strPressFormat)
            End If

            GraphMove(pic_Graph, intGraphTopStep, intGraphStepCount)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
