' Runs the graph-edit side of the custom program editor form. MakeGraph builds the graph-operation
' buttons, and the handlers switch into graph edit, track the chosen operation mode and data kind,
' undo, and commit or cancel the edit. State is shared through the globals g_GEI (mode, kind,
' selected step, time scale), g_GD (point lists per kind) and g_GDUndo, so each handler updates
' them before repainting with GE_PaintStab and refreshing button enablement with Cmd_GS_Enabled.
' MakeGraph must run before any handler that indexes Cmd_GS, because it creates those buttons and
' wires them to Cmd_GS_Click. GetSumTime separately totals the step cycle times in g_PgmData2 into
' an hours-and-minutes string, applying the two repeat ranges.
Option Strict Off
Option Explicit On

Namespace EditCustom
Partial Public Class FrmEditCustom
    Inherits System.Windows.Forms.Form



    '2014/12/09,追加(S)
    '----------------------------------------------------------------------------------------------------------------------
    '   機能：グラフ設定用グラフィック取得
    '   引数：picSource    　　 I : グラフィック取得元(PictureBox)
    '   戻値：グラフィックオブジェクト
    '----------------------------------------------------------------------------------------------------------------------
    Private Function AutoGraphics(ByVal picSource As PictureBox) As Graphics

        ' The bitmap is created only when the box has no image, sized to the client area, so later
        ' drawing goes into Image and stays when the control repaints.
        If picSource.Image Is Nothing Then
            picSource.Image = New Bitmap(picSource.ClientRectangle.Width, picSource.ClientRectangle.Height)
        End If
        ' The Graphics object is returned undisposed, so the caller owns it and must dispose it.
        AutoGraphics = Graphics.FromImage(picSource.Image)

    End Function

    '----------------------------------------------------------------------------------------------------------------------
    '   機能：ヌメリックアップダウン用フォーカスが外れたときの処理
    '   引数：sender    　　 I : イベントソース
    '   　　　e　　　　　　 I : イベント引数
    '   戻値：なし
    '----------------------------------------------------------------------------------------------------------------------
    Private Sub NumericUpDown_Leave(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            Dim objNUD As NumericUpDown
            Dim intVal As Integer

            ' A sender that is not a NumericUpDown makes this cast throw, and the Catch shows the
            ' message.
            objNUD = CType(sender, NumericUpDown)

            ' The current value is kept (CInt drops any fraction) before being pushed to both
            ' limits and back.
            intVal = CInt(objNUD.Value)

            ' Moving Value to Maximum, then Minimum, then back makes Value change at least once
            ' even when intVal equals a limit. Handlers tied to value changes therefore run again
            ' for the final value.
            BleNUDChanged = True
            objNUD.Value = objNUD.Maximum
            BleNUDChanged = True
            objNUD.Value = objNUD.Minimum

            objNUD.Value = intVal

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    '2014/12/09,追加(E)

    '2014/09/05,追加(S)
    '----------------------------------------------------------------------------------------------------------------------
    '   機能：工程サイクル時間合計取得
    '   引数：なし
    '   戻値：サイクル時間合計
    '----------------------------------------------------------------------------------------------------------------------
    Private Function GetSumTime() As String

        Try

            Dim i                As Integer
            Dim strCycleTime     As String
            Dim lngCycleTime(99) As Long
            Dim lngSumTime       As Long
            Dim arrCount(6)      As Integer
            Dim intMax           As Integer

            intMax = 0

            ' Slots 1-3 hold the first block's count, start step and end step, and slots 4-6 hold
            ' the same for the second block; slot 0 is unused.
            arrCount(1) = CInt(NUD_Count1.Value)
            arrCount(2) = CInt(NUD_Count1F.Value)
            arrCount(3) = CInt(NUD_Count1T.Value)
            arrCount(4) = CInt(NUD_Count2.Value)
            arrCount(5) = CInt(NUD_Count2F.Value)
            arrCount(6) = CInt(NUD_Count2T.Value)

            ' Choosing index 1 in either combo zeroes that block's count, so the block counts as
            ' off for every check below.
            If (cmb_Count1.SelectedIndex = 1) Then
                arrCount(1) = 0
            End If


            If (cmb_Count2.SelectedIndex = 1) Then
                arrCount(4) = 0
            End If


            ' Finds the last step, searching down from 99, whose columns 1 and 7 are both filled.
            ' intMax stays 0 when none is found, which skips the parse loop.
            For i = 99 To 1 Step -1
                If (g_PgmData2.str_Data(i, 1) <> "") And (g_PgmData2.str_Data(i, 7) <> "") Then
                    intMax = i
                    Exit For
                End If
            Next


            'メモリー、リピート"なし"の場合
            If ((cmb_Count1.SelectedIndex = 0) And (arrCount(1) = 0)) Or ((cmb_Count2.SelectedIndex = 0) And (arrCount(4) = 0)) Then

                ' The resource string SUM is returned instead of a total whenever either block is
                ' at combo index 0 with a zero count.
                GetSumTime = rm.getString("SUM")
                Exit Function
            End If

            'メモリー、リピート"あり"の場合
            If ((cmb_Count1.SelectedIndex = 0) And (arrCount(2) = 0)) Or ((cmb_Count2.SelectedIndex = 0) And (arrCount(5) = 0)) Then

                ' The same early return applies when a block at combo index 0 has a start step of
                ' 0.
                GetSumTime = rm.getString("SUM")
                Exit Function
            End If

            ' With both blocks active, ranges that partly overlap are refused. For example, 5..10
            ' and 7..12 fail because 7 lies strictly inside 5..10 while 12 lies outside it.
            If (arrCount(1) > 0) And (arrCount(4) > 0) Then

                If (((arrCount(5) > arrCount(2) And arrCount(5) < arrCount(3))) And (arrCount(6) < arrCount(2) Or arrCount(6) > arrCount(3))) Then
                    GetSumTime = rm.getString("SUM")
                    Exit Function
                ElseIf (((arrCount(6) > arrCount(2) And arrCount(6) < arrCount(3))) And (arrCount(5) < arrCount(2) Or arrCount(5) > arrCount(3))) Then
                    GetSumTime = rm.getString("SUM")
                    Exit Function
                End If

                ' Ranges that meet end to start are refused unless one of them is a single step.
                ' For example, 5..10 and 10..15 return SUM, while 5..10 and 10..10 pass.
                If ((arrCount(2) = arrCount(6) Or arrCount(3) = arrCount(5)) And (Not (arrCount(2) = arrCount(3) Or arrCount(5) = arrCount(6)))) Then
                    GetSumTime = rm.getString("SUM")
                    Exit Function
                End If

            End If


            For i = 1 To intMax
                ' When lngPress is 1, any step whose column 5 equals the INERT resource string
                ' adds 0 and its time is not parsed.
                If (g_PrgInit.PrgInit.lngPress = 1) Then
                    'インターロック中は合計時間にいれない
                    If g_PgmData2.str_Data(i, 5) = rm.getString("INERT") Then
                        lngCycleTime(i) = 0
                        Continue For
                    End If
                End If

                ' Column 7 holds the step time as H…H, one separator, MM, one separator, SS. The
                ' hour width is the digit count of lngTimeMax_Hour, and the separator characters
                ' are never checked.
                strCycleTime = g_PgmData2.str_Data(i, 7)

                ' An empty time anywhere in 1..intMax abandons the total and returns SUM.
                If strCycleTime = "" Then
                    GetSumTime = rm.getString("SUM")
                    Exit Function
                Else
                    ' For example, with lngTimeMax_Hour = 999 the hour width is 3, so "012:30:15"
                    ' gives 12*3600 + 30*60 + 15 = 45015 seconds.
                    lngCycleTime(i) = (CLng(strCycleTime.Substring(0, g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString.Length)) * 3600) + _
                                  (CLng(strCycleTime.Substring(g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2)) * 60) + _
                                  CLng(strCycleTime.Substring(g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2))
                End If

            Next


            'メモリー、リピートあり
            If arrCount(1) > 0 Then

                ' Each step in the range is multiplied by count + 1, one pass plus the repeats: a
                ' 600 s step with count 2 becomes 1800. A step inside both ranges is multiplied
                ' twice. A range outside 0..99 throws, and the Catch returns NAS.
                For i = arrCount(2) To arrCount(3)
                    lngCycleTime(i) = lngCycleTime(i) * (arrCount(1) + 1)
                Next

            End If

            If arrCount(4) > 0 Then
                For i = arrCount(5) To arrCount(6)
                    lngCycleTime(i) = lngCycleTime(i) * (arrCount(4) + 1)
                Next
            End If

            lngSumTime = 0

            ' Slots above intMax were never set and add 0.
            For i = 1 To 99
                lngSumTime = lngSumTime + lngCycleTime(i)
            Next

            ' A zero total returns NAS and also resets the stored lng_SumTime.
            If lngSumTime = 0 Then
                GetSumTime = rm.getString("NAS")
                g_PgmData2.lng_SumTime = 0
            Else
                ' Leftover seconds are dropped: 45015 s shows 12 hours and 30 minutes. The exact
                ' total in seconds is kept in lng_SumTime.
                GetSumTime = (lngSumTime \ 3600) & " " & rm.getString("HOUR") & _
                             " " & Format((lngSumTime Mod 3600) \ 60, "00") & _
                             " " & rm.getString("MIN")
                g_PgmData2.lng_SumTime = lngSumTime

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' After an exception, lng_SumTime keeps whatever value it had before.
            GetSumTime = rm.getString("NAS")
        End Try

    End Function
    '2014/09/05,追加(E)

    '2014/12/19,追加
    '----------------------------------------------------------------------------------------------------------------------
    '   機能：グラフエディット画面の設定
    '   引数：なし
    '   戻値：なし
    '----------------------------------------------------------------------------------------------------------------------
    Private Sub MakeGraph()

        Try

            Dim arrHeight(8)    As Long
            Dim arrTitle(8)     As String
            Dim intOffSet       As Integer
            Dim i               As Integer

            'トグルボタンの設置
            intOffSet = 40
            ' The Top values are pixel offsets inside grb_GraphShori, and the first six are
            ' shifted down by intOffSet. For example, &H41 + 40 = 105.
            arrHeight(1) = &H41 + intOffSet     '上移動
            arrTitle(1) = rm.getString("MOVE")
            arrHeight(2) = &H56 + intOffSet     '詳細
            arrTitle(2) = rm.getString("TIMEEDIT")
            arrHeight(3) = &H71 + intOffSet     '傾き
            arrTitle(3) = rm.getString("SLOPEUM")
            arrHeight(4) = &H8C + intOffSet     '詳細
            arrTitle(4) = rm.getString("DETAIL")
            arrHeight(5) = &HA7 + intOffSet     '追加
            arrTitle(5) = rm.getString("ADD")
            arrHeight(6) = &HBC + intOffSet     '削除
            arrTitle(6) = rm.getString("DEL")
            ' Slot 8 uses a fixed top (&H104 = 260) with no offset. Slot 7 is given no height or
            ' title and is hidden after the loop.
            arrHeight(8) = &H104 '始点終点再セット
            arrTitle(8) = rm.getString("RESTORE")

            For i = 1 To 8   '2014/11/13,変更(7⇒8)

                ' Old buttons are removed and disposed first, so calling MakeGraph again does not
                ' stack duplicate controls or Click handlers.
                If grb_GraphShori.Controls.Contains(Cmd_GS(i)) Then
                    grb_GraphShori.Controls.Remove(Cmd_GS(i))
                    Cmd_GS(i).Dispose()
                End If

                Cmd_GS(i) = New Button()
                ' The button is added to the form and then re-parented to grb_GraphShori by
                ' setting Parent.
                Me.Controls.Add(Cmd_GS(i))

                With Cmd_GS(i)

                    .Top = arrHeight(i)
                    .Left = 4
                    .Height = 19
                    .Width = 90
                    .Parent = grb_GraphShori    '2014/11/07,追加
                    .Text = arrTitle(i)
                    ' Tag holds the index. Cmd_GS_Click uses Tag both as the mode value and as the
                    ' index into Cmd_GS, so button i always stands for mode i.
                    .Tag = i
                    AddHandler .Click, AddressOf Cmd_GS_Click
                End With

            Next

            '2014/11/11,追加-S
            '----------------------------------------------------
            Cmd_GS(7).Visible = False
            '----------------------------------------------------
            '2014/11/11,追加-E

            Rab_Temp.Checked = True     '2014/12/09,追加
            ' These humidity and status labels are shown every time the graph screen is built.
            Rab_Humi.Visible = True     '2014/12/09,追加
            Lab_GE_Humi_T.Visible = True    '2014/12/09,追加
            Lab_GE_Humi.Visible = True  '2014/12/09,追加
            Lab_GE_Sample_T.Visible = True  '2014/12/09,追加
            Lab_GE_Sample.Visible = True    '2014/12/09,追加
            Lab_GE_DevMax_T.Visible = True  '2014/12/09,追加
            Lab_GE_DevMax.Visible = True    '2014/12/09,追加
            Lab_GE_DevMin_T.Visible = True  '2014/12/09,追加
            Lab_GE_DevMin.Visible = True    '2014/12/09,追加
            Lab_GE_Wind_T.Visible = True    '2014/12/09,追加
            Lab_GE_Wind.Visible = True  '2014/12/09,追加
            Lab_GE_Ref_T.Visible = True '2014/12/09,追加
            Lab_GE_Ref.Visible = True   '2014/12/09,追加
            Lab_GE_HumiH_H.Visible = True   '2014/12/09,追加
            Lab_GE_HumiH.Visible = True '2014/12/09,追加
            Lab_GE_HumiGrid_T.Visible = True    '2014/12/09,追加
            Lab_GE_HumiGrid.Visible = True  '2014/12/09,追加

            '2014/12/09,追加-S
            '----------------------------------------------------
            'フォームサイズ変更
            Me.Size = New System.Drawing.Size(960, 720)

            '--スタートステータス--
            'グループサイズ変更
            '----------------------------
            grb_Start.Size = New System.Drawing.Size(254, 116)

            'コントロールの表示
            'ラベル
            'コンボボックス
            'ヌメリックアップダウン
            lbl_StartPress.Visible = True
            ' The start-status pressure and wall-temperature controls are made visible after
            ' grb_Start is enlarged to hold them.
            cmb_StartPress.Visible = True
            NUD_StartPress.Visible = True
            lbl_StartWallTemp.Visible = True
            cmb_StartWallTemp.Visible = True
            NUD_StartWallTemp.Visible = True

            '--ワーニングステータス(設定時)--
            'グループサイズ変更
            '----------------------------
            grb_Warn.Size = New System.Drawing.Size(434, 100)
            ' The two warning groups sit side by side at y = 407, at x = 24 and x = 494.
            grb_Warn.Location = New System.Drawing.Point(24, 407)

            'コントロールの表示
            'グループボックス
            grb_WarnPress.Visible = True
            grb_WarnWallTemp.Visible = True

            '--ワーニングステータス(偏差)--
            'グループサイズ変更
            '--------------------------
            grb_WarnDev.Size = New System.Drawing.Size(434, 100)
            grb_WarnDev.Location = New System.Drawing.Point(494, 407)

            'コントロールの表示
            'グループボックス
            grb_WarnDevPress.Visible = True
            grb_WarnDevWallTemp.Visible = True
            '----------------------------------------------------
            '2014/12/09,追加-E

            'グラフィックエディットの位置
            grb_Graph.Location = New System.Drawing.Point(5, gc_intGOKLeft_Press)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    '----------------------------------------------------------------------------------------------------------------------
    '   機能：グラフ作成ボタン押下時実行
    '   引数：sender    　　 I : イベントソース
    '   　　　e　　　　　　 I : イベント引数
    '   戻値：なし
    '----------------------------------------------------------------------------------------------------------------------
    Private Sub cmd_Graph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Graph.Click

        Try

            ' When DrawGraphCheck fails, nothing is changed.
            If (DrawGraphCheck() = False) Then

                Exit Sub

            End If

            ' The graph data is rebuilt before the selection state is reset.
            Call GraphDataInit()

            '選択解除
            If g_GEI.int_Mode <> 0 Then
                ' Mode 0 means no selection and has no button, so a highlight is cleared only for
                ' a real mode.
                Cmd_GS(g_GEI.int_Mode).BackColor = System.Drawing.SystemColors.Control
            End If

            ' -1 marks that no point is selected, and MouseDown and Cmd_GS_Click reset it the same
            ' way.
            g_GEI.int_SelStep = -1
            g_GEI.int_Kind = enmKind.kindTemp
            g_GEI.int_Mode = enmMode.ModeNoSel


            '2014/12/10,修正
            If g_PrgInit.PrgInit.lngPress = 1 Then      'セットアップでの表示が[◎使用]の時

                ' The pressure and wall-temperature kinds can be chosen only when the setup value
                ' for each is 1.
                Rab_Press.Enabled = True

            Else

                Rab_Press.Enabled = False

            End If

            If g_PrgInit.PrgInit.lngWallTemp = 1 Then   'セットアップでの表示が[◎使用]の時

                Rab_WallTemp.Enabled = True

            Else

                Rab_WallTemp.Enabled = False

            End If
            '2014/12/10,修正

            Rab_Temp.Checked = True

            ' The time scale and the initial processing run only on the first entry into graph
            ' edit, until m_blnInitFlg is cleared below.
            If m_blnInitFlg Then

                ' グラフエディットのX軸（時間）は指定時間軸として
                ' プログラムの最後の位置以降の時間軸によってGrid
                ' することとする
                If g_GD(0).intCnt > 0 Then

                    Dim lngSec As Long  '追加 2012.02.01

                    ' The axis is rounded up to the next whole hour after the last temperature
                    ' point, with points counted from index 1 up to intCnt. A last point at 9000 s
                    ' gives 2 + 1 = 3 h, so sng_Scr = 10800. The axis is capped at 500 hours.
                    lngSec = (g_GD(0).GDI(g_GD(0).intCnt).sngTime \ 3600) + 1
                    If lngSec > 500 Then
                        lngSec = 500
                    End If
                    g_GEI.GJTime.sng_Scr = lngSec * 3600

                Else
                    ' プログラムがない場合は１０時間とする
                    g_GEI.GJTime.sng_Scr = 10.0 * 3600
                End If
                ' The axis type is set only together with the scale on first entry.
                g_GEI.GJTime.int_Type = 1

            End If

            'キャンバスの初期化
            Call GE_PaintStab(Pic_GE)

            '現在位置の表示クリア
            lblCurInf.Visible = False

            'ボタンの選択(True:ＥＮＡＢＬＥ、Ｆａｌｓｅ：ＤＩＳＡＢＬＥ)
            Call SwitchDisplay(False)

            ' The flag is cleared only after cmd_PgmGraphInit_Click, so later clicks keep the
            ' current axis.
            If m_blnInitFlg Then
                '現在位置の画面表示をクリア
                Call ClearNowTimeInfo()

                '初期グラフ作成後、（５０００）初期処理
                cmd_PgmGraphInit_Click(sender, e)

                m_blnInitFlg = False

            End If

            '現在の表示位置をセット
            Call NowTimeInfoDsp(Me, 0, gc_sngGA_Top + gc_sngGA_Height, 0)

            'Cmdボタンの選択
            Call Cmd_GS_Enabled()

            '何もデータがない場合は、プログラムの追加モードにしておく
            If g_GD(g_GEI.int_Kind).intCnt <= 0 Then
                g_GEI.int_Mode = enmMode.ModeAdd
                Cmd_GS(g_GEI.int_Mode).BackColor = System.Drawing.Color.Yellow

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    '------------------------------------------------------
    'グラフ処理ボタン押下時
    '------------------------------------------------------
    Private Sub Cmd_GS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            Dim objButton As Button
            objButton = CType(sender, Button)

            g_GEI.int_SelStep = -1   '前回のアクティブドットをクリアー


            ' Tag is compared with the undo mode value, and any other button becomes a mode
            ' toggle.
            If objButton.Tag = enmMode.ModoUndo Then            'アンドゥの場合

                '修正が行われていた場合、データをUNDO用から得る（２０１２．０２．２２）↓↓
                If 0 < g_intUndoCount Then

                    g_GD(0).GDI = CType(g_GDUndo(g_intUndoCount * 4 - 4).GDI.Clone(), g_GraphDateItem())
                    g_GD(0).intCnt = g_GDUndo(g_intUndoCount * 4 - 4).intCnt
                    g_GD(1).GDI = CType(g_GDUndo(g_intUndoCount * 4 - 3).GDI.Clone(), g_GraphDateItem())
                    g_GD(1).intCnt = g_GDUndo(g_intUndoCount * 4 - 3).intCnt
                    g_GD(2).GDI = CType(g_GDUndo(g_intUndoCount * 4 - 2).GDI.Clone(), g_GraphDateItem())
                    g_GD(2).intCnt = g_GDUndo(g_intUndoCount * 4 - 2).intCnt
                    g_GD(3).GDI = CType(g_GDUndo(g_intUndoCount * 4 - 1).GDI.Clone(), g_GraphDateItem())
                    g_GD(3).intCnt = g_GDUndo(g_intUndoCount * 4 - 1).intCnt

                    '１つデクリメントする
                    g_intUndoCount = g_intUndoCount - 1

                End If
                '２０１２．０２．２２　↑↑

                'キャンバスの初期化
                Call GE_PaintStab(Pic_GE)
                'グラフシフトボタン無効
                Call Cmd_GS_Enabled()

                '現在位置の表示文字変更
                Call NowTimeInfoDsp(Me, 0, gc_sngGA_Top + gc_sngGA_Height, 0)

            Else

                ' The old highlight is cleared before the mode changes, so at most one button is
                ' yellow.
                If g_GEI.int_Mode <> 0 Then
                    Cmd_GS(g_GEI.int_Mode).BackColor = System.Drawing.SystemColors.Control
                End If

                '現在と同じボタンであればＫＩＬＬ
                If g_GEI.int_Mode = objButton.Tag Then
                    g_GEI.int_Mode = enmMode.ModeNoSel

                Else
                    g_GEI.int_Mode = objButton.Tag
                    Cmd_GS(g_GEI.int_Mode).BackColor = System.Drawing.Color.Yellow
                End If


            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub


    Private Sub Rab_Temp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Rab_Temp.CheckedChanged

        Try

            ' Sender is bound late, which Option Strict Off allows. CheckedChanged also fires on
            ' unchecking, and the repaint below runs in both cases.
            If sender.Checked = True Then

                g_GEI.int_Kind = enmKind.kindTemp

                '曲線を描いていた場合は選択解除
                If g_GEI.int_Mode = enmMode.ModeNot Then
                    '高速処理時間入力中に「温度」を変更した時のバグ修正
                    Cmd_GS(7).BackColor = System.Drawing.SystemColors.Control
                    g_GEI.int_Mode = enmMode.ModeNoSel
                End If

            End If

            ' Repainting and refreshing the buttons is needed because the visible curve and the
            ' allowed operations depend on int_Kind.
            Call GE_PaintStab(Pic_GE)

            Call Cmd_GS_Enabled()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Private Sub Rab_Humi_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Rab_Humi.CheckedChanged

        Try

            ' Only the newly checked button changes int_Kind; the unchecked one just repaints.
            If sender.Checked = True Then

                g_GEI.int_Kind = enmKind.kindHumi

            End If

            Call GE_PaintStab(Pic_GE)

            Call Cmd_GS_Enabled()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Private Sub cmd_Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Ok.Click

        Try

            ' The edited graph is written back to the program data first, then the list is
            ' scrolled to row 1 and the program is flagged as changed.
            Call GraphtoPrg()

            VSB_List.Value = 1
            Call ListMove(VSB_List.Value)
            BleChagePrg = True

            ' True switches the enabled state back away from the graph editor, undoing the
            ' SwitchDisplay(False) call made on entry.
            Call SwitchDisplay(True)

            lblCurInf.Visible = False

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Private Sub cmd_GECancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_GECancel.Click

        Try

            If g_bleUndoFlg Then

                ' Confirmation is asked only when g_bleUndoFlg is set. Button2 (Cancel) is the
                ' default, so pressing Enter keeps the edit.
                If MessageBox.Show(MsgStrAdjustment(rm.getString("T_GRAPH_DEL_Q")), rm.getString("TAITL"), MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) _
                    = DialogResult.Cancel Then Exit Sub

            End If

            'グラフエディットからでも再作成可能とする
            If g_strOpenFile = "" Then
                tsmEdit.Enabled = True
            End If

            Call SwitchDisplay(True)


            lblCurInf.Visible = False

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Private Sub Pic_GE_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Pic_GE.MouseDown

        Try

            ' With no operation mode, clicks on the canvas are ignored.
            If g_GEI.int_Mode = 0 Then  'モードが「なし」のときは処理を抜ける

                Exit Sub

            End If

            g_GEI.int_SelStep = -1  '前回のアクティブドットをクリアー


            Dim lngGALeft As Long
            Dim lngGARight As Long
            Dim intGATop As Integer
            Dim intGABottom As Integer

            Dim intID As Integer
            Dim sngTime As Single
            Dim sngData As Single
            Dim lngGraphTime As Long
            Dim intGraphData As Integer


            ' These are the plot-area bounds in canvas pixels, used to reject clicks outside the
            ' plotted region.
            lngGALeft = CLng(gc_sngGA_Left)                       'グラフィック内の位置（左）
            lngGARight = CLng(gc_sngGA_Left + gc_sngGA_Width)     'グラフィック内の位置（右）
            intGATop = CInt(gc_sngGA_Top)                         'グラフィック内の位置（上）
            intGABottom = CInt(gc_sngGA_Top + gc_sngGA_Height)    'グラフィック内の位置（下）


            ' The click is turned into a time and a value, then mapped back to graph coordinates.
            ' The bounds checks below therefore use the position as snapped by the graph scale.
            sngTime = GetSelTime(e.X, -1)   'グラフデータの分、秒取得

            sngData = GetSelData(e.Y, g_GEI.int_Kind)

            lngGraphTime = GetGraphTime(sngTime)        'グラフデータの時間を求める
            intGraphData = GetGraphData(sngData, g_GEI.int_Kind)   '又は温度を求める

            If lngGraphTime < lngGALeft Or _
               lngGraphTime > lngGARight Then
                Exit Sub
            End If
            If intGraphData < intGATop Or _
               intGraphData > intGABottom Then
                Exit Sub
            End If

            Select Case g_GEI.int_Mode  'グラフ操作別の処理

                Case enmMode.ModeMove, _
                     enmMode.ModeTime

                    ' Only the left button selects, and only in the move and time modes.
                    If e.Button = MouseButtons.Left Then

                        ' SelDot returns the index of the point hit, or 0 or less when none is
                        ' near.
                        intID = SelDot(e)

                        If intID <= 0 Then  'データがなければ何もせず

                            g_GEI.int_SelStep = -1

                        Else

                            ' Only points whose bleNot is False become the selected step, and any
                            ' other hit leaves no selection.
                            If g_GD(g_GEI.int_Kind).GDI(intID).bleNot = False Then

                                g_GEI.int_SelStep = intID

                            Else


                                If (g_GEI.int_Kind = enmKind.kindHumi) And _
                                   (g_GEI.int_Mode = enmMode.ModeMove) And _
                                   (g_GD(0).GDI(intID).bleNot = False) Then

                                    g_GEI.int_SelStep = -1

                                Else

                                    g_GEI.int_SelStep = -1

                                End If


                            End If

                        End If

                    End If

            End Select

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

End Class
End Namespace
