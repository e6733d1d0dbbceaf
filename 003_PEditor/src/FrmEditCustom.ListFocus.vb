' Moves keyboard focus around a grid of per-row editing controls, and handles the row context menu
' plus the exit-mode and count settings. ListFocus finds the column of the control that raised a
' key from its position in an 18-name list and its row slot from the control's Tag. It then picks
' the next enabled control in that direction, scrolling VSB_List and redrawing through ListMove
' when the move crosses the top or bottom visible slot. The context-menu handlers share the row
' number stored in CMS_List.Tag when the menu opens, and edit rows up to 99 of the 28-field
' g_PgmData2.str_Data table; str_CopyData holds a copied row, with its source row number in slot
' 0. Handlers that change program data set BleChagePrg, and the count handlers refresh txt_SumTime
' through GetSumTime.
Imports System.ComponentModel

Namespace EditCustom
Partial Public Class FrmEditCustom
    Inherits Form

    ''' <summary>リスト内、フォーカス移動先判定及び移動処理</summary>
    ''' <param name="objCont">フォーカス発生コントロール(テキストボックス)</param>
    ''' <param name="intKeyCode">押されたキーコード</param>
    ''' <remarks></remarks>
    Private Sub ListFocus(ByVal objCont As Object, ByVal intKeyCode As Keys)
        ' intIndex is the column position within strName and intIdx is the visible row slot; the
        ' two together pick one control array element to focus.
        Dim intIndex As Integer
        Dim intInc As Integer
        Dim intIdx As Integer
        ' The order of these names is the column order used by every Select Case below, so
        ' positions 0 to 17 must stay in step with them; 18, one past the end, means "no further
        ' column in this row".
        Dim strName As String() = {"txt_Temp", "txt_Humi", "txt_Press", "txt_WallTemp", "txt_TimeH", "txt_TimeM", _
                                   "cmb_Sample", "txt_DevMax", "txt_DevMin", "cmb_Temp", "cmb_Humi", "cmb_Press", _
                                   "cmb_WallTemp", "cmb_Soak", "cmb_Pause", "cmb_Wind", "txt_Ref", "txt_TSON"}
        Dim bleNext As Boolean
        bleNext = False
        ' If the name is not in the list, intIndex keeps its default of 0, so Up and Down then
        ' focus txt_Temp.
        For intInc = 0 To strName.Length - 1
            'フォーカス発生コントロールリストの何番目か調べる
            If objCont.Name = strName(intInc) Then
                intIndex = intInc
                Exit For
            End If
        Next
        ' The Tag holds the visible slot of the row; the Up and Down bounds below keep it between
        ' 0 and 6, giving seven slots.
        intIdx = CInt(objCont.Tag)
        Select Case intKeyCode
            ' Up keeps the column and moves one slot up. From slot 0 it scrolls instead: with
            ' VSB_List.Value 5, Value becomes 4, ListMove(4) redraws, and focus stays on slot 0,
            ' which now shows the earlier record.
            Case Keys.Up
                'フォーカスイベントが発生してない場合
                'スクロールバー位置による操作
                If intIdx > 0 Then
                    intIdx = intIdx - 1
                Else
                    If VSB_List.Value > VSB_List.Minimum Then
                        VSB_List.Value -= 1
                        ListMove(VSB_List.Value)
                    End If
                End If
                bleNext = True
            ' Down mirrors Up. Slot 6 is the last visible one, so scrolling takes over there, and
            ' it stops once Value reaches Maximum - 6; for example, a Maximum of 99 lets Value
            ' climb no higher than 93.
            Case Keys.Down
                'フォーカスイベントが発生してない場合
                'スクロールバー位置による操作
                If intIdx < 6 Then
                    intIdx = intIdx + 1
                Else
                    If VSB_List.Value < VSB_List.Maximum - 6 Then
                        VSB_List.Value += 1
                        ListMove(VSB_List.Value)
                    End If
                End If
                bleNext = True
            ' Left walks back from the previous column and skips disabled controls; columns 2, 3,
            ' 11 and 12 must also be visible. If nothing qualifies, the loop ends at -1 with
            ' bleNext still False, and focus does not move.
            Case Keys.Left
                'フォーカスイベントが発生している場合
                intIndex -= 1
                ' There is no Case 17 here because the search starts at the current column minus
                ' one, which is at most 16.
                Do While intIndex >= 0
                    Select Case intIndex
                        Case 0
                            If txt_Temp(intIdx).Enabled Then
                                bleNext = True
                                GoTo FOCUS
                            End If
                        Case 1
                            If txt_Humi(intIdx).Enabled Then
                                bleNext = True
                                GoTo FOCUS
                            End If
                        Case 2
                            If txt_Press(intIdx).Enabled Then
                                If txt_Press(intIdx).Visible Then
                                    bleNext = True
                                    GoTo FOCUS
                                End If
                            End If
                        Case 3
                            If txt_WallTemp(intIdx).Enabled Then
                                If txt_WallTemp(intIdx).Visible Then
                                    bleNext = True
                                    GoTo FOCUS
                                End If
                            End If
                        Case 4
                            If txt_TimeH(intIdx).Enabled Then
                                bleNext = True
                                GoTo FOCUS
                            End If
                        Case 5
                            If txt_TimeM(intIdx).Enabled Then
                                bleNext = True
                                GoTo FOCUS
                            End If
                        Case 6
                            If cmb_Sample(intIdx).Enabled Then
                                bleNext = True
                                GoTo FOCUS
                            End If
                        Case 7
                            If txt_DevMax(intIdx).Enabled Then
                                bleNext = True
                                GoTo FOCUS
                            End If
                        Case 8
                            If txt_DevMin(intIdx).Enabled Then
                                bleNext = True
                                GoTo FOCUS
                            End If
                        Case 9
                            If cmb_Temp(intIdx).Enabled Then
                                bleNext = True
                                GoTo FOCUS
                            End If
                        Case 10
                            If cmb_Humi(intIdx).Enabled Then
                                bleNext = True
                                GoTo FOCUS
                            End If
                        Case 11
                            If cmb_Press(intIdx).Enabled Then
                                If cmb_Press(intIdx).Visible Then
                                    bleNext = True
                                    GoTo FOCUS
                                End If
                            End If
                        Case 12
                            If cmb_WallTemp(intIdx).Enabled Then
                                If cmb_WallTemp(intIdx).Visible Then
                                    bleNext = True
                                    GoTo FOCUS
                                End If
                            End If
                        Case 13
                            If cmb_Soak(intIdx).Enabled Then
                                bleNext = True
                                GoTo FOCUS
                            End If
                        Case 14
                            If cmb_Pause(intIdx).Enabled Then
                                bleNext = True
                                GoTo FOCUS
                            End If
                        Case 15
                            If cmb_Wind(intIdx).Enabled Then
                                bleNext = True
                                GoTo FOCUS
                            End If
                        Case 16
                            If txt_Ref(intIdx).Enabled Then
                                bleNext = True
                                GoTo FOCUS
                            End If
                    End Select
                    intIndex -= 1
                Loop
            ' Right walks forward in the same way. It starts at the current column plus one, so
            ' there is no Case 0. If nothing qualifies, intIndex ends at 18 with bleNext False,
            ' and focus stays where it was.
            Case Keys.Right
                'フォーカスイベントが発生している場合
                intIndex += 1
                Do While intIndex < strName.Length
                    Select Case intIndex
                        Case 1
                            If txt_Humi(intIdx).Enabled Then
                                bleNext = True
                                GoTo FOCUS
                            End If
                        Case 2
                            If txt_Press(intIdx).Enabled Then
                                If txt_Press(intIdx).Visible Then
                                    bleNext = True
                                    GoTo FOCUS
                                End If
                            End If
                        Case 3
                            If txt_WallTemp(intIdx).Enabled Then
                                If txt_WallTemp(intIdx).Visible Then
                                    bleNext = True
                                    GoTo FOCUS
                                End If
                            End If
                        Case 4
                            If txt_TimeH(intIdx).Enabled Then
                                bleNext = True
                                GoTo FOCUS
                            End If
                        Case 5
                            If txt_TimeM(intIdx).Enabled Then
                                bleNext = True
                                GoTo FOCUS
                            End If
                        Case 6
                            If cmb_Sample(intIdx).Enabled Then
                                bleNext = True
                                GoTo FOCUS
                            End If
                        Case 7
                            If txt_DevMax(intIdx).Enabled Then
                                bleNext = True
                                GoTo FOCUS
                            End If
                        Case 8
                            If txt_DevMin(intIdx).Enabled Then
                                bleNext = True
                                GoTo FOCUS
                            End If
                        Case 9
                            If cmb_Temp(intIdx).Enabled Then
                                bleNext = True
                                GoTo FOCUS
                            End If
                        Case 10
                            If cmb_Humi(intIdx).Enabled Then
                                bleNext = True
                                GoTo FOCUS
                            End If
                        Case 11
                            If cmb_Press(intIdx).Enabled Then
                                If cmb_Press(intIdx).Visible Then
                                    bleNext = True
                                    GoTo FOCUS
                                End If
                            End If
                        Case 12
                            If cmb_WallTemp(intIdx).Enabled Then
                                If cmb_WallTemp(intIdx).Visible Then
                                    bleNext = True
                                    GoTo FOCUS
                                End If
                            End If
                        Case 13
                            If cmb_Soak(intIdx).Enabled Then
                                bleNext = True
                                GoTo FOCUS
                            End If
                        Case 14
                            If cmb_Pause(intIdx).Enabled Then
                                bleNext = True
                                GoTo FOCUS
                            End If
                        Case 15
                            If cmb_Wind(intIdx).Enabled Then
                                bleNext = True
                                GoTo FOCUS
                            End If
                        Case 16
                            If txt_Ref(intIdx).Enabled Then
                                bleNext = True
                                GoTo FOCUS
                            End If
                        Case 17
                            If txt_TSON(intIdx).Enabled Then
                                bleNext = True
                                GoTo FOCUS
                            End If
                    End Select
                    intIndex += 1
                Loop
            ' Keys.KeyCode Or Keys.Modifiers combines the two masks into all bits set, which is
            ' -1. This branch therefore handles the caller's code -1, alongside the -2 and -3
            ' codes below, as a "next item" move that can wrap to the following row.
            Case Keys.KeyCode Or Keys.Modifiers
                'フォーカスイベントが発生している場合
                'S.N
                intIndex += 1
                ' When leaving cmb_Sample whose text is not the ON_F resource string, two extra
                ' columns are skipped. From column 6 the search then starts at 9, so txt_DevMax
                ' and txt_DevMin are passed over.
                If objCont.name = "cmb_Sample" AndAlso _
                    cmb_Sample(intIdx).Text <> rm.getString("ON_F") Then
                    intIndex += 2
                End If
                ' The first enabled (and, where checked, visible) column found jumps to LIST_END
                ' with intIndex below 18; otherwise the loop runs out at 18.
                Do While intIndex < strName.Length
                    Select Case intIndex
                        Case 1
                            If txt_Humi(intIdx).Enabled Then GoTo LIST_END
                        Case 2
                            If txt_Press(intIdx).Enabled Then
                                If txt_Press(intIdx).Visible Then GoTo LIST_END
                            End If
                        Case 3
                            If txt_WallTemp(intIdx).Enabled Then
                                If txt_WallTemp(intIdx).Visible Then GoTo LIST_END
                            End If
                        Case 4
                            If txt_TimeH(intIdx).Enabled Then GoTo LIST_END
                        Case 5
                            If txt_TimeM(intIdx).Enabled Then GoTo LIST_END
                        Case 6
                            If cmb_Sample(intIdx).Enabled Then GoTo LIST_END
                        Case 7
                            If txt_DevMax(intIdx).Enabled Then GoTo LIST_END
                        Case 8
                            If txt_DevMin(intIdx).Enabled Then GoTo LIST_END
                        Case 9
                            If cmb_Temp(intIdx).Enabled Then GoTo LIST_END
                        Case 10
                            If cmb_Humi(intIdx).Enabled Then GoTo LIST_END
                        Case 11
                            If cmb_Press(intIdx).Enabled Then
                                If cmb_Press(intIdx).Visible Then GoTo LIST_END
                            End If
                        Case 12
                            If cmb_WallTemp(intIdx).Enabled Then
                                If cmb_WallTemp(intIdx).Visible Then GoTo LIST_END
                            End If
                        Case 13
                            If cmb_Soak(intIdx).Enabled Then GoTo LIST_END
                        Case 14
                            If cmb_Pause(intIdx).Enabled Then GoTo LIST_END
                        Case 15
                            If cmb_Wind(intIdx).Enabled Then GoTo LIST_END
                        Case 16
                            If txt_Ref(intIdx).Enabled Then GoTo LIST_END
                        Case 17
                            If txt_TSON(intIdx).Enabled Then GoTo LIST_END
                    End Select
                    intIndex += 1
                Loop
