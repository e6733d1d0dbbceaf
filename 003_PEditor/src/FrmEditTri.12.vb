Namespace EditTri
Partial Public Class FrmEditTri
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' 圧力上限変更
    ''' </summary>
    Private Sub NUD_GPressMax_ValueChanged(sender As Object, e As EventArgs)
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
                NUD_GPressMax.Value = NUD_GPressMin.Value + 10
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub



    Private Sub cmd_Left_Click(sender As Object, e As EventArgs)
        Try
            If intGraphTopStep <= 0 Then
                Exit Sub
            Else
                intGraphTopStep -= 1
            End If
            ListMove(intGraphTopStep + 1)


        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cmd_Right_Click(sender As Object, e As EventArgs)
        Try
            ' The top step goes no higher than 99 minus the step count, e.g. 92 with 7 steps.
            If intGraphTopStep >= 99 - intGraphStepCount Then
                Exit Sub
            Else
                intGraphTopStep += 1
            End If
            ListMove(intGraphTopStep + 1)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cmd_LeftP_Click(sender As Object, e As EventArgs)
        Try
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

    Private Sub cmd_RightP_Click(sender As Object, e As EventArgs)
        Try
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

    Private Sub cmd_GOK_Click(sender As Object, e As EventArgs)
        Try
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

End Class
End Namespace
