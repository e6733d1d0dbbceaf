' Drives the graph-edit toolbar and the print command on the edit form. The four scroll handlers
' move the shared visible time window in g_GEI.GJTime (sng_Min, sng_Max, sng_Scr), redraw Pic_GE
' through GE_PaintStab, then call Cmd_GS_Enabled so button states follow the new window and the
' point count in g_GD for the current kind. Cmd_GS_Enabled can also drop g_GEI.int_Mode back to
' ModeNoSel when the selected command no longer applies, restoring that button's colour.
' ClearNowTimeInfo blanks the current-position labels, showing "---" only for features switched on
' in g_PrgInit.Prginit. Printing selects A4 landscape with 25 margins, checks DrawGraphCheck, then
' prints in PRINT_LIST mode.
Partial Public Class FrmEdit
    Inherits System.Windows.Forms.Form

#Region " g_GEI Ctrol enabled "

    ''' <summary>
    ''' Recomputes which Cmd_GS buttons are usable from the point count of the current kind. With
    ''' points present the edit buttons turn on and button 5 stays on only below 99. With none,
    ''' button 5 is the only one of these left on. Button 7 is only ever disabled here, never
    ''' enabled.
    ''' </summary>
    Private Sub Cmd_GS_Enabled()
        Try
            Dim bolFlg As Boolean
            ' The humidity radio button follows the lngHumi flag; any value other than 1 disables
            ' it.
            bolFlg = (g_PrgInit.Prginit.lngHumi = 1)
            Me.Rab_Humi.Enabled = bolFlg

            If g_GD(g_GEI.int_Kind).intCnt > 0 Then
                Cmd_GS(1).Enabled = True

                ' At 99 or more points, button 5 is disabled and an active add mode is cancelled
                ' with its colour reset. For example, a count of 98 keeps it enabled and 99
                ' disables it.
                If g_GD(g_GEI.int_Kind).intCnt < 99 Then
                    Cmd_GS(5).Enabled = True
                Else
                    Cmd_GS(5).Enabled = False
                    If g_GEI.int_Mode = enmMode.ModeAdd Then
                        Cmd_GS(5).BackColor = SystemColors.Control
                        g_GEI.int_Mode = enmMode.ModeNoSel
                    End If
                    Me.lblCurInf.Visible = False
                End If

                Cmd_GS(5).Enabled = (g_GD(g_GEI.int_Kind).intCnt < 99)
                Cmd_GS(6).Enabled = True
                Cmd_GS(2).Enabled = True
                Cmd_GS(3).Enabled = True
                Cmd_GS(4).Enabled = True
            Else
                ' With no points, add mode is kept because button 5 stays enabled. A mode of 0 is
                ' left as is. Any other mode has its colour restored via Cmd_GS(int_Mode), which
                ' relies on mode values matching button indexes.
                If g_GEI.int_Mode <> enmMode.ModeAdd Then
                    If g_GEI.int_Mode = 0 Then
                    Else
                        Cmd_GS(g_GEI.int_Mode).BackColor = SystemColors.Control
                        g_GEI.int_Mode = enmMode.ModeNoSel
                    End If
                End If

                Cmd_GS(1).Enabled = False
                Cmd_GS(5).Enabled = True
                Cmd_GS(6).Enabled = False
                Cmd_GS(2).Enabled = False
                Cmd_GS(3).Enabled = False
                Cmd_GS(7).Enabled = False
                Cmd_GS(4).Enabled = False
                Me.lblCurInf.Visible = False
            End If
            ' Left scrolling is offered only while the window start is above 0; right scrolling
            ' has no upper limit here.
            If g_GEI.GJTime.sng_Min <= 0 Then
                Me.cmd_GE_Left.Enabled = False
                Me.cmd_GE_LeftP.Enabled = False
            Else
                Me.cmd_GE_Left.Enabled = True
                Me.cmd_GE_LeftP.Enabled = True
            End If
            ' Button 8 is enabled only while g_intUndoCount is positive.
            Cmd_GS(8).Enabled = (g_intUndoCount > 0)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Pages left by a full window width while keeping the width constant and clamping the start at
    ''' 0. For example, Min 30 and Scr 50 give Min 0 and Max 50. When already at 0 nothing moves,
    ''' but the graph still repaints.
    ''' </summary>
    Private Sub cmd_GE_LeftP_Click( _
                ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles cmd_GE_LeftP.Click

        Try
            If g_GEI.GJTime.sng_Min <= 0 Then
            Else
                g_GEI.GJTime.sng_Min -= g_GEI.GJTime.sng_Scr
                If g_GEI.GJTime.sng_Min < 0 Then
                    g_GEI.GJTime.sng_Min = 0
                End If
                g_GEI.GJTime.sng_Max = g_GEI.GJTime.sng_Min + g_GEI.GJTime.sng_Scr
            End If

            GE_PaintStab(Pic_GE)
            Cmd_GS_Enabled()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub

    ''' <summary>
    ''' Steps left by one tenth of the width: Min 30 and Scr 50 give Min 25 and Max 75, while Min 3
    ''' clamps to Min 0 and Max 50.
    ''' </summary>
    Private Sub cmd_GE_Left_Click( _
                ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles cmd_GE_Left.Click

        Try
            If g_GEI.GJTime.sng_Min <= 0 Then
            Else
                g_GEI.GJTime.sng_Min -= (g_GEI.GJTime.sng_Scr / 10)
                If g_GEI.GJTime.sng_Min < 0 Then
                    g_GEI.GJTime.sng_Min = 0
                End If
                g_GEI.GJTime.sng_Max = g_GEI.GJTime.sng_Min + g_GEI.GJTime.sng_Scr
            End If

            GE_PaintStab(Pic_GE)
            Cmd_GS_Enabled()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub

    ''' <summary>
    ''' Pages right by a full width with no upper clamp; Min 0 and Scr 50 give Min 50 and Max 100.
    ''' </summary>
    Private Sub cmd_GE_RightP_Click( _
                ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles cmd_GE_RightP.Click

        Try
            g_GEI.GJTime.sng_Min += g_GEI.GJTime.sng_Scr
            g_GEI.GJTime.sng_Max = g_GEI.GJTime.sng_Min + g_GEI.GJTime.sng_Scr
            GE_PaintStab(Pic_GE)
            Cmd_GS_Enabled()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub

    ''' <summary>
    ''' Steps right by a tenth of the width; Min 0 and Scr 50 give Min 5 and Max 55.
    ''' </summary>
    Private Sub cmd_GE_Right_Click( _
                ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles cmd_GE_Right.Click

        Try

            g_GEI.GJTime.sng_Min += (g_GEI.GJTime.sng_Scr / 10)
            g_GEI.GJTime.sng_Max = g_GEI.GJTime.sng_Min + g_GEI.GJTime.sng_Scr
            GE_PaintStab(Pic_GE)
            Cmd_GS_Enabled()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub

    ''' <summary>
    ''' Shows the graph settings dialog modally and redraws the graph only when it returns OK.
    ''' </summary>
    Private Sub cmd_PgmGraphInit_Click( _
                ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles cmd_PgmGraphInit.Click

        Try
            Dim frmPgmGraphInit As New frmPgmGraphInit
            frmPgmGraphInit.ShowDialog(Me)
            If frmPgmGraphInit.DialogResult = DialogResult.OK Then
                GE_PaintStab(Pic_GE)
                '変更データ
            End If
            frmPgmGraphInit.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub

#Region " プリント関係 "

    ''' <summary>
    ''' Resets the current-position readout. Fields that are always present show "---". Optional
    ''' fields show "---" when their Prginit flag is 1 and are emptied otherwise, so disabled
    ''' features read blank.
    ''' </summary>
    Private Sub ClearNowTimeInfo()
        lblCurInf.Visible = False
        Lab_GE_Time.Text = "---"

        Lab_GE_Temp.Text = "---"

        If g_PrgInit.Prginit.lngHumi = 1 Then
            Lab_GE_Humi.Text = "---"
        Else
            Lab_GE_Humi.Text = ""
        End If

        If g_PrgInit.Prginit.lngSample = 1 Then
            Lab_GE_Sample.Text = "---"
            Lab_GE_DevMax.Text = "---"
            Lab_GE_DevMin.Text = "---"
        Else
            Lab_GE_Sample.Text = ""
            Lab_GE_DevMax.Text = ""
            Lab_GE_DevMin.Text = ""
        End If

        Lab_GE_SOAK.Text = "---"

        Lab_GE_Pause.Text = "---"

        If g_PrgInit.Prginit.lngWind = 1 Then
            Lab_GE_Wind.Text = "---"
        Else
            Lab_GE_Wind.Text = ""
        End If

        If g_PrgInit.Prginit.lngRef = 1 Then
            Lab_GE_Ref.Text = "---"
        Else
            Lab_GE_Ref.Text = ""
        End If

        If g_PrgInit.Prginit.lngHeater = 1 Then
            Lab_GE_Heater.Text = "---"
        Else
            Lab_GE_Heater.Text = ""
        End If

        If g_PrgInit.Prginit.lngDehu = 1 Then
            Lab_GE_Dehu.Text = "---"
        Else
            Lab_GE_Dehu.Text = ""
        End If

        If g_PrgInit.Prginit.lngSubHu = 1 Then
            Lab_GE_SubHu.Text = "---"
        Else
            Lab_GE_SubHu.Text = ""
        End If

        If g_PrgInit.Prginit.lngAutoDrain = 1 Then
            Lab_GE_AutoDrain.Text = "---"
        Else
            Lab_GE_AutoDrain.Text = ""
        End If

        ' The TS label changes only when strTS is non-empty and differs from the localized OFF_F
        ' text; otherwise it keeps its previous text.
        If g_PrgInit.Prginit.strTS = "" Then
        Else
            If g_PrgInit.Prginit.strTS <> (rm.getString("OFF_F")) Then
                Lab_GE_TS.Text = "---"
            End If
        End If

        ' A single pressure flag governs all six pressure and inert labels together.
        If g_PrgInit.Prginit.lngPress = 1 Then
            Lab_GE_Press.Text = "---"
            Lab_GE_PressCtrl.Text = "---"
            Lab_GE_Vent.Text = "---"
            Lab_GE_InertCnt.Text = "---"
            Lab_GE_InertMax.Text = "---"
            Lab_GE_InertMin.Text = "---"
        Else
            Lab_GE_Press.Text = ""
            Lab_GE_PressCtrl.Text = ""
            Lab_GE_Vent.Text = ""
            Lab_GE_InertCnt.Text = ""
            Lab_GE_InertMax.Text = ""
            Lab_GE_InertMin.Text = ""
        End If


    End Sub

    ''' <summary>
    ''' Sets up the page before showing the print dialog. A4 is taken from the printer's paper sizes
    ''' in landscape; if no size matches, the existing paper size stays.
    ''' </summary>
    Private Sub cmd_Print_Click( _
                ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles Cmd_Print.Click

        Try

            Dim pkKind As Printing.PaperKind = Printing.PaperKind.A4
            Dim pm As Printing.Margins = PrintDocument1.PrinterSettings.DefaultPageSettings.Margins
            ' Margins are expressed in hundredths of an inch in System.Drawing.Printing.
            pm.Left = 25
            pm.Top = 25
            pm.Right = 25
            pm.Bottom = 25
            Dim ps As Printing.PaperSize
            For Each ps In _
                    PrintDocument1.PrinterSettings.PaperSizes

                If ps.Kind = pkKind Then
                    PrintDocument1.DefaultPageSettings.PaperSize = ps
                    PrintDocument1.DefaultPageSettings.Landscape = True
                End If
            Next
            PrintDialog1.Document = PrintDocument1
            PrintDialog1.AllowSomePages = False
            PrintDialog1.AllowPrintToFile = False

            ' DrawGraphCheck runs after the dialog is configured but before it is shown; if it
            ' returns False, nothing is printed and no dialog appears.
            If DrawGraphCheck() = False Then
                Exit Sub
            End If
            If PrintDialog1.ShowDialog() = DialogResult.OK Then
                ' PrintMode is set before Print() so code reading it during printing sees
                ' PRINT_LIST, and Landscape is applied again right before printing.
                PrintMode = enmPrintMode.PRINT_LIST
                PrintDocument1.DefaultPageSettings.Landscape = True
                PrintDocument1.Print()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub

#End Region

End Class
