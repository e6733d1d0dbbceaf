' Event handlers on the condition-settings part of the form keep the step-count, start-condition,
' warning-limit and graph-range controls consistent, copying their values into g_PgmData2. Most
' handlers end by setting BleChagePrg to True, and several call GraphMove with the shared window
' (intGraphTopStep, intGraphStepCount) so the graph follows the edit. The handlers share two guard
' flags: BleNUDChanged makes the next ValueChanged run skip its work once, and BleLoadChanged
' stops count edits from being written into the data. Each handler catches every exception and
' shows its message in a dialog, so a failed edit never leaves the handler.
Imports Microsoft.VisualBasic.FileSystem
Imports System.IO.Ports

Namespace EditCustom
Partial Public Class FrmEditCustom
	Inherits System.Windows.Forms.Form

#Region "グラフ表示処理"

#End Region

    ''' <summary>
    ''' Keeps the From/To pair ordered with From never above To. Raising To here fires
    ''' NUD_Count2T_ValueChanged, which writes the same pair and recomputes the total time again.
    ''' For example, with To at 5, entering 8 in From moves To to 8 and stores lngFrom = lngTo = 8.
    ''' </summary>
    Private Sub NUD_Count2F_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_Count2F.ValueChanged
        Try
            ' One-shot suppression: code that sets BleNUDChanged to True before changing a value
            ' makes exactly one ValueChanged run clear the flag and skip everything below.
            If BleNUDChanged = True Then
                BleNUDChanged = False
                Exit Sub
            End If


            If NUD_Count2T.Value < NUD_Count2F.Value Then
                NUD_Count2T.Value = NUD_Count2F.Value
            End If

            ' While BleLoadChanged is True, only the display and total time update; entry 1 of
            ' DataIdxInf.Count is left untouched.
            If BleLoadChanged = False Then
                With g_PgmData2.DataIdxInf.Count(1)
                    .lngFrom = NUD_Count2F.Value
                    .lngTo = NUD_Count2T.Value
                End With
            End If

            txt_SumTime.Text = GetSumTime()

            BleChagePrg = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the From handler: lowering To below From drags From down to match, and that change
    ''' re-enters the From handler.
    ''' </summary>
    Private Sub NUD_Count2T_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_Count2T.ValueChanged
        Try
            If BleNUDChanged = True Then
                BleNUDChanged = False
                Exit Sub
            End If

            If NUD_Count2F.Value > NUD_Count2T.Value Then
                NUD_Count2F.Value = NUD_Count2T.Value
            End If

            If BleLoadChanged = False Then
                With g_PgmData2.DataIdxInf.Count(1)
                    .lngFrom = NUD_Count2F.Value
                    .lngTo = NUD_Count2T.Value
                End With
            End If

            txt_SumTime.Text = GetSumTime()
            BleChagePrg = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the selected index as the start-temperature mode, and only index 2 enables the
    ''' numeric box for entry.
    ''' </summary>
    Private Sub cmb_StartTemp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_StartTemp.SelectedIndexChanged
        Try

            g_PgmData2.DataIdxInf.lngStartInfTemp = cmb_StartTemp.SelectedIndex
            If cmb_StartTemp.SelectedIndex <> 2 Then
                NUD_StartTemp.Enabled = False
            Else
                NUD_StartTemp.Enabled = True
            End If

            Dim sngVal As Single
            ' The stored start value is in thousandths: it is divided by 1000, passed through
            ' GetRoundDownVal with lngTempFormat, formatted with strTempFormat and parsed back by
            ' Val. For example, 25500 becomes 25.5 before rounding.
            sngVal = CSng(Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngStart(0) / 1000, g_PgmData2.HedDBInf.lngTempFormat), g_PgmData2.HedDBInf.strTempFormat)))
            ' NumericUpDown throws when Value is set outside Minimum..Maximum, so an out-of-range
            ' stored value leaves the box showing its previous value.
            If NUD_StartTemp.Maximum >= sngVal And sngVal >= NUD_StartTemp.Minimum Then
                NUD_StartTemp.Value = sngVal
                NUD_StartTemp.Text = sngVal.ToString()
            End If

            GraphMove(pic_Graph, intGraphTopStep, intGraphStepCount)
            BleChagePrg = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Reading Value first commits any typed text. Stepping through Maximum and Minimum before
    ''' restoring the value forces Value to change, so the control redraws its text and any
    ''' ValueChanged handlers run, even when the restored value equals the old one. The same pattern
    ''' is used by every Leave handler below.
    ''' </summary>
    Private Sub NUD_StartTemp_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_StartTemp.Leave
        Try
            Dim nud As NumericUpDown = DirectCast(sender, NumericUpDown)

            Dim ValE As Single = nud.Value

            nud.Value = nud.Maximum
            nud.Value = nud.Minimum
            nud.Value = ValE

            GraphMove(pic_Graph, intGraphTopStep, intGraphStepCount)
            BleChagePrg = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing at all unless g_PrgInit.PrgInit.lngHumi is 1, so the humidity mode is neither
    ''' stored nor redrawn in that case.
    ''' </summary>
    Private Sub cmb_StartHumi_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_StartHumi.SelectedIndexChanged
        Try

            If g_PrgInit.PrgInit.lngHumi <> 1 Then Exit Sub

            g_PgmData2.DataIdxInf.lngStartInfHumi = cmb_StartHumi.SelectedIndex
            If cmb_StartHumi.SelectedIndex <> 2 Then
                NUD_StartHumi.Enabled = False
            Else
                NUD_StartHumi.Enabled = True
            End If

            Dim sngVal As Single
            ' Same conversion as the temperature start value, but uses entry 1 of lngStart and the
            ' humidity format settings.
            sngVal = CSng(Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngStart(1) / 1000, g_PgmData2.HedDBInf.lngHumiFormat), g_PgmData2.HedDBInf.strHumiFormat)))
            If NUD_StartHumi.Maximum >= sngVal And sngVal >= NUD_StartHumi.Minimum Then
                NUD_StartHumi.Value = sngVal
                NUD_StartHumi.Text = sngVal.ToString()
            End If

            GraphMove(pic_Graph, intGraphTopStep, intGraphStepCount)
            BleChagePrg = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Same commit-and-refresh sequence as the start-temperature box, followed by a graph refresh.
    ''' </summary>
    Private Sub NUD_StartHumi_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_StartHumi.Leave
        Try
            Dim nud As NumericUpDown = DirectCast(sender, NumericUpDown)

            Dim ValE As Single = nud.Value

            nud.Value = nud.Maximum
            nud.Value = nud.Minimum
            nud.Value = ValE


            GraphMove(pic_Graph, intGraphTopStep, intGraphStepCount)
            BleChagePrg = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' The warning-limit boxes only refresh their value and set BleChagePrg; they neither write
    ''' into g_PgmData2 here nor redraw the graph.
    ''' </summary>
    Private Sub NUD_WarnTempMin_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_WarnTempMin.Leave
        Try
            Dim nud As NumericUpDown = DirectCast(sender, NumericUpDown)

            Dim ValE As Single = nud.Value

            nud.Value = nud.Maximum
            nud.Value = nud.Minimum
            nud.Value = ValE

            BleChagePrg = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Private Sub NUD_WarnTempMax_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_WarnTempMax.Leave
        Try
            Dim nud As NumericUpDown = DirectCast(sender, NumericUpDown)

            Dim ValE As Single = nud.Value

            nud.Value = nud.Maximum
            nud.Value = nud.Minimum
            nud.Value = ValE

            BleChagePrg = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub NUD_WarnHumiMin_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_WarnHumiMin.Leave
        Try
            Dim nud As NumericUpDown = DirectCast(sender, NumericUpDown)

            Dim ValE As Single = nud.Value

            nud.Value = nud.Maximum
            nud.Value = nud.Minimum
            nud.Value = ValE


            BleChagePrg = True
        Catch ex As Exception
			MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Private Sub NUD_WarnHumiMax_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_WarnHumiMax.Leave
        Try
            Dim nud As NumericUpDown = DirectCast(sender, NumericUpDown)

            Dim ValE As Single = nud.Value

            nud.Value = nud.Maximum
            nud.Value = nud.Minimum
            nud.Value = ValE

            BleChagePrg = True

        Catch ex As Exception
			MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub NUD_WarnDevTempMax_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_WarnDevTempMax.Leave
        Try
            Dim nud As NumericUpDown = DirectCast(sender, NumericUpDown)

            Dim ValE As Single = nud.Value

            nud.Value = nud.Maximum
            nud.Value = nud.Minimum
            nud.Value = ValE

            BleChagePrg = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Private Sub NUD_WarnDevTempMin_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_WarnDevTempMin.Leave
        Try
            Dim nud As NumericUpDown = DirectCast(sender, NumericUpDown)

            Dim ValE As Single = nud.Value

            nud.Value = nud.Maximum
            nud.Value = nud.Minimum
            nud.Value = ValE

            BleChagePrg = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the graph's temperature axis at least 10 wide by pulling Min down. For example, with
    ''' Max at 50, entering 45 gives Min 40. That assignment re-raises this event, which then finds
    ''' a gap of 10 and stops.
    ''' </summary>
    Private Sub NUD_GTempMin_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_GTempMin.ValueChanged
        Try
            If BleNUDChanged = True Then
                BleNUDChanged = False
                Exit Sub
            End If

            If (NUD_GTempMax.Value - NUD_GTempMin.Value) < 10 Then
                ' If Max - 10 falls below the control's Minimum, the assignment throws and the
                ' Catch shows the message instead.
                NUD_GTempMin.Value = NUD_GTempMax.Value - 10

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Counterpart of the Min handler: pushes Max up to Min + 10 when the gap is under 10.
    ''' </summary>
    Private Sub NUD_GTempMax_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_GTempMax.ValueChanged
        Try
            If BleNUDChanged = True Then
                BleNUDChanged = False
                Exit Sub
            End If

            If (NUD_GTempMax.Value - NUD_GTempMin.Value) < 10 Then
                NUD_GTempMax.Value = NUD_GTempMin.Value + 10

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Scrolls the graph window one step left. ListMove receives the new top step as a one-based
    ''' number.
    ''' </summary>
    Private Sub cmd_Left_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Left.Click
        Try
            If intGraphTopStep <= 0 Then Exit Sub

            intGraphTopStep -= 1
            ListMove(intGraphTopStep + 1)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Private Sub cmd_Right_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Right.Click
        Try

            ' The top step is capped at 99 - intGraphStepCount. For example, with 10 visible steps
            ' the last allowed top is 89.
            If intGraphTopStep >= (99 - intGraphStepCount) Then Exit Sub

            intGraphTopStep += 1
            ListMove(intGraphTopStep + 1)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Page-scrolls seven steps left, clamping at 0. For example, from top 3 the window goes to 0,
    ''' not -4.
    ''' </summary>
    Private Sub cmd_LeftP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_LeftP.Click
        Try
            If intGraphTopStep <= 0 Then Exit Sub

            intGraphTopStep -= 7
            If intGraphTopStep < 0 Then intGraphTopStep = 0
            ListMove(intGraphTopStep + 1)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Page-scrolls seven steps right, clamped to the same cap as single steps. For example, with
    ''' 10 visible steps, top 85 goes to 89 rather than 92.
    ''' </summary>
    Private Sub cmd_RightP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_RightP.Click
        Try
            If intGraphTopStep >= (99 - intGraphStepCount) Then Exit Sub

            intGraphTopStep += 7
            If intGraphTopStep > (99 - intGraphStepCount) Then intGraphTopStep = (99 - intGraphStepCount)
            ListMove(intGraphTopStep + 1)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the graph range only on this button: the Min/Max boxes are stored as strings
    ''' formatted with strTempFormat, then GraphMove is called with the current window.
    ''' </summary>
    Private Sub cmd_GOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_GOK.Click
        Try
            ' グラフ設定の反映

            g_PgmData2.str_GTempMin = NUD_GTempMin.Value.ToString(g_PgmData2.HedDBInf.strTempFormat)
            g_PgmData2.str_GTempMax = NUD_GTempMax.Value.ToString(g_PgmData2.HedDBInf.strTempFormat)


            GraphMove(pic_Graph, intGraphTopStep, intGraphStepCount)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
End Namespace
