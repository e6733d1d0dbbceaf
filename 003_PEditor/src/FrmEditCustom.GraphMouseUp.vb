' Handles the graph editor's mouse input, scroll buttons, graph settings and print button on the
' custom program form. On mouse-up, the click position is converted to a time and a data value,
' checked against the plot area, and sent to a handler chosen by edit mode and mouse button; then
' the first point is synced, totals are recomputed, the graph is repainted and the buttons are
' refreshed. The scroll buttons move the visible time window in g_GEI.GJTime by a full or tenth
' width. Every path that changes data or the window ends with Cmd_GS_Enabled, which keeps the
' buttons and the current mode consistent with the point count, window start and undo count.
Imports System.Text
Imports System.Drawing.Printing
Imports System.Timers
Imports Microsoft.VisualBasic.ApplicationServices

Namespace EditCustom
Partial Public Class FrmEditCustom
    Inherits System.Windows.Forms.Form

#Region "グラフ編集関連"

    ''' <summary>
    ''' Order matters: it clears the overlay, converts and bounds-checks the click, dispatches by
    ''' button and mode, syncs point 0, recomputes with SumDataNot, repaints, and updates the
    ''' buttons.
    ''' </summary>
    Private Sub Pic_GE_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Pic_GE.MouseUp
        Try
            ' With no edit mode selected, clicks are ignored entirely and g_GEI.int_SelStep is
            ' left unchanged.
            If g_GEI.int_Mode = enmMode.ModeNoSel Then Exit Sub

            Select Case g_GEI.int_Kind
                Case enmKind.kindTemp
                Case Else
            End Select

            'グラフの再描画
            Call AutoGraphics(Pic_GE).Clear(System.Drawing.Color.Transparent)
            ' The overlay is cleared before the edit, so the repaint further down starts from an
            ' empty surface.
            Pic_GE.Refresh()

            Dim lngGraphMin As Long
            Dim lngGraphMax As Long
            Dim intGraphTop As Integer
            Dim intGraphBottom As Integer

            ' Plot-area bounds in picture-box pixels, taken from the graph-area constants; the
            ' time axis is horizontal and the data axis vertical.
            lngGraphMin = gc_sngGA_Left
            lngGraphMax = gc_sngGA_Left + gc_sngGA_Width
            intGraphTop = gc_sngGA_Top
            intGraphBottom = gc_sngGA_Top + gc_sngGA_Height

            Dim bleChk As Boolean = False

            Dim sngTime As Single
            ' Only time mode with a selected step passes that step's index (int_SelStep - 1) to
            ' GetSelTime; every other case passes -1.
            If g_GEI.int_Mode = enmMode.ModeTime Then
                If g_GEI.int_SelStep > 0 Then
                    sngTime = GetSelTime((e.X), g_GEI.int_SelStep - 1)
                Else
                    sngTime = GetSelTime((e.X), -1)
                End If
            Else
                sngTime = GetSelTime((e.X), -1)
            End If


            Dim sngData As Single
            sngData = GetSelData(e.Y, g_GEI.int_Kind)

            Dim lngGraphTime As Long

            ' The time and data values are converted back to graph coordinates so the bounds test
            ' below uses the same pixel space as the plot area.
            lngGraphTime = GetGraphTime(sngTime)

            Dim intGraphData As Integer
            intGraphData = GetGraphData(sngData, g_GEI.int_Kind)

            ' Example: with a left edge of 50 and width 500, a click mapping to x = 560 is
            ' rejected. Rejected clicks still reset the selected step, but skip all editing and
            ' repainting.
            If lngGraphTime < lngGraphMin Or lngGraphTime > lngGraphMax _
                    Or intGraphData < intGraphTop Or intGraphData > intGraphBottom Then
                g_GEI.int_SelStep = -1
                Exit Sub
            End If


            If e.Button = System.Windows.Forms.MouseButtons.Left Then
                Select Case g_GEI.int_Mode
                    Case enmMode.ModeAdd    '曲線追加
                        bleChk = Sub_Mode_Add((e))
                        If bleChk = True Then
                            ' After a successful add, if SelDot finds a point under the cursor,
                            ' the editor switches to move mode. The old mode's button is reset
                            ' before int_Mode changes because Cmd_GS is indexed by the mode value.
                            If SelDot(e) > 0 Then
                                Cmd_GS(g_GEI.int_Mode).BackColor = System.Drawing.SystemColors.Control
                                g_GEI.int_Mode = enmMode.ModeMove
                                Cmd_GS(g_GEI.int_Mode).BackColor = Color.Yellow
                            End If
                        End If

                    Case enmMode.ModeMove, enmMode.ModeTime    '移動
                        bleChk = Sub_Mode_Move((e))

                    Case enmMode.ModeDel    '削除
                        bleChk = Sub_Mode_Del((e))

                    Case enmMode.ModeIncl    '開始
                        ' The start, end and info handlers return no result, so bleChk stays False
                        ' for them and the paint flag below is not touched.
                        Sub_Mode_Incl((e))

                    Case enmMode.ModeNot  '終了
                        Sub_Mode_Not((e))

                    Case enmMode.ModeInfo
                        Sub_Mode_Info_Scr((e))

                End Select

            ElseIf e.Button = System.Windows.Forms.MouseButtons.Right Then
                ''''''''''''マウスの右ボタン押下

                Select Case g_GEI.int_Mode
                    Case enmMode.ModeAdd
                        ' The right button only has handlers for add, move/time and info modes;
                        ' other modes do nothing.
                        bleChk = Sub_Mode_Add_Scr((e))
                    Case enmMode.ModeMove, enmMode.ModeTime
                        bleChk = Sub_Mode_Move_Scr((e))
                    Case enmMode.ModeInfo
                        Sub_Mode_Info_Scr((e))
                    Case Else
                End Select

            End If

            ' Only a successful add, move or delete (left or right button) clears
            ' g_bleCntAreaPaintFlag.
            If bleChk = True Then g_bleCntAreaPaintFlag = False

            With g_GD(g_GEI.int_Kind)
                ' Unless point 0 is marked bleNot, it mirrors point 1's value whenever any points
                ' exist. Example: GDI(1).sngData = 25 makes GDI(0).sngData = 25.
                If .GDI(0).bleNot = False Then
                    If .intCnt > 0 Then
                        .GDI(0).sngData = .GDI(1).sngData
                    End If
                End If
            End With

            Call SumDataNot()

            GE_PaintStab(Pic_GE)
            Call Cmd_GS_Enabled()

            ' The selected step is cleared at the end of every accepted click, so each drag starts
            ' without a selection.
            g_GEI.int_SelStep = -1
            Exit Sub
        Catch ex As Exception
            ' Errors are only reported; any changes made before the exception stay in place.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' When the pointer leaves the graph, the overlay is cleared, the time-total display is hidden
    ''' and the readouts return to "---".
    ''' </summary>
    Private Sub Pic_GE_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Pic_GE.MouseLeave

        AutoGraphics(Pic_GE).Clear(System.Drawing.Color.Transparent)
        Pic_GE.Refresh()
        lbl_SumTimeG.Visible = False
        txt_SumTimeG.Visible = False
        Call ClearNowTimeInfo()

    End Sub

    Private Sub Cmd_GS_Enabled()
        Try
            Dim bleRHUMI As Boolean

            ' The humidity radio button is enabled only when humidity is configured (lngHumi = 1).
            If g_PrgInit.PrgInit.lngHumi = 1 Then
                bleRHUMI = True
            Else
                bleRHUMI = False
            End If


            Rab_Humi.Enabled = bleRHUMI

            ' With at least one point, buttons 1, 2, 3, 4 and 6 are enabled. Button 5 stays
            ' enabled only while intCnt is below 99; at 99 or more, add mode is dropped to no
            ' selection.
            If g_GD(g_GEI.int_Kind).intCnt > 0 Then
                Cmd_GS(1).Enabled = True

                'intCnt<99
                If g_GD(g_GEI.int_Kind).intCnt < 99 Then
                    Cmd_GS(5).Enabled = True
                Else
                    Cmd_GS(5).Enabled = False
                    If g_GEI.int_Mode = enmMode.ModeAdd Then
                        Cmd_GS(5).BackColor = System.Drawing.SystemColors.Control
                        g_GEI.int_Mode = enmMode.ModeNoSel
                    End If
                    lblCurInf.Visible = False
                End If

                If g_GD(g_GEI.int_Kind).intCnt < 99 Then
                    Cmd_GS(5).Enabled = True
                Else
                    Cmd_GS(5).Enabled = False

                End If

                Cmd_GS(6).Enabled = True
                Cmd_GS(2).Enabled = True
                Cmd_GS(3).Enabled = True
                Cmd_GS(4).Enabled = True
            Else
                ' With no points, any mode other than add or no selection is cancelled. Button 5
                ' is left enabled so points can still be added, and button 7 is disabled; this
                ' method never re-enables button 7.
                If g_GEI.int_Mode <> enmMode.ModeAdd Then

                    If g_GEI.int_Mode <> enmMode.ModeNoSel Then
                        Cmd_GS(g_GEI.int_Mode).BackColor = System.Drawing.SystemColors.Control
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
                lblCurInf.Visible = False

            End If

            ' The left scroll buttons are disabled once the window starts at time 0 or earlier.
            If g_GEI.GJTime.sng_Min <= 0 Then
                cmd_GE_Left.Enabled = False
                cmd_GE_LeftP.Enabled = False
            Else
                cmd_GE_Left.Enabled = True
                cmd_GE_LeftP.Enabled = True
            End If

            ' The undo button (index 8) is enabled only while g_intUndoCount is positive.
            Cmd_GS(8).Enabled = g_intUndoCount > 0

            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


    ''' <summary>
    ''' ▼をクリックした場合
    ''' </summary>
    Private Sub cmd_GE_LeftP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_GE_LeftP.Click
        Try

            If g_GEI.GJTime.sng_Min > 0 Then
                ' Scrolls back one full window width, clamped at 0, and Max is recomputed to keep
                ' the width. Example: Min 30, Scr 60 gives Min 0, Max 60.
                g_GEI.GJTime.sng_Min -= g_GEI.GJTime.sng_Scr
                If g_GEI.GJTime.sng_Min < 0 Then
                    g_GEI.GJTime.sng_Min = 0
                End If
                g_GEI.GJTime.sng_Max = g_GEI.GJTime.sng_Min + g_GEI.GJTime.sng_Scr
            End If

            'グラフを再表示
            GE_PaintStab(Pic_GE)

            Call Cmd_GS_Enabled()
            Exit Sub

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' ◀をクリックした時の処理
    ''' </summary>
    Private Sub cmd_GE_Left_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_GE_Left.Click
        Try

            If g_GEI.GJTime.sng_Min > 0 Then
                ' Scrolls back a tenth of the window, clamped at 0. Example: Min 3, Scr 60 gives 3
                ' - 6 = -3, which becomes Min 0, Max 60.
                g_GEI.GJTime.sng_Min -= g_GEI.GJTime.sng_Scr / 10!
                If g_GEI.GJTime.sng_Min < 0 Then
                    g_GEI.GJTime.sng_Min = 0
                End If
                g_GEI.GJTime.sng_Max = g_GEI.GJTime.sng_Min + g_GEI.GJTime.sng_Scr
            End If

            'グラフを再表示
            GE_PaintStab(Pic_GE)

            Call Cmd_GS_Enabled()
            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Private Sub cmd_GE_RightP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_GE_RightP.Click
        Try
            ' Forward scrolling has no upper limit. Example: Min 0, Scr 60 gives Min 60, Max 120.
            g_GEI.GJTime.sng_Min += g_GEI.GJTime.sng_Scr
            g_GEI.GJTime.sng_Max = g_GEI.GJTime.sng_Min + g_GEI.GJTime.sng_Scr
            'グラフを再表示
            GE_PaintStab(Pic_GE)

            Call Cmd_GS_Enabled()
            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cmd_GE_Right_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_GE_Right.Click
        Try
            ' Scrolls forward a tenth of the window. Example: Min 0, Scr 60 gives Min 6, Max 66.
            g_GEI.GJTime.sng_Min += g_GEI.GJTime.sng_Scr / 10
            g_GEI.GJTime.sng_Max = g_GEI.GJTime.sng_Min + g_GEI.GJTime.sng_Scr

            'グラフを再表示
            GE_PaintStab(Pic_GE)

            Call Cmd_GS_Enabled()
            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' グラフ表示設定
    ''' </summary>
    Private Sub cmd_PgmGraphInit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_PgmGraphInit.Click


        Try

            Dim Frmftm As New frmPgmGraphInitCustom()
            ' The settings dialog is modal; the graph is repainted only if it returns OK, and the
            ' dialog is disposed either way.
            Frmftm.ShowDialog(Me)

            If Frmftm.DialogResult = System.Windows.Forms.DialogResult.OK Then
                GE_PaintStab(Pic_GE)
            End If
            Frmftm.Dispose()

            Exit Sub

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' 現在の表示名、変化量を初期状態に
    ''' </summary>
    Private Sub ClearNowTimeInfo()
        'フォーム上
        lblCurInf.Visible = False
        ' Readouts for enabled channels show "---"; disabled channels (flag not equal to 1) are
        ' blanked.
        Lab_GE_Time.Text = "---"
        Lab_GE_Temp.Text = "---"
        If g_PrgInit.PrgInit.lngHumi = 1 Then Lab_GE_Humi.Text = "---" Else Lab_GE_Humi.Text = ""
        If g_PrgInit.PrgInit.lngSample = 1 Then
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


        If g_PrgInit.PrgInit.lngWind = 1 Then Lab_GE_Wind.Text = "---" Else Lab_GE_Wind.Text = ""
        If g_PrgInit.PrgInit.lngRef = 1 Then Lab_GE_Ref.Text = "---" Else Lab_GE_Ref.Text = ""
        If g_PrgInit.PrgInit.lngPress = 1 Then Lab_GE_Press.Text = "---" Else Lab_GE_Press.Text = ""
        If g_PrgInit.PrgInit.lngWallTemp = 1 Then Lab_GE_WallTemp.Text = "---" Else Lab_GE_WallTemp.Text = ""
        ' The TS readout is reset only when a TS value is set and it differs from the OFF_F
        ' resource text; otherwise it keeps its current text.
        If g_PrgInit.PrgInit.strTS <> "" Then
            If g_PrgInit.PrgInit.strTS <> rm.getString("OFF_F") Then
                Lab_GE_TS.Text = "---"
            End If
        End If
    End Sub

    ''' <summary>
    ''' 印刷ボタンクリック時のイベント
    ''' </summary>
    Private Sub cmd_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Print.Click

        Try

            Dim enpPaper As PaperKind

            Dim oPaper As PaperSize
            enpPaper = PaperKind.A4
            'プリンター設定の変更。用紙サイズの設定
            With Me.PrintDocument1.PrinterSettings.DefaultPageSettings.Margins
                ' Margins are in hundredths of an inch, so 25 is a quarter inch on each side.
                .Left = 25 '単位はミリでは無く、１００分の１インチ
                .Top = 25
                .Right = 25
                .Bottom = 25
            End With

            ' Every A4 entry in the printer's paper list is applied and the loop does not stop at
            ' a match, so the last one wins. If there is no A4 entry, the default paper stays and
            ' landscape is only set later.
            For Each oPaper In PrintDocument1.PrinterSettings.PaperSizes

                If oPaper.Kind = enpPaper Then

                    ' 一致したものを設定する

                    PrintDocument1.DefaultPageSettings.PaperSize = oPaper
                    PrintDocument1.DefaultPageSettings.Landscape = True

                End If
            Next oPaper
            PrintDialog1.Document = PrintDocument1
            PrintDialog1.AllowSomePages = False
            PrintDialog1.AllowPrintToFile = False

            ' The page settings above are already applied even if DrawGraphCheck stops the print
            ' before the dialog opens.
            If DrawGraphCheck() = False Then
                Exit Sub
            End If
            If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' PrintMode is set to list printing and landscape is set again immediately before
                ' Print() starts the job.
                PrintMode = enmPrintMode.PRINT_LIST
                ' 印刷実行
                Me.PrintDocument1.DefaultPageSettings.Landscape = True
                Me.PrintDocument1.Print()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region


End Class
End Namespace
