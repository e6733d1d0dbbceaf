' Supports the graph-editing mode of the program editor. GetSumTime totals the step hold times
' from g_PgmData3, multiplying steps inside up to two repeat ranges. The other routines build the
' Cmd_GS mode buttons, switch into and out of graph display, and track the edit state in g_GEI:
' selected step, curve kind and active mode. Each button's Tag equals the enmMode value it
' selects, and g_GEI.int_Mode indexes Cmd_GS directly. MakeGraph must therefore have filled Cmd_GS
' before any handler here highlights a button.
Imports P_Editor.Mdl_GraphEditTri
Namespace EditTri
Partial Public Class FrmEditTri
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 積算時間取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetSumTime() As String
        Try

            ' lngTime holds per-step seconds indexed by step number 1..99; slot 0 and steps beyond
            ' the last timed step stay 0 and add nothing to the total.
            Dim lngTime(99) As Long
            Dim i As Integer
            Dim strDd As String
            Dim lngWork As Long

            ' Slots 1..3 are the first repeat's count, from step and to step; slots 4..6 are the
            ' same for the second repeat.
            Dim lngSetCount(6) As Integer
            Dim intCnt As Integer = 0

            lngSetCount(1) = NUD_Count1.Value
            lngSetCount(2) = NUD_Count1F.Value
            lngSetCount(3) = NUD_Count1T.Value
            lngSetCount(4) = NUD_Count2.Value
            lngSetCount(5) = NUD_Count2F.Value
            lngSetCount(6) = NUD_Count2T.Value

            ' Index 1 of either combo zeroes that repeat count, so that repeat is skipped in the
            ' checks and multiplication below.
            If cmb_Count1.SelectedIndex = 1 Then
                '選択なし
                lngSetCount(1) = 0
            End If
            If cmb_Count2.SelectedIndex = 1 Then
                '選択なし
                lngSetCount(4) = 0
            End If

            '最大データ数取得
            For i = 99 To 1 Step -1
                ' The scan runs from the highest step downward, so intCnt becomes the last step
                ' that has both column 1 and a hold time in column 7, or 0 if none does.
                If g_PgmData3.str_Data(i, 1) <> "" Then
                    '設定がある
                    If g_PgmData3.str_Data(i, 7) <> "" Then
                        '保持時間がある
                        intCnt = i
                        Exit For
                    End If
                End If
            Next

            '判定
            If cmb_Count1.SelectedIndex = 0 AndAlso lngSetCount(1) = 0 OrElse cmb_Count2.SelectedIndex = 0 AndAlso lngSetCount(4) = 0 Then
                '指定回数が不正
                Return (rm.GetString("SUM"))
            End If
            ' AndAlso binds tighter than OrElse, so each side pairs one combo at index 0 with its
            ' own count; the earlier check rejects a zero count, and this one rejects a zero
            ' from-step.
            If cmb_Count1.SelectedIndex = 0 AndAlso lngSetCount(2) = 0 OrElse cmb_Count2.SelectedIndex = 0 AndAlso lngSetCount(5) = 0 Then
                '指定回数が不正
                Return (rm.GetString("SUM"))
            End If

            ' With both repeats active, partly overlapping ranges return the SUM string, while
            ' disjoint or fully nested ranges pass. For example, 3..6 against 5..9 fails because 5
            ' lies strictly inside 3..6 and 9 lies outside it.
            If lngSetCount(1) > 0 And lngSetCount(4) > 0 Then
                '2重判定
                '外側が内側に含まれる
                If (lngSetCount(5) > lngSetCount(2) And lngSetCount(5) < lngSetCount(3)) AndAlso (lngSetCount(6) < lngSetCount(2) Or lngSetCount(6) > lngSetCount(3)) Then
                    Return (rm.GetString("SUM"))
                End If
                '内側が外側に含まれる
                If (lngSetCount(6) > lngSetCount(2) And lngSetCount(6) < lngSetCount(3)) AndAlso (lngSetCount(5) < lngSetCount(2) Or lngSetCount(5) > lngSetCount(3)) Then
                    Return (rm.GetString("SUM"))
                End If
                '辺が等しい
                If lngSetCount(2) = lngSetCount(6) Or lngSetCount(3) = lngSetCount(5) Then
                    ' Ranges that touch at an edge, such as 3..5 and 5..8, are rejected unless one
                    ' of them is a single step (from equals to).
                    If lngSetCount(2) = lngSetCount(3) Or lngSetCount(5) = lngSetCount(6) Then
                    Else
                        Return (rm.GetString("SUM"))
                    End If
                End If
            End If

            ' Any step up to intCnt with an empty hold time stops the calculation with the SUM
            ' string, except inert-gas steps when lngPress is 1, which count as zero.
            For i = 1 To intCnt
                If g_PrgInit.PrgInit.lngPress = 1 Then
                    '蛍光灯加熱の場合
                    If g_PgmData3.str_Data(i, 5) = rm.GetString("INERT") Then
                        '不活性ガス排気
                        lngTime(i) = 0
                    Else
                        strDd = g_PgmData3.str_Data(i, 7)
                        If strDd = "" Then
                            Return (rm.GetString("SUM"))
                        Else
                            ' The hours field is as wide as lngTimeMax_Hour has digits, followed
                            ' by a one-character separator, two minute digits, a separator and two
                            ' second digits. With a maximum of 999, "012:34:56" gives 12*3600 +
                            ' 34*60 + 56 = 45296.
                            lngTime(i) = CLng(strDd.Substring(0, g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length)) * 3600 + CLng(strDd.Substring((g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 1), 2)) * 60 + CLng(strDd.Substring((g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 4), 2))
                        End If
                    End If
                Else
                    '蛍光灯加熱以外
                    strDd = g_PgmData3.str_Data(i, 7)
                    If strDd = "" Then
                        Return (rm.GetString("SUM"))
                    Else
                        lngTime(i) = CLng(strDd.Substring(0, g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length)) * 3600 + CLng(strDd.Substring((g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 1), 2)) * 60 + CLng(strDd.Substring((g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 4), 2))
                    End If
                End If
            Next

            '繰り返し＊回数加算
            If lngSetCount(1) > 0 Then
                ' Each step in the range runs the count plus one more time, so a count of 2 over
                ' steps 3..5 triples those steps. A step inside both ranges is multiplied twice,
                ' and a range index outside 0..99 throws and ends in the Catch.
                For i = lngSetCount(2) To lngSetCount(3)
                    lngTime(i) *= (lngSetCount(1) + 1)
                Next
            End If

            If lngSetCount(4) > 0 Then
                For i = lngSetCount(5) To lngSetCount(6)
                    lngTime(i) *= (lngSetCount(4) + 1)
                Next
            End If

            ' The sum covers all 99 slots, which is correct because untouched slots are zero.
            lngWork = 0
            For i = 1 To 99
                lngWork += lngTime(i)
            Next

            '表示
            If lngWork = 0 Then
                ' A zero total shows the NAS string and also clears the stored lng_SumTime.
                GetSumTime = rm.GetString("NAS")
                g_PgmData3.lng_SumTime = 0
            Else
                ' Hours are not wrapped into days; 45296 seconds displays as 12 hours 34 minutes,
                ' and the seconds part (56) is appended only when lngCngRate is 1.
                GetSumTime = lngWork \ 3600 & " " & rm.GetString("HOUR") & " " & Format((lngWork Mod 3600) \ 60, "00") & " " & rm.GetString("MIN")
                If g_PrgInit.PrgInit.lngCngRate = 1 Then
                    GetSumTime += " " & Format((lngWork Mod 3600) Mod 60, "00") & " " & rm.GetString("SEC")
                End If
                g_PgmData3.lng_SumTime = lngWork
            End If
        Catch ex As Exception
            ' Any exception, including a Substring or CLng failure on a malformed time, is shown
            ' to the user and the NAS string is returned.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return (rm.GetString("NAS"))
        End Try
    End Function

    ''' <summary>
    ''' グラフ処理メニュー作成処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub MakeGraph()
        Try

            Dim i             As Integer
            Dim dblTop(10)    As Int64
            Dim strDsp(10)    As String

            ' The Top positions are fixed pixel offsets inside grb_GraphShori. Slot 8 gets no
            ' position or text and is hidden after the loop, and there is a gap before slot 9.
            dblTop(1) = 65
            strDsp(1) = rm.GetString("MOVE")
            dblTop(2) = 86
            strDsp(2) = rm.GetString("TIMEEDIT")
            dblTop(3) = 113
            strDsp(3) = rm.GetString("SLOPEUM")
            dblTop(4) = 134
            strDsp(4) = rm.GetString("CHANGE_RATE")
            dblTop(5) = 155
            strDsp(5) = rm.GetString("DETAIL")
            dblTop(6) = 177
            strDsp(6) = rm.GetString("ADD")
            dblTop(7) = 198
            strDsp(7) = rm.GetString("DEL")
            dblTop(9) = 260
            strDsp(9) = rm.GetString("RESTORE")

            For i = 1 To 9
                ' Removing and disposing the previous buttons lets MakeGraph run again without
                ' stacking duplicate buttons or duplicate Click handlers.
                If grb_GraphShori.Controls.Contains(Cmd_GS(i)) Then
                    grb_GraphShori.Controls.Remove(Cmd_GS(i))
                    Cmd_GS(i).Dispose()
                End If
                Cmd_GS(i) = New Button
                Me.Controls.Add(Cmd_GS(i))
                With Cmd_GS(i)
                    .Top = dblTop(i)
                    .Left = 3
                    .Height = 19
                    .Width = 70
                    ' Setting Parent moves the button from the form into the group box, so Top and
                    ' Left are relative to grb_GraphShori.
                    .Parent = grb_GraphShori
                    .Text = strDsp(i)
                    ' The Tag is the array index, which Cmd_GS_Click compares with and assigns to
                    ' g_GEI.int_Mode.
                    .Tag = i
                    AddHandler .Click, AddressOf Cmd_GS_Click
                End With

            Next
            Cmd_GS(8).Visible = False
            ' Checking the temperature radio raises Rab_Temp_CheckedChanged, which sets the curve
            ' kind and repaints.
            Rab_Temp.Checked = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' グラフ処理（グラフ表示)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmd_Graph_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_Graph.Click
        Try
            Dim lngTime As Long

            If DrawGraphCheck() = False Then
                Exit Sub
            End If

            '初期化
            GraphDataInit()
            ' The highlight must be cleared before int_Mode is reset, because int_Mode is the
            ' index of the button to restore.
            If g_GEI.int_Mode <> enmMode.ModeNoSel Then
                '選択あり
                Cmd_GS(g_GEI.int_Mode).BackColor = SystemColors.Control
            End If

            g_GEI.int_SelStep = -1
            g_GEI.int_Kind = enmKind.kindTemp
            g_GEI.int_Mode = enmMode.ModeNoSel

            Rab_Temp.Checked = True

            If m_blnInitFlg = True Then
                '初回か
                If g_GD(enmKind.kindTemp).intCnt > 0 Then
                    ' The scroll span is the last point's time rounded down to whole hours plus
                    ' one, capped at 500 hours and stored in seconds. A last point at 7300 s gives
                    ' 2 + 1 = 3 hours, which is 10800; an empty curve gives 36000, which is 10
                    ' hours.
                    lngTime = CLng(g_GD(enmKind.kindTemp).GDI(g_GD(enmKind.kindTemp).intCnt).sngTime) \ 3600 + 1

                    If lngTime > 500 Then
                        lngTime = 500
                    End If
                    g_GEI.GJTime.sng_Scr = lngTime * 3600
                Else
                    g_GEI.GJTime.sng_Scr = 36000
                End If
                g_GEI.GJTime.int_Type = 1
            End If

            GE_PaintStab(Pic_GE)

            lblCurInf.Visible = False

            Me.SwitchDisplay(False)

            Dim bleWk As Boolean
            ' m_blnInitFlg is cleared only at the end of this block, so the span setup above and
            ' the layout here both happen only on the first entry.
            If m_blnInitFlg Then
                Me.ClearNowTimeInfo()
                cmd_PgmGraphInit_Click(sender, e)

                ' Pressure layout applies when lngPress is 1 and lngType is nonzero. It shows the
                ' pressure radio and labels and hides the humidity and device labels, and the two
                ' sets are always opposite.
                bleWk = g_PrgInit.PrgInit.lngPress = 1 And g_PrgInit.PrgInit.lngType <> 0

                Rab_Humi.Visible = Not bleWk

                Rab_Press.Enabled = bleWk
                Rab_Press.Visible = bleWk


                Lab_GE_Humi_T.Visible = Not bleWk
                Lab_GE_Humi.Visible = Not bleWk
                Lab_GE_Sample_T.Visible = Not bleWk
                Lab_GE_Sample.Visible = Not bleWk

                Lab_GE_DevMax_T.Visible = Not bleWk
                Lab_GE_DevMax.Visible = Not bleWk
                Lab_GE_DevMin_T.Visible = Not bleWk
                Lab_GE_DevMin.Visible = Not bleWk
                Lab_GE_Wind_T.Visible = Not bleWk
                Lab_GE_Wind.Visible = Not bleWk
                Lab_GE_Ref_T.Visible = Not bleWk
                Lab_GE_Ref.Visible = Not bleWk
                Lab_GE_Heater_T.Visible = Not bleWk
                Lab_GE_Heater.Visible = Not bleWk
                Lab_GE_Dehu_T.Visible = Not bleWk
                Lab_GE_Dehu.Visible = Not bleWk
                Lab_GE_SubHu_T.Visible = Not bleWk
                Lab_GE_SubHu.Visible = Not bleWk
                Lab_GE_AutoDrain_T.Visible = Not bleWk
                Lab_GE_AutoDrain.Visible = Not bleWk

                Lab_GE_Press_T.Visible = bleWk
                Lab_GE_Press.Visible = bleWk
                Lab_GE_PressCtrl_T.Visible = bleWk
                Lab_GE_PressCtrl.Visible = bleWk
                Lab_GE_Vent_T.Visible = bleWk
                Lab_GE_Vent.Visible = bleWk
                Lab_GE_InertCnt_T.Visible = bleWk
                Lab_GE_InertCnt.Visible = bleWk
                Lab_GE_InertMax_T.Visible = bleWk
                Lab_GE_InertMax.Visible = bleWk
                Lab_GE_InertMin_T.Visible = bleWk
                Lab_GE_InertMin.Visible = bleWk

                Lab_GE_HumiH_H.Visible = Not bleWk
                Lab_GE_HumiH.Visible = Not bleWk
                Lab_GE_HumiGrid_T.Visible = Not bleWk
                Lab_GE_HumiGrid.Visible = Not bleWk
                '20090727
                Lab_GE_PressH_T.Visible = bleWk
                Lab_GE_PressH.Visible = bleWk
                Lab_GE_PressGrid_T.Visible = bleWk
                Lab_GE_PressGrid.Visible = bleWk
                m_blnInitFlg = False
            End If

            NowTimeInfoDsp(Me, 0, 320, 0)
            '現在時間情報表示
            Call Cmd_GS_Enabled()

            ' An empty curve for the current kind starts in add mode, with its button highlighted,
            ' so the first click on the graph can place a point.
            If g_GD(g_GEI.int_Kind).intCnt <= 0 Then
                g_GEI.int_Mode = enmMode.ModeAdd
                Cmd_GS(g_GEI.int_Mode).BackColor = Color.Yellow
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub Cmd_GS_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' One shared handler serves all Cmd_GS buttons; it reads the clicked button's Tag to
            ' decide the action.
            Dim cmd As Button = sender
            g_GEI.int_SelStep = -1

            ' Undo acts immediately and returns before the mode-toggle code, so the current mode
            ' and its highlight are left as they are.
            If cmd.Tag = enmMode.ModoUndo Then
                'Undo
                If (1 <= g_intUndoCount) Then
                    ' g_GDUndo keeps three entries per undo level, in the order temperature,
                    ' humidity, pressure. Level n uses indices 3n-3, 3n-2 and 3n-1, so level 2
                    ' restores entries 3, 4 and 5. Clone gives g_GD new arrays rather than the
                    ' stored ones.
                    g_GD(enmKind.kindTemp).GDI = CType(g_GDUndo(g_intUndoCount * 3 - 3).GDI.Clone, g_GraphDateItem())
                    g_GD(enmKind.kindTemp).intCnt = g_GDUndo(g_intUndoCount * 3 - 3).intCnt

                    g_GD(enmKind.kindHumi).GDI = CType(g_GDUndo(g_intUndoCount * 3 - 2).GDI.Clone, g_GraphDateItem())
                    g_GD(enmKind.kindHumi).intCnt = g_GDUndo(g_intUndoCount * 3 - 2).intCnt

                    g_GD(enmKind.kindPress).GDI = CType(g_GDUndo(g_intUndoCount * 3 - 1).GDI.Clone, g_GraphDateItem())
                    g_GD(enmKind.kindPress).intCnt = g_GDUndo(g_intUndoCount * 3 - 1).intCnt

                    ' Decrementing makes the next undo restore the previous level; at a count of 0
                    ' nothing is restored, but the graph is still repainted.
                    g_intUndoCount -= 1
                End If
                GE_PaintStab(Pic_GE)
                Call Cmd_GS_Enabled()

                NowTimeInfoDsp(Me, 0, 320, 0)
                Exit Sub
            End If

            If g_GEI.int_Mode <> enmMode.ModeNoSel Then
                Cmd_GS(g_GEI.int_Mode).BackColor = SystemColors.Control
            End If
            ' Clicking the already active mode button turns the mode off; clicking another button
            ' moves the yellow highlight to it.
            If g_GEI.int_Mode = cmd.Tag Then
                g_GEI.int_Mode = enmMode.ModeNoSel
            Else
                g_GEI.int_Mode = cmd.Tag
                Cmd_GS(g_GEI.int_Mode).BackColor = Color.Yellow
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Private Sub Rab_Temp_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Rab_Temp.CheckedChanged
        Try
            ' This handler also fires when the radio is unchecked. In that case the new kind is
            ' inferred from the pressure radio, falling back to humidity.
            If sender.Checked Then
                g_GEI.int_Kind = enmKind.kindTemp
                ' Leaving ModeNot when temperature is selected resets the hidden button 8 and
                ' clears the mode.
                If g_GEI.int_Mode = enmMode.ModeNot Then
                    Cmd_GS(8).BackColor = SystemColors.Control
                    g_GEI.int_Mode = enmMode.ModeNoSel
                End If
            Else
                If Rab_Press.Checked = True Then
                    g_GEI.int_Kind = enmKind.kindPress
                Else
                    g_GEI.int_Kind = enmKind.kindHumi
                End If
            End If

            GE_PaintStab(Pic_GE)

            '現在時間情報表示
            Call Cmd_GS_Enabled()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub Rab_Humi_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Rab_Humi.CheckedChanged
        Try
            If sender.Checked Then
                g_GEI.int_Kind = enmKind.kindHumi
            Else
                ' When humidity is unchecked, the kind falls to pressure if its radio is checked,
                ' otherwise to temperature.
                If Rab_Press.Checked = True Then
                    g_GEI.int_Kind = enmKind.kindPress
                Else
                    g_GEI.int_Kind = enmKind.kindTemp
                End If
            End If

            GE_PaintStab(Pic_GE)

            '現在時間情報表示
            Call Cmd_GS_Enabled()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


    Private Sub cmd_Ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_Ok.Click
        Try
            ' GraphtoPrg runs before the list is reset to the first row and redrawn, and before
            ' SetBleChagePrg(True) is called and the list view is restored.
            GraphtoPrg()
            VSB_List.Value = 1
            ListMove(VSB_List.Value)
            Call SetBleChagePrg(True)
            SwitchDisplay(True)
            lblCurInf.Visible = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cmd_GECancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_GECancel.Click
        Try
            ' The prompt appears only when g_bleUndoFlg is set, and Cancel is the default button.
            ' Choosing Cancel keeps the graph editor open.
            If g_bleUndoFlg = True Then
                If MessageBox.Show(MsgStrAdjustment(rm.GetString("T_GRAPH_DEL_Q")), rm.GetString("TAITL"), MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
            End If
            ' The edit menu is re-enabled only when g_strOpenFile is empty.
            If g_strOpenFile = "" Then
                tsmEdit.Enabled = True
            End If
            ' Unlike the OK handler, this path returns to the list without calling GraphtoPrg.
            Call SwitchDisplay(True)

            lblCurInf.Visible = False

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

End Class
End Namespace
