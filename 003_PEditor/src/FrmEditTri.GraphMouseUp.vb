' Handles mouse releases on the graph picture box. It clears the overlay, turns the pointer
' position into a time and data value, drops clicks outside the plot area, and passes the click to
' the handler for the current editing mode, chosen by left or right button. After each accepted
' click it copies the second point's value into the first point (unless that point is flagged),
' calls SumDataNot, repaints, and resets which mode buttons are enabled. The scroll buttons move
' the shared visible time window in g_GEI.GJTime, and mouse-leave blanks the overlay and readouts.
' State is shared through the globals g_GEI, g_GD and g_PrgInit.
Namespace EditTri
Partial Public Class FrmEditTri
    Inherits System.Windows.Forms.Form

    Private Sub Pic_GE_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Pic_GE.MouseUp
        Try
            ' Returning here also leaves int_SelStep unchanged, unlike the other exits below.
            If g_GEI.int_Mode = 0 Then   'Modeが選択されていなかったら戻る
                Exit Sub
            End If

            ' Wipes whatever was drawn through AutoGraphics and refreshes the box before the click
            ' is processed.
            Dim g As System.Drawing.Graphics = AutoGraphics(Pic_GE)
            g.Clear(Color.Transparent)
            Pic_GE.Refresh()

            ' These are the plot-area limits in pixels; a click whose recomputed coordinates fall
            ' outside them is ignored.
            Dim X_Min As Long = 50
            Dim X_Max As Long = 800
            Dim Y_Min As Integer = 20
            Dim Y_Max As Integer = 320

            Dim blexy As Boolean = False

            ' マウスの位置から時間とデーター値を算出
            Dim selTime As Single, graphTime As Long
            Dim selData As Single, graphData As Integer
            Dim selStep As Long
            ' int_SelStep is 1-based and only counts when positive, so GetSelTime gets a 0-based
            ' step, e.g. int_SelStep 3 gives selStep 2; every other case passes -1.
            If g_GEI.int_Mode = enmMode.ModeTime AndAlso g_GEI.int_SelStep > 0 Then
                selStep = g_GEI.int_SelStep - 1
                selTime = GetSelTime(e.X, selStep)
            Else
                selTime = GetSelTime(e.X, -1)
            End If
            ' The range check below uses coordinates rebuilt from the selected time and data
            ' values, not the raw e.X and e.Y.
            selData = GetSelData(e.Y, g_GEI.int_Kind)
            graphTime = GetGraphTime(selTime)
            graphData = GetGraphData(selData, g_GEI.int_Kind)
            ' 範囲外なら終了
            If graphTime < X_Min Or graphTime > X_Max OrElse graphData < Y_Min Or graphData > Y_Max Then
                g_GEI.int_SelStep = -1
                Exit Sub
            End If

            ' 左ボタン・右ボタン別に処理
            If e.Button = MouseButtons.Left Then         '左クリック

                Select Case g_GEI.int_Mode
                    Case enmMode.ModeAdd    '追加なら
                        blexy = Sub_Mode_Add(e)       '追加
                        ' After an add succeeds, if SelDot finds a point at the click, the editor
                        ' switches to move mode and swaps the highlighted Cmd_GS button, which is
                        ' indexed by mode.
                        If blexy AndAlso SelDot(e) > 0 Then
                            Cmd_GS(g_GEI.int_Mode).BackColor = SystemColors.Control
                            g_GEI.int_Mode = enmMode.ModeMove
                            Cmd_GS(g_GEI.int_Mode).BackColor = Color.Yellow
                        End If
                    Case enmMode.ModeMove   '移動なら
                        blexy = Sub_Mode_Move(e)       '移動
                    Case enmMode.ModeTime
                        ' Time mode uses the same left-click handler as move mode.
                        blexy = Sub_Mode_Move(e)        '時間指定
                    Case enmMode.ModeDel    '削除なら
                        blexy = Sub_Mode_Del(e)    '削除  
                    ' The Incl, Not, Info and Rate handlers return nothing here, so blexy stays
                    ' False for those modes.
                    Case enmMode.ModeIncl  'インターバルなら
                        Sub_Mode_Incl(e) ' インターバル

                    Case enmMode.ModeNot    '保留なら
                        Sub_Mode_Not(e)    '保留  

                    Case enmMode.ModeInfo    '情報なら
                        Sub_Mode_Info_Scr(e)    '情報  

                    Case enmMode.ModeRate    'レートなら
                        ' Rate editing is skipped when the humidity curve is the active kind.
                        If g_GEI.int_Kind <> enmKind.kindHumi Then    '湿度の時以外
                            sub_Mode_Rate_Scr(e)    'レート  
                        End If

                End Select
            ElseIf e.Button = MouseButtons.Right Then   '右クリック
                ' On a right click, Add, Move and Time use the _Scr variants; Del, Incl and Not do
                ' nothing.
                Select Case g_GEI.int_Mode
                    Case enmMode.ModeAdd    '追加なら
                        blexy = Sub_Mode_Add_Scr(e)       '追加
                    Case enmMode.ModeMove   '移動なら
                        blexy = Sub_Mode_Move_Scr(e)       '移動
                    Case enmMode.ModeTime   '時間指定
                        blexy = Sub_Mode_Move_Scr(e)       '移動
                    Case enmMode.ModeInfo     '情報なら
                        Sub_Mode_Info_Scr(e)    '情報
                    Case enmMode.ModeRate     'レートなら
                        If g_GEI.int_Kind <> enmKind.kindHumi Then    '湿度の時以外
                            sub_Mode_Rate_Scr(e)    'レート
                        End If

                End Select

            End If
            ' Any handler that reports True clears g_bleCntAreaPaintFlag.
            If blexy Then
                g_bleCntAreaPaintFlag = False '矩形
            End If

            '初期値より、最初のデータを後ろのに合わせておく
            With g_GD(g_GEI.int_Kind)
                ' Reads GDI(1) whenever intCnt > 0; e.g. if GDI(1).sngData is 25, an unflagged
                ' GDI(0) also becomes 25.
                If .GDI(0).bleNot = False AndAlso .intCnt > 0 Then
                    .GDI(0).sngData = .GDI(1).sngData
                End If
            End With
            '保留を加算する
            SumDataNot()
            '画面の更新

            GE_PaintStab(Pic_GE)
            '開始データの設定

            Cmd_GS_Enabled()
            ' The step selection is cleared after every processed click, so the next click in time
            ' mode starts with none.
            g_GEI.int_SelStep = -1
        Catch ex As Exception
            ' Errors are shown to the user and not rethrown, so one bad click does not close the
            ' form.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Runs when the pointer leaves the graph.
    ''' </summary>
    Private Sub Pic_GE_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pic_GE.MouseLeave

        Dim g As System.Drawing.Graphics = AutoGraphics(Pic_GE)
        g.Clear(Color.Transparent)
        Pic_GE.Refresh()

        ' Hides the summed-time readout until the pointer is on the graph again.
        lbl_SumTimeG.Visible = False
        txt_SumTimeG.Visible = False

        ' 表示データも空白に戻す
        ClearNowTimeInfo()

    End Sub

    ''' <summary>
    ''' Sets which mode, scroll and undo buttons are enabled from the point count of the active
    ''' kind, and drops a mode whose button becomes unusable.
    ''' </summary>
    Private Sub Cmd_GS_Enabled()
        Try
            '----------------湿度あるなし-----------
            Rab_Humi.Enabled = (g_PrgInit.PrgInit.lngHumi = 1)


            ' A kind holds at most 99 points: at 99 or more, Add is disabled and an active add
            ' mode falls back to ModeNoSel.
            If g_GD(g_GEI.int_Kind).intCnt > 0 Then    'データがあれば
                Cmd_GS(enmMode.ModeMove).Enabled = True    '移動
                If g_GD(g_GEI.int_Kind).intCnt < 99 Then
                    Cmd_GS(enmMode.ModeAdd).Enabled = True
                Else
                    Cmd_GS(enmMode.ModeAdd).Enabled = False
                    If g_GEI.int_Mode = enmMode.ModeAdd Then
                        Cmd_GS(enmMode.ModeAdd).BackColor = SystemColors.Control
                        g_GEI.int_Mode = enmMode.ModeNoSel
                    End If

                    'ラベル関連
                    lblCurInf.Visible = False
                    'ラベル関連

                End If
                Cmd_GS(enmMode.ModeAdd).Enabled = g_GD(g_GEI.int_Kind).intCnt < 99
                Cmd_GS(enmMode.ModeDel).Enabled = True '削除
                Cmd_GS(enmMode.ModeIncl).Enabled = True
                Cmd_GS(enmMode.ModeNot).Enabled = True '保留
                Cmd_GS(enmMode.ModeRate).Enabled = True 'レート
                Cmd_GS(enmMode.ModeInfo).Enabled = True '詳細
            Else    'データがなければ
                ' With no points, any selected mode other than Add loses its highlight and is
                ' reset, because its button is about to be disabled; Add stays enabled so the
                ' first point can be placed.
                If g_GEI.int_Mode <> enmMode.ModeAdd AndAlso g_GEI.int_Mode <> 0 Then
                    Cmd_GS(g_GEI.int_Mode).BackColor = SystemColors.Control
                    g_GEI.int_Mode = enmMode.ModeNoSel
                End If

                Cmd_GS(enmMode.ModeMove).Enabled = False   '移動
                Cmd_GS(enmMode.ModeAdd).Enabled = True
                Cmd_GS(enmMode.ModeDel).Enabled = False '削除
                Cmd_GS(enmMode.ModeIncl).Enabled = False
                Cmd_GS(enmMode.ModeNot).Enabled = False '保留
                Cmd_GS(enmMode.ModeInfo).Enabled = False
                Cmd_GS(enmMode.ModeRate).Enabled = False 'レート
                'ラベル関連
                lblCurInf.Visible = False
                'ラベル関連

            End If

            '表示開始時間
            If g_GEI.GJTime.sng_Min <= 0 Then
                ' Both left-scroll buttons are disabled once the window starts at time 0 or
                ' earlier.
                cmd_GE_Left.Enabled = False
                cmd_GE_LeftP.Enabled = False
            Else
                cmd_GE_Left.Enabled = True
                cmd_GE_LeftP.Enabled = True
            End If

            ' Undo is offered only while g_intUndoCount is above zero.
            Cmd_GS(enmMode.ModoUndo).Enabled = g_intUndoCount > 0

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the window left by one full span sng_Scr, clamped at 0, and keeps the width at
    ''' sng_Scr; e.g. Min 30 with Scr 100 goes to -70, is clamped to 0, and Max becomes 100.
    ''' </summary>
    Private Sub cmd_GE_LeftP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_GE_LeftP.Click
        '--------------------------------100分の１ display
        Try
            If g_GEI.GJTime.sng_Min > 0 Then
                g_GEI.GJTime.sng_Min -= g_GEI.GJTime.sng_Scr
                If g_GEI.GJTime.sng_Min < 0 Then g_GEI.GJTime.sng_Min = 0
                g_GEI.GJTime.sng_Max = g_GEI.GJTime.sng_Min + g_GEI.GJTime.sng_Scr
            End If
            GE_PaintStab(Pic_GE)
            Cmd_GS_Enabled()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Moves left by a tenth of the span; e.g. Min 25 with Scr 100 gives Min 15 and Max 115.
    ''' </summary>
    Private Sub cmd_GE_Left_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_GE_Left.Click
        '-------------------------------マイナス１０分表示
        Try
            If g_GEI.GJTime.sng_Min > 0 Then
                g_GEI.GJTime.sng_Min -= (g_GEI.GJTime.sng_Scr / 10)
                If g_GEI.GJTime.sng_Min < 0 Then g_GEI.GJTime.sng_Min = 0
                g_GEI.GJTime.sng_Max = g_GEI.GJTime.sng_Min + g_GEI.GJTime.sng_Scr
            End If
            GE_PaintStab(Pic_GE)
            Cmd_GS_Enabled()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Moves right by one full span with no upper limit; e.g. Min 0 with Scr 100 gives Min 100 and
    ''' Max 200.
    ''' </summary>
    Private Sub cmd_GE_RightP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_GE_RightP.Click
        '------------------------------選択している範囲をもっと右側に表示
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
    ''' Moves right by a tenth of the span, also without an upper limit.
    ''' </summary>
    Private Sub cmd_GE_Right_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_GE_Right.Click
        '-----------------------------選択している範囲を一つ右に表示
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
    ''' The dialog is modal, and the graph is repainted only when it returns OK.
    ''' </summary>
    Private Sub cmd_PgmGraphInit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_PgmGraphInit.Click
        '開始時前の矩形モード表示(ソフト関係)
        Try
            Dim frm As frmPgmGraphInitTri = New frmPgmGraphInitTri
            frm.ShowDialog(Me)
            If frm.DialogResult = DialogResult.OK Then
                GE_PaintStab(Pic_GE)
            End If

            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
            frm.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub


    '概要ラベル追加
    Private Sub ClearNowTimeInfo()

        Me.lblCurInf.Visible = False

        ' Readouts for features enabled in g_PrgInit (flag = 1) show "---", and disabled ones are
        ' set to an empty string so they show nothing.
        Lab_GE_Time.Text = "---"
        Lab_GE_Temp.Text = "---"
        If g_PrgInit.PrgInit.lngHumi = 1 Then
            Lab_GE_Humi.Text = "---"
        Else
            Lab_GE_Humi.Text = ""
        End If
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
        If g_PrgInit.PrgInit.lngWind = 1 Then
            Lab_GE_Wind.Text = "---"
        Else
            Lab_GE_Wind.Text = ""
        End If
        If g_PrgInit.PrgInit.lngRef = 1 Then
            Lab_GE_Ref.Text = "---"
        Else
            Lab_GE_Ref.Text = ""
        End If
        If g_PrgInit.PrgInit.lngHeater = 1 Then
            Lab_GE_Heater.Text = "---"
        Else
            Lab_GE_Heater.Text = ""
        End If
        If g_PrgInit.PrgInit.lngDehu = 1 Then
            Lab_GE_Dehu.Text = "---"
        Else
            Lab_GE_Dehu.Text = ""
        End If
        If g_PrgInit.PrgInit.lngSubHu = 1 Then
            Lab_GE_SubHu.Text = "---"
        Else
            Lab_GE_SubHu.Text = ""
        End If
        If g_PrgInit.PrgInit.lngAutoDrain = 1 Then
            Lab_GE_AutoDrain.Text = "---"
        Else
            Lab_GE_AutoDrain.Text = ""
        End If
        If g_PrgInit.PrgInit.lngCngRate = 1 Then
            Lab_GE_CngRate.Text = "---"
        Else
            Lab_GE_CngRate.Text = ""
        End If
        ' The TS readout is reset only when strTS is set and is not the OFF text; otherwise its
        ' current text is left unchanged.
        If g_PrgInit.PrgInit.strTS <> "" AndAlso g_PrgInit.PrgInit.strTS <> rm.getString("OFF_F") Then
            Lab_GE_TS.Text = "---"
        End If
        If g_PrgInit.PrgInit.lngPress = 1 Then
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