' Only 18, meaning no further column in the row, is handled here; a found column falls through to
' FOCUS with bleNext set.
LIST_END:
                '次に移動可能な項目が見つかればフォーカスセット
                'なければ次の行に移動
                'S.N
                Select Case intIndex
                    Case 18
                        ' bleListEndTab is raised before the row change. The row then advances a
                        ' slot, or scrolls when already at slot 6; at the last scroll position
                        ' focus leaves the list for cmb_StartTemp instead.
                        bleListEndTab = True
                        'スクロールバー位置による操作
                        If intIdx < 6 Then
                            intIdx = intIdx + 1
                        Else
                            If VSB_List.Value < VSB_List.Maximum - 6 Then
                                VSB_List.Value += 1
                            Else
                                'リスト系コントロールから出る時の処理
                                cmb_StartTemp.Focus()
                                Exit Sub
                            End If
                        End If
                        ' ListMove runs even when only the slot changed, redrawing at the current
                        ' scroll position, and focus lands on the first column of the new row.
                        ListMove(VSB_List.Value)
                        txt_Temp(intIdx).Focus()

                End Select
                ' intIndex is still 18 here, which FOCUS has no case for, so the focus already set
                ' on txt_Temp is not replaced.
                bleNext = True
            ' Code -2 leaves the list for cmb_StartTemp and code -3 jumps to cmd_Graph; both
            ' return before FOCUS.
            Case CType(-2, Keys)
                cmb_StartTemp.Focus()
                'リスト系コントロールから出る時の処理
                Exit Sub
            Case CType(-3, Keys)
                '次の処理に移動(グラフボタンにフォーカス)
                cmd_Graph.Focus()
                Exit Sub
        End Select