#Region "印刷"


    ''' <summary>
    ''' 印刷
    ''' </summary>
    Private Sub cmd_Print_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cmd_Print.Click
        Try
            ' The print job looks for an A4 paper size that the printer reports.
            Dim PkSizeKind As System.Drawing.Printing.PaperKind = System.Drawing.Printing.PaperKind.A4 'A4
            Dim Psize As System.Drawing.Printing.PaperSize

            ' Margins are in hundredths of an inch and are set on the printer settings' default
            ' page, not on the document's DefaultPageSettings.
            With PrintDocument1.PrinterSettings.DefaultPageSettings.Margins
                '用紙の印字範囲（下限値）
                'Default printer Margin 25/100
                .Left = 25
                .Top = 25
                .Right = 25
                .Bottom = 25
            End With

            ' If the printer lists no A4 size, the paper size stays at the printer default, and
            ' Landscape is not set in this loop.
            For Each Psize In PrintDocument1.PrinterSettings.PaperSizes
                If Psize.Kind = PkSizeKind Then
                    PrintDocument1.DefaultPageSettings.PaperSize = Psize
                    '印刷の向き
                    PrintDocument1.DefaultPageSettings.Landscape = True    'false - 縦, True- 横長
                End If
            Next Psize

            PrintDialog1.Document = PrintDocument1
            PrintDialog1.AllowSomePages = False
            PrintDialog1.AllowPrintToFile = False

            ' Printing stops before the dialog appears when DrawGraphCheck returns False.
            If DrawGraphCheck() = False Then Exit Sub

            If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then

                ' PrintMode is set and landscape is set again before Print(), so the job is
                ' landscape even when no A4 match was found.
                PrintMode = enmPrintMode.PRINT_LIST
                PrintDocument1.DefaultPageSettings.Landscape = True    'false - 縦, True- 横長

                PrintDocument1.Print()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub

#End Region
End Class
End Namespace