' FOCUS is reached either by GoTo from Left and Right or by falling out of the Select. Up and Down
' arrive with the column unchanged and a new slot.
FOCUS:
        If bleNext Then
            'フォーカスセット
            Select Case intIndex
                Case 0
                    txt_Temp(intIdx).Focus()
                Case 1
                    txt_Humi(intIdx).Focus()
                Case 2
                    txt_Press(intIdx).Focus()
                Case 3
                    txt_WallTemp(intIdx).Focus()
                Case 4
                    txt_TimeH(intIdx).Focus()
                Case 5
                    txt_TimeM(intIdx).Focus()
                Case 6
                    cmb_Sample(intIdx).Focus()
                Case 7
                    txt_DevMax(intIdx).Focus()
                Case 8
                    txt_DevMin(intIdx).Focus()
                Case 9
                    cmb_Temp(intIdx).Focus()
                Case 10
                    cmb_Humi(intIdx).Focus()
                Case 11
                    cmb_Press(intIdx).Focus()
                Case 12
                    cmb_WallTemp(intIdx).Focus()
                Case 13
                    cmb_Soak(intIdx).Focus()
                Case 14
                    cmb_Pause(intIdx).Focus()
                Case 15
                    cmb_Wind(intIdx).Focus()
                Case 16
                    txt_Ref(intIdx).Focus()
                Case 17
                    txt_TSON(intIdx).Focus()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' コンテキストメニューのオープン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CMS_List_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMS_List.Opening
        Dim intRow As Integer
        Dim i As Integer
        Dim bleDataSet As Boolean

        Try
            ' The row number comes from the text of the control the menu opened on, so that text
            ' must be numeric; if it is not, CInt throws and the Catch shows the message.
            intRow = CInt(CType(sender, ContextMenuStrip).SourceControl.Text)
            bleDataSet = False
            ' A row counts as holding data if any of its fields 1 to 28 is non-empty; only then
            ' may it be copied.
            For i = 1 To 28
                If g_PgmData2.str_Data(intRow, i) <> "" Then
                    bleDataSet = True
                    Exit For
                End If
            Next
            ' The row is kept in the menu's Tag, and every item's Click handler reads it back.
            CMS_List.Tag = intRow
            ' Add is disabled on row 99 because inserting shifts rows down and row 99 is the last
            ' one.
            TSM_List_Add.Enabled = intRow < 99
            'ペーストする内容がない場合
            If str_CopyData(0) = "" Then
                TSM_List_Copy.Enabled = bleDataSet
                TSM_List_Past.Enabled = False
                TSM_List_CopyIns.Enabled = False
                'データがセットされているが元の行ならば
            ElseIf intRow.ToString("#") = str_CopyData(0) Then
                TSM_List_Copy.Enabled = False
                TSM_List_Past.Enabled = False
                TSM_List_CopyIns.Enabled = True
            Else
                TSM_List_Copy.Enabled = bleDataSet
                TSM_List_Past.Enabled = True
                TSM_List_CopyIns.Enabled = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>クリヤ</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TSM_List_Clera_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSM_List_Clear.Click
        Dim i As Integer

        Try
            'リストボックス番号
            i = CInt(TSM_List_Clear.Owner.Tag)
            ' Clearing blanks all 28 fields but keeps the row in place; ListMove then redraws the
            ' visible rows from the table.
            For intIdx As Integer = 1 To 28
                g_PgmData2.str_Data(i, intIdx) = ""
            Next
            ListMove(VSB_List.Value)
            BleChagePrg = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>追加(その行から下へすべて下ろす)</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TSM_List_Add_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSM_List_Add.Click
        Dim i As Integer
        Dim intIdx As Integer
        Dim bleLast As Boolean

        Try
            'リストボックス番号
            i = CInt(TSM_List_Clear.Owner.Tag)
            bleLast = False
            '99行のデータ設定数をチェックする
            For intIdx = 1 To 28
                If g_PgmData2.str_Data(99, intIdx) <> "" Then
                    bleLast = True
                    Exit For
                End If
            Next
            If bleLast Then
                MessageBox.Show(MsgStrAdjustment(rm.getString("ADD_MAX")), _
                                rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            ' Rows are moved bottom-up so that each row is copied before it is overwritten. For
            ' row 10, row 98 goes to 99, then 97 to 98, and so on down to 10 to 11; row 10 is then
            ' blanked.
            For intDisp As Integer = 98 To i Step -1
                For intIdx = 1 To 28
                    g_PgmData2.str_Data(intDisp + 1, intIdx) = g_PgmData2.str_Data(intDisp, intIdx)
                Next
            Next
            For intIdx = 1 To 28
                g_PgmData2.str_Data(i, intIdx) = ""
            Next
            ListMove(VSB_List.Value)
            BleChagePrg = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>消去(その行からすべて上へあげる)</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TSM_List_Del_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSM_List_Del.Click
        Dim i As Integer
        Dim intIdx As Integer

        Try
            'リストボックス番号
            i = CInt(TSM_List_Clear.Owner.Tag)
            ' Rows below the chosen one each move up one, so the chosen row is overwritten first.
            ' For row 99 the loop runs zero times and only the clearing below applies.
            For intDisp As Integer = i + 1 To 99
                For intIdx = 1 To 28
                    g_PgmData2.str_Data(intDisp - 1, intIdx) = g_PgmData2.str_Data(intDisp, intIdx)
                Next
            Next
            ' After the upward shift, row 99 would still hold a copy of its old contents, so it is
            ' blanked.
            For intIdx = 1 To 28
                g_PgmData2.str_Data(99, intIdx) = ""
            Next
            ListMove(VSB_List.Value)
            BleChagePrg = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    '===== Ver1.5.6 Copy Edit Start
    ''' <summary>項目別 コピー対応 --- START</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TSM_List_Copy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSM_List_Copy.Click
        Dim intRow As Integer
        Dim intIdx As Integer

        Try
            'リストボックス番号
            intRow = CInt(TSM_List_Clear.Owner.Tag)
            ' Only the buffer changes here, so BleChagePrg is not set.
            For intIdx = 1 To 28
                str_CopyData(intIdx) = g_PgmData2.str_Data(intRow, intIdx)
            Next
            ' The source row is stored as text in slot 0; the Opening handler compares it with the
            ' clicked row to decide which items to enable.
            str_CopyData(0) = CStr(intRow)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>項目別 ペースト対応 --- START</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TSM_List_Pase_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSM_List_Past.Click
        Dim intRow As Integer
        Dim intIdx As Integer

        Try
            'リストボックス番号
            intRow = CInt(TSM_List_Clear.Owner.Tag)
            ' Paste overwrites the target row's 28 fields and leaves the buffer and its slot 0 as
            ' they are, so the same row can be pasted again.
            For intIdx = 1 To 28
                g_PgmData2.str_Data(intRow, intIdx) = str_CopyData(intIdx)
            Next
            ListMove(VSB_List.Value)
            BleChagePrg = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>項目別 挿入対応 --- START</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TSM_List_CopyIns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSM_List_CopyIns.Click
        Dim intRow As Integer
        Dim intIdx As Integer
        Dim bleLast As Boolean

        Try
            'リストボックス番号
            intRow = CInt(TSM_List_Clear.Owner.Tag)
            bleLast = False
            '99行のデータ設定数をチェックする
            For intIdx = 1 To 28
                If g_PgmData2.str_Data(99, intIdx) <> "" Then
                    bleLast = True
                    Exit For
                End If
            Next
            If bleLast Then
                MessageBox.Show(MsgStrAdjustment(rm.getString("ADD_MAX")), _
                                rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            ' Makes room with the same bottom-up shift as Add, then fills the opened row from the
            ' copy buffer instead of blanking it.
            For intDisp As Integer = 98 To intRow Step -1
                For intIdx = 1 To 28
                    g_PgmData2.str_Data(intDisp + 1, intIdx) = g_PgmData2.str_Data(intDisp, intIdx)
                Next
            Next
            For intIdx = 1 To 28
                g_PgmData2.str_Data(intRow, intIdx) = str_CopyData(intIdx)
            Next
            ListMove(VSB_List.Value)
            BleChagePrg = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    '===== Ver1.5.6 Copy Edit End

    ''' <summary>
    ''' リスト後フォーカスイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmb_StartTemp_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles cmb_StartTemp.PreviewKeyDown
        ' Shift+Tab from cmb_StartTemp goes back into the list at slot 0 of the first column.
        ' IsInputKey marks the key so that the form does not treat it as ordinary tab navigation.
        If e.KeyCode = Keys.Tab AndAlso e.Shift Then
            txt_Temp(0).Focus()
            e.IsInputKey = True
        End If
    End Sub

    ''' <summary>
    ''' 終了処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmb_Exit_Syori_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Exit_Syori.SelectedIndexChanged
        Try
            ' Index 3 enables only NUD_PGMNo, index 2 enables only NUD_ConNo, and any other index
            ' disables both.
            If cmb_Exit_Syori.SelectedIndex = 3 Then
                NUD_PGMNo.Enabled = True
                NUD_ConNo.Enabled = False
            ElseIf cmb_Exit_Syori.SelectedIndex = 2 Then
                NUD_PGMNo.Enabled = False
                NUD_ConNo.Enabled = True
            Else
                NUD_PGMNo.Enabled = False
                NUD_ConNo.Enabled = False
            End If
            ' Both spin boxes are reloaded from the stored exit numbers on every selection change,
            ' so switching modes shows the saved values.
            NUD_PGMNo.Value = g_PgmData2.DataIdxInf.lngExit_PGNo
            NUD_ConNo.Value = g_PgmData2.DataIdxInf.lngExit_ConNo
            ' Maps the list index to the stored exit code: 0 to 1, 1 to 2, 2 to 4, 3 to 256, 4 to
            ' 8388608 and 5 to 8.
            Select Case cmb_Exit_Syori.SelectedIndex
                Case Is = 0
                    g_PgmData2.DataIdxInf.lngExit = 1
                Case Is = 1     ''待機
                    g_PgmData2.DataIdxInf.lngExit = 2
                Case Is = 2     ''PGMNo指定
                    g_PgmData2.DataIdxInf.lngExit = 4
                Case Is = 3     ''パターンNo指定
                    g_PgmData2.DataIdxInf.lngExit = 256
                Case 4      ''ジャンプ
                    ' << 2016/02/02 ジャンプ setting Bug fix
                    ' value changed from 4 to 8388608
                    g_PgmData2.DataIdxInf.lngExit = 8388608
                    ' >>
                Case 5      ''パターン連続
                    g_PgmData2.DataIdxInf.lngExit = 8
                ' -1, when nothing is selected, stores the same code as index 0.
                Case Else
                    g_PgmData2.DataIdxInf.lngExit = 1
            End Select
            BleChagePrg = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' カウント1
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmb_Count1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Count1.SelectedIndexChanged
        Try
            ' The selected index itself is stored as the count setting. The count, from and to
            ' spin boxes can be edited only when index 0 is chosen.
            g_PgmData2.DataIdxInf.Count(0).lngCountSet = cmb_Count1.SelectedIndex
            If cmb_Count1.SelectedIndex <> 0 Then
                NUD_Count1.Enabled = False
                NUD_Count1F.Enabled = False
                NUD_Count1T.Enabled = False
            Else
                NUD_Count1.Enabled = True
                NUD_Count1F.Enabled = True
                NUD_Count1T.Enabled = True
            End If
            ' The total time depends on the count settings, so it is recomputed on every change.
            txt_SumTime.Text = GetSumTime()
            BleChagePrg = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' カウント1 値変更
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NUD_Count1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUD_Count1.ValueChanged
        Try
            ' BleNUDChanged acts as a one-shot skip: if it is set, this event clears it and
            ' returns without updating anything.
            If BleNUDChanged Then
                BleNUDChanged = False
                Exit Sub
            End If
            ' While BleLoadChanged is set, the spin box values are not written back to the data,
            ' but the total time is still recomputed and the program is still flagged as changed.
            If Not BleLoadChanged Then
                ' Count, from and to are all written together, so the stored triple always matches
                ' the three boxes at that moment.
                With g_PgmData2.DataIdxInf.Count(0)
                    .lngCount = CType(NUD_Count1.Value, Long)
                    .lngFrom = CType(NUD_Count1F.Value, Long)
                    .lngTo = CType(NUD_Count1T.Value, Long)
                End With
            End If
            txt_SumTime.Text = GetSumTime()
            BleChagePrg = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub NUD_Count1F_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUD_Count1F.ValueChanged
        Try
            If BleNUDChanged Then
                BleNUDChanged = False
                Exit Sub
            End If
            ' Keeps To at or above From. For example, From 5 with To 3 raises To to 5, which fires
            ' NUD_Count1T_ValueChanged in a nested call; its own check then finds nothing to
            ' correct.
            If NUD_Count1T.Value < NUD_Count1F.Value Then NUD_Count1T.Value = NUD_Count1F.Value
            If Not BleLoadChanged Then
                With g_PgmData2.DataIdxInf.Count(0)
                    .lngFrom = CType(NUD_Count1F.Value, Long)
                    .lngTo = CType(NUD_Count1T.Value, Long)
                End With
            End If
            txt_SumTime.Text = GetSumTime()
            BleChagePrg = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub NUD_Count1T_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUD_Count1T.ValueChanged
        Try
            If BleNUDChanged Then
                BleNUDChanged = False
                Exit Sub
            End If
            ' Mirror of the From handler: lowering To below From pulls From down to the same
            ' value, which raises From's ValueChanged once.
            If NUD_Count1F.Value > NUD_Count1T.Value Then NUD_Count1F.Value = NUD_Count1T.Value
            If Not BleLoadChanged Then
                With g_PgmData2.DataIdxInf.Count(0)
                    .lngFrom = CType(NUD_Count1F.Value, Long)
                    .lngTo = CType(NUD_Count1T.Value, Long)
                End With
            End If
            txt_SumTime.Text = GetSumTime()
            BleChagePrg = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' カウント2
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmb_Count2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Count2.SelectedIndexChanged
        Try
            ' Same as the first counter, but for Count(1) and its three spin boxes.
            g_PgmData2.DataIdxInf.Count(1).lngCountSet = cmb_Count2.SelectedIndex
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
            BleChagePrg = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' カウント2 値変更
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NUD_Count2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUD_Count2.ValueChanged
        Try
            ' Uses the same one-shot BleNUDChanged skip and BleLoadChanged guard as the first
            ' counter's handler.
            If BleNUDChanged Then
                BleNUDChanged = False
                Exit Sub
            End If
            If Not BleLoadChanged Then
                With g_PgmData2.DataIdxInf.Count(1)
                    .lngCount = CType(NUD_Count2.Value, Long)
                    .lngFrom = CType(NUD_Count2F.Value, Long)
                    .lngTo = CType(NUD_Count2T.Value, Long)
                End With
            End If
            txt_SumTime.Text = GetSumTime()
            BleChagePrg = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

End Class
End Namespace
