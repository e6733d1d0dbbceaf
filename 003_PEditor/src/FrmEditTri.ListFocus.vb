' Moves keyboard focus around an editing grid, and edits the step table g_PgmData3.str_Data from a
' context menu. The grid has 27 control arrays as columns, indexed by the row number in each
' control's Tag (0 to 6), and VSB_List scrolls which steps those rows show. ListFocus works out a
' column index and a row from the control that had focus, finds the next enabled control for the
' key given, and may scroll first. The menu handlers work on steps 1 to 99 and columns 1 to 28.
' They rely on CMS_List_Opening storing the clicked step, and on the str_CopyData buffer. Every
' edit redraws the grid with ListMove and flags the program as changed through
' SetBleChagePrg(True).
Namespace EditTri
Partial Public Class FrmEditTri
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the control that had focus and a key code. Arrow keys move within the grid, -1
    ''' advances to the next enabled field and wraps to the next row, and -2 and -3 jump to
    ''' cmb_StartTemp and cmd_Graph. The column comes from the control's name and the row from its
    ''' Tag. The target is focused at the end, and only when bleExec was set.
    ''' </summary>
    Private Sub ListFocus(ByVal objCont As Object, ByVal intKeyCode As Keys)

        Dim t As Integer
        Dim i As Integer
        ' Position in this array is the column index used by every Select Case below, so inserting
        ' or reordering a name shifts all the case numbers after it.
        Dim strCont() As String = {"txt_Temp", "txt_Humi", "txt_Press", "cmb_PressCtrl", "cmb_Vent", "txt_TimeH", _
                                   "txt_TimeM", "txt_TimeS", "cmb_Sample", "txt_DevMax", "txt_DevMin", "cmb_Temp", _
                                   "txt_ChangeRate", "cmb_Humi", "cmb_Press", "txt_InertCnt", "txt_InertMax", _
                                   "txt_InertMin", "cmb_Soak", "cmb_Pause", "cmb_Wind", "txt_Ref", "cmb_Heater", _
                                   "cmb_Dehu", "cmb_SubHu", "cmb_AutoDrain", "txt_TSON"}
        ' Stays False when a Left or Right search finds no enabled control, so focus does not move
        ' at all.
        Dim bleExec As Boolean = False
        'ｺﾝﾄﾛｰﾙを区別する番号を取得
        For t = 0 To strCont.Length - 1
            ' Name is read late-bound from an Object. A control whose name is not in the list
            ' leaves i at 0 and is treated as the txt_Temp column.
            If objCont.Name = strCont(t) Then
                i = t
                Exit For
            End If
        Next
        'ﾛｰｶﾙ変数に格納
        t = objCont.Tag
        'キーコードによって処理を判別
        Select Case intKeyCode
            ' Up keeps the column. It moves up one row, or on row 0 scrolls the list up one step
            ' if it is not already at the minimum.
            Case Keys.Up
                If t > 0 Then
                    t = t - 1
                Else
                    ' Scrolling changes which steps the rows show, so ListMove redraws them and
                    ' focus stays on row 0, now holding the previous step.
                    If VSB_List.Value > VSB_List.Minimum Then
                        VSB_List.Value -= 1
                        ListMove(VSB_List.Value)
                    End If
                End If
                bleExec = True
            ' Down is the mirror of Up. It moves down a row until row 6, then scrolls the list by
            ' one step.
            Case Keys.Down
                If t < 6 Then
                    t = t + 1
                Else
                    ' Stopping at Maximum minus 6 keeps the seven rows on real entries. For
                    ' example, with Maximum 99 the top step can go no further than 93, so rows 0
                    ' to 6 show 93 to 99.
                    If VSB_List.Value < (VSB_List.Maximum - 6) Then
                        VSB_List.Value += 1
                        ListMove(VSB_List.Value)
                    End If
                End If
                bleExec = True
            ' Left keeps the row and searches the columns below the current one, from right to
            ' left, for an enabled control. It does not wrap to the previous row.
            Case Keys.Left
                i = i - 1
                ' The loop ends either through Exit Do on an enabled control, with bleExec set, or
                ' when i falls below 0, in which case nothing is focused.
                Do Until i < 0
                    Select Case i
                        Case 0   'txt_Temp
                            If txt_Temp(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 1   'txt_Humi
                            If txt_Humi(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 2   'txt_Press
                            If txt_Press(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 3   'cmb_PressCtrl
                            If cmb_PressCtrl(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 4   'cmb_Vent
                            If cmb_Vent(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 5   'txt_TimeH
                            If txt_TimeH(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 6   'txt_TimeM
                            If txt_TimeM(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 7   'txt_TimeS
                            If txt_TimeS(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 8   'cmb_Sample
                            If cmb_Sample(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 9   'txt_DevMax
                            If txt_DevMax(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 10   'txt_DevMin
                            If txt_DevMin(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 11   'cmb_Temp
                            If cmb_Temp(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 12   'txt_ChangeRate
                            If txt_ChangeRate(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 13   'cmb_Humi
                            If cmb_Humi(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 14   'cmb_Press
                            If cmb_Press(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 15   'txt_InertCnt
                            If txt_InertCnt(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 16   'txt_InertMax
                            If txt_InertMax(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 17   'txt_InertMin
                            If txt_InertMin(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 18   'cmb_Soak
                            If cmb_Soak(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 19   'cmb_Pause
                            If cmb_Pause(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 20   'cmb_Wind
                            If cmb_Wind(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 21   'txt_Ref
                            If txt_Ref(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 22   'cmb_Heater
                            If cmb_Heater(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 23   'cmb_Dehu
                            If cmb_Dehu(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 24   'cmb_SubHu
                            If cmb_SubHu(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 25   'cmb_AutoDrain
                            If cmb_AutoDrain(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                    End Select
                    ' Disabled columns are skipped, so several greyed fields can be jumped in a
                    ' single key press.
                    i = i - 1
                Loop
            ' Right searches the higher columns in the same row for the first enabled control.
            ' From the last column, i starts at 27, the loop never runs and focus stays put.
            Case Keys.Right
                i = i + 1
                ' Bounded by the array length, so a search that finds nothing ends with i equal to
                ' 27.
                Do Until i >= strCont.Length
                    Select Case i
                        Case 1   'txt_Humi
                            If txt_Humi(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 2   'txt_Press
                            If txt_Press(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 3   'cmb_PressCtrl
                            If cmb_PressCtrl(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 4   'cmb_Vent
                            If cmb_Vent(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 5   'txt_TimeH
                            If txt_TimeH(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 6   'txt_TimeM
                            If txt_TimeM(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 7   'txt_TimeS
                            If txt_TimeS(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 8   'cmb_Sample
                            If cmb_Sample(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 9   'txt_DevMax
                            If txt_DevMax(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 10   'txt_DevMin
                            If txt_DevMin(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 11   'cmb_Temp
                            If cmb_Temp(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 12   'txt_ChangeRate
                            If txt_ChangeRate(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 13   'cmb_Humi
                            If cmb_Humi(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 14   'cmb_Press
                            If cmb_Press(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 15   'txt_InertCnt
                            If txt_InertCnt(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 16   'txt_InertMax
                            If txt_InertMax(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 17   'txt_InertMin
                            If txt_InertMin(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 18   'cmb_Soak
                            If cmb_Soak(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 19   'cmb_Pause
                            If cmb_Pause(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 20   'cmb_Wind
                            If cmb_Wind(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 21   'txt_Ref
                            If txt_Ref(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 22   'cmb_Heater
                            If cmb_Heater(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 23   'cmb_Dehu
                            If cmb_Dehu(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 24   'cmb_SubHu
                            If cmb_SubHu(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 25   'cmb_AutoDrain
                            If cmb_AutoDrain(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                        Case 26   'txt_TSON
                            If txt_TSON(t).Enabled Then
                                bleExec = True
                                Exit Do
                            End If
                    End Select
                    i += 1
                Loop
            ' Code -1 is the Enter-style advance. Like Right it looks for the next enabled field,
            ' but when the row runs out it continues into the next row and may scroll.
            Case -1
                i = i + 1
                ' When cmb_Sample is not set to the ON_F text, the two fields after it are
                ' skipped. From cmb_Sample at index 8, i becomes 9 + 2 = 11, so cmb_Temp is the
                ' next candidate instead of txt_DevMax.
                If objCont.name = "cmb_Sample" Then
                    If cmb_Sample(t).Text <> rm.getString("ON_F") Then i = i + 2
                End If
                ' Same search as Right, except that it does not set bleExec. The flag is set once
                ' after the search instead.
                Do Until i >= strCont.Length
                    Select Case i
                        Case 1   'txt_Humi
                            If txt_Humi(t).Enabled Then
                                Exit Do
                            End If
                        Case 2   'txt_Press
                            If txt_Press(t).Enabled Then
                                Exit Do
                            End If
                        Case 3   'cmb_PressCtrl
                            If cmb_PressCtrl(t).Enabled Then
                                Exit Do
                            End If
                        Case 4   'cmb_Vent
                            If cmb_Vent(t).Enabled Then
                                Exit Do
                            End If
                        Case 5   'txt_TimeH
                            If txt_TimeH(t).Enabled Then
                                Exit Do
                            End If
                        Case 6   'txt_TimeM
                            If txt_TimeM(t).Enabled Then
                                Exit Do
                            End If
                        Case 7   'txt_TimeS
                            If txt_TimeS(t).Enabled Then
                                Exit Do
                            End If
                        Case 8   'cmb_Sample
                            If cmb_Sample(t).Enabled Then
                                Exit Do
                            End If
                        Case 9   'txt_DevMax
                            If txt_DevMax(t).Enabled Then
                                Exit Do
                            End If
                        Case 10   'txt_DevMin
                            If txt_DevMin(t).Enabled Then
                                Exit Do
                            End If
                        Case 11   'cmb_Temp
                            If cmb_Temp(t).Enabled Then
                                Exit Do
                            End If
                        Case 12   'txt_ChangeRate
                            If txt_ChangeRate(t).Enabled Then
                                Exit Do
                            End If
                        Case 13   'cmb_Humi
                            If cmb_Humi(t).Enabled Then
                                Exit Do
                            End If
                        Case 14   'cmb_Press
                            If cmb_Press(t).Enabled Then
                                Exit Do
                            End If
                        Case 15   'txt_InertCnt
                            If txt_InertCnt(t).Enabled Then
                                Exit Do
                            End If
                        Case 16   'txt_InertMax
                            If txt_InertMax(t).Enabled Then
                                Exit Do
                            End If
                        Case 17   'txt_InertMin
                            If txt_InertMin(t).Enabled Then
                                Exit Do
                            End If
                        Case 18   'cmb_Soak
                            If cmb_Soak(t).Enabled Then
                                Exit Do
                            End If
                        Case 19   'cmb_Pause
                            If cmb_Pause(t).Enabled Then
                                Exit Do
                            End If
                        Case 20   'cmb_Wind
                            If cmb_Wind(t).Enabled Then
                                Exit Do
                            End If
                        Case 21   'txt_Ref
                            If txt_Ref(t).Enabled Then
                                Exit Do
                            End If
                        Case 22   'cmb_Heater
                            If cmb_Heater(t).Enabled Then
                                Exit Do
                            End If
                        Case 23   'cmb_Dehu
                            If cmb_Dehu(t).Enabled Then
                                Exit Do
                            End If
                        Case 24   'cmb_SubHu
                            If cmb_SubHu(t).Enabled Then
                                Exit Do
                            End If
                        Case 25   'cmb_AutoDrain
                            If cmb_AutoDrain(t).Enabled Then
                                Exit Do
                            End If
                        Case 26   'txt_TSON
                            If txt_TSON(t).Enabled Then
                                Exit Do
                            End If
                    End Select
                    i += 1
                Loop
                '個別の最後なら次のコントロールへ
                If i = 27 Then
                    'Enterタブを使用したのでListDispと関連して使用
                    bleListEndTab = True

                    ' Reaching the end of a row moves to txt_Temp on the next row, scrolling when
                    ' already on row 6.
                    If t < 6 Then
                        t = t + 1
                    Else
                        ' With no more steps to scroll to, focus leaves the grid for cmb_StartTemp
                        ' and the method returns before the shared focus step.
                        If VSB_List.Value < (VSB_List.Maximum - 6) Then
                            VSB_List.Value += 1
                        Else
                            cmb_StartTemp.Focus()
                            Exit Sub
                        End If
                    End If
                    ' Called even when only the row changed, so the grid is redrawn before
                    ' txt_Temp on the new row takes focus.
                    ListMove(VSB_List.Value)
                    txt_Temp(t).Focus()
                End If
                ' When i is 27 no case below matches, so the txt_Temp focus set above is the one
                ' that stays.
                bleExec = True
            ' Codes -2 and -3 move focus straight out of the grid and return without using i or t.
            Case -2
                cmb_StartTemp.Focus()
                Exit Sub
            Case -3
                cmd_Graph.Focus()
                Exit Sub
        End Select

        'ﾌｫｰｶｽ移動
        If bleExec Then
            ' Single place where focus moves for all key paths, using the column i and row t
            ' worked out above.
            Select Case i
                Case 0   'txt_Temp
                    txt_Temp(t).Focus()
                Case 1   'txt_Humi
                    txt_Humi(t).Focus()
                Case 2   'txt_Press
                    txt_Press(t).Focus()
                Case 3   'cmb_PressCtrl
                    cmb_PressCtrl(t).Focus()
                Case 4   'cmb_Vent
                    cmb_Vent(t).Focus()
                Case 5   'txt_TimeH
                    txt_TimeH(t).Focus()
                Case 6   'txt_TimeM
                    txt_TimeM(t).Focus()
                Case 7   'txt_TimeS
                    txt_TimeS(t).Focus()
                Case 8   'cmb_Sample
                    cmb_Sample(t).Focus()
                Case 9   'txt_DevMax
                    txt_DevMax(t).Focus()
                Case 10   'txt_DevMin
                    txt_DevMin(t).Focus()
                Case 11   'cmb_Temp
                    cmb_Temp(t).Focus()
                Case 12   'txt_ChangeRate
                    txt_ChangeRate(t).Focus()
                Case 13   'cmb_Humi
                    cmb_Humi(t).Focus()
                Case 14   'cmb_Press
                    cmb_Press(t).Focus()
                Case 15   'txt_InertCnt
                    txt_InertCnt(t).Focus()
                Case 16   'txt_InertMax
                    txt_InertMax(t).Focus()
                Case 17   'txt_InertMin
                    txt_InertMin(t).Focus()
                Case 18   'cmb_Soak
                    cmb_Soak(t).Focus()
                Case 19   'cmb_Pause
                    cmb_Pause(t).Focus()
                Case 20   'cmb_Wind
                    cmb_Wind(t).Focus()
                Case 21   'txt_Ref
                    txt_Ref(t).Focus()
                Case 22   'cmb_Heater
                    cmb_Heater(t).Focus()
                Case 23   'cmb_Dehu
                    cmb_Dehu(t).Focus()
                Case 24   'cmb_SubHu
                    cmb_SubHu(t).Focus()
                Case 25   'cmb_AutoDrain
                    cmb_AutoDrain(t).Focus()
                Case 26   'txt_TSON
                    txt_TSON(t).Focus()
            End Select
        End If
    End Sub

#Region "ｺﾝﾃｷｽﾄセット"
    ''' <summary>
    ''' Runs before the menu is shown. It reads the step number from the clicked control's text,
    ''' stores it in CMS_List.Tag for the click handlers, and enables menu items from whether that
    ''' step holds data and what the copy buffer holds.
    ''' </summary>
    Private Sub CMS_List_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMS_List.Opening

        Try
            ' Text of the source control is converted implicitly to an Integer. Non-numeric text
            ' throws and lands in the Catch, and the menu then opens with its item states
            ' unchanged.
            Dim intStep As Integer = CType(sender, ContextMenuStrip).SourceControl.Text

            Dim i As Integer, bleData As Boolean
            ' A step counts as having data if any one of columns 1 to 28 is non-empty. Only then
            ' can it be copied.
            For i = 1 To 28
                If g_PgmData3.str_Data(intStep, i) <> "" Then
                    bleData = True
                    Exit For
                End If
            Next

            ' Click handlers read this step back from the owning strip's Tag, so it must be set
            ' before any item can be clicked.
            CMS_List.Tag = intStep

            '追加
            TSM_List_Add.Enabled = (intStep < 99)

            'ｺﾋﾟｰ
            If str_CopyData(0) = "" Then
                '空
                TSM_List_Copy.Enabled = bleData
                '貼付
                TSM_List_Pase.Enabled = False
                ' With nothing copied yet, str_CopyData(0) is blank, so there is nothing to paste
                ' or insert.
                TSM_List_CopyIns.Enabled = False
            Else
                ' str_CopyData(0) holds the step number as text, set by TSM_List_Copy_Click.
                ' Comparing it with the step formatted as digits tells whether the menu was opened
                ' on the step that was copied.
                If intStep.ToString("#") = str_CopyData(0) Then
                    '同じてﾞｰﾀなら貼付不可
                    TSM_List_Copy.Enabled = False
                    TSM_List_Pase.Enabled = False
                    ' On the source step itself, plain paste would write the same data back, but
                    ' inserting a duplicate row is still allowed.
                    TSM_List_CopyIns.Enabled = True
                Else
                    '空ならｺﾋﾟｰ不可

                    TSM_List_Copy.Enabled = bleData
                    ' A different step can be overwritten with, or get inserted before it, the
                    ' copied row. It can also be copied itself, replacing the buffer, when it
                    ' holds data.
                    TSM_List_Pase.Enabled = True
                    TSM_List_CopyIns.Enabled = True
                End If
            End If

        Catch ex As Exception
            ' Any failure in this handler only shows its message in a box.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    ''' <summary>
    ''' Blanks all 28 columns of the clicked step in place. The steps after it do not move.
    ''' </summary>
    Private Sub TSM_List_Clera_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_List_Clera.Click
        '消去
        Try
            ' Step number comes from the owning strip's Tag, the value CMS_List_Opening put into
            ' CMS_List.Tag.
            Dim p As Integer = CType(TSM_List_Clera.Owner.Tag, Integer)
            Dim i As Integer

            For i = 1 To 28
                g_PgmData3.str_Data(p, i) = ""
            Next

            '更新
            ListMove(VSB_List.Value)
            ' Marks the program as changed after the grid is redrawn with the blank step.
            SetBleChagePrg(True)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts an empty step at the clicked position, pushing that step and every later one down by
    ''' one, within the fixed limit of 99 steps.
    ''' </summary>
    Private Sub TSM_List_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_List_Add.Click
        '追加
        Try
            Dim p As Integer = CType(TSM_List_Clera.Owner.Tag, Integer)
            Dim i As Integer, j As Integer

            ' Step 99 is the last slot. If it holds anything the shift would push it off the end,
            ' so the insert is refused with the ADD_MAX message.
            Dim bleData As Boolean = False
            For j = 1 To 28
                If g_PgmData3.str_Data(99, j) <> "" Then
                    bleData = True
                    Exit For
                End If
            Next

            If bleData Then
                MessageBox.Show(MsgStrAdjustment(rm.getString("ADD_MAX")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            Else
                ' Copying runs from the bottom up so that each step is read before it is
                ' overwritten. For example, with p = 5, step 98 goes to 99 first, then 97 to 98,
                ' and so on until step 5 goes to 6.
                For i = 98 To p Step -1
                    For j = 1 To 28
                        g_PgmData3.str_Data(i + 1, j) = g_PgmData3.str_Data(i, j)
                    Next
                Next
            End If

            ' Step p still holds its old values after the shift, because they now also sit in p +
            ' 1, so it is cleared to give the new empty step.
            For j = 1 To 28
                g_PgmData3.str_Data(p, j) = ""
            Next

            '更新
            ListMove(VSB_List.Value)
            SetBleChagePrg(True)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Works out a step's duration from its temperature change and a change rate, writes it into
    ''' column 7 as hours, minutes and seconds, and returns it. Every early exit or error returns
    ''' Nothing, which for a TimeSpan is zero.
    ''' </summary>
    Public Function AskTime(ByVal intStep As Integer) As TimeSpan
        '温度変化率からTimeSpanを返す
        Try
            ' Only steps whose column 11 holds the ON_CR text use a change rate. Any other value
            ' returns zero without touching the step.
            If g_PgmData3.str_Data(intStep, 11) <> rm.getString("ON_CR") Then
                Exit Try
            End If

            ' When lngCngRate is not 1 in the program settings, the rate setting on the step is
            ' switched back to OFF_F.
            If g_PrgInit.PrgInit.lngCngRate <> 1 Then
                g_PgmData3.str_Data(intStep, 11) = rm.getString("OFF_F")
                Exit Try
            End If

            ' Step 1 has no earlier step to take a starting temperature from, so the rate mode is
            ' refused and switched off.
            If intStep = 1 Then
                MessageBox.Show(rm.getString("CHGRATE_ERROR_STEP1"), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                g_PgmData3.str_Data(intStep, 11) = rm.getString("OFF_F")
                Exit Try
            End If

            'データ判定
            If IsNumeric(g_PgmData3.str_Data(intStep, 1)) = False OrElse IsNumeric(g_PgmData3.str_Data(intStep - 1, 1)) = False Then
                MessageBox.Show(rm.getString("CHGRATE_ERROR_TEMP"), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                g_PgmData3.str_Data(intStep, 11) = rm.getString("OFF_F")
                Exit Try
            End If


            ' Temperature change is the step's column 1 minus the previous step's column 1. It may
            ' be negative, and the sign is dropped later.
            Dim dblTime As Double = (Double.Parse(g_PgmData3.str_Data(intStep, 1)) - Double.Parse(g_PgmData3.str_Data(intStep - 1, 1)))
            'ﾀﾞﾌﾞる？
            If g_PgmData3.str_Data(intStep, 12) = 0 Then
                ' A rate of zero would divide by zero, so the method returns zero and leaves
                ' column 7 as it was.
                Exit Try
            End If
            ' Change divided by the rate in column 12, then multiplied by 60. The resulting whole
            ' number is used as seconds below, and Format with "0" rounds it to the nearest
            ' integer.
            dblTime /= Double.Parse(g_PgmData3.str_Data(intStep, 12))
            '分に換算
            dblTime *= 60
            '符号を捨てる
            dblTime = Math.Abs(dblTime)
            '小数点以下を捨てる
            dblTime = Format(dblTime, "0")

            ' Worked example: from 25 to 85 at a rate of 2, the change is 60, 60 / 2 = 30, and 30
            ' × 60 = 1800 seconds, which is a TimeSpan of 30 minutes.
            Dim ts As TimeSpan = New TimeSpan(0, 0, dblTime)
            ' Hours come from TotalHours, not the Hours component, so durations of a day or more
            ' do not wrap. They are padded to four digits, and minutes and seconds to two.
            Dim H = Convert.ToUInt32(Math.Floor(ts.TotalHours)).ToString("0000")
            Dim M = Convert.ToUInt32(ts.Minutes).ToString("00")
            Dim S = Convert.ToUInt32(ts.Seconds).ToString("00")
            ' The 1800-second example is stored in column 7 as "0000:30:00".
            g_PgmData3.str_Data(intStep, 7) = H & ":" & M & ":" & S

            Return ts

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        ' Reached by every early exit and by the Catch. Callers see a zero TimeSpan in both cases.
        Return Nothing
    End Function

    ''' <summary>
    ''' Deletes the clicked step by moving every later step up one place and blanking step 99, so
    ''' the table stays packed from the top.
    ''' </summary>
    Private Sub TSM_List_Del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_List_Del.Click
        '削除
        Try
            Dim p As Integer = CType(TSM_List_Clera.Owner.Tag, Integer)
            Dim i As Integer, j As Integer

            ' Copying runs upward so that each source is read before it is overwritten. With p =
            ' 10, step 11 goes to 10, then 12 to 11, up to 99 to 98.
            For i = p + 1 To 99
                For j = 1 To 28
                    g_PgmData3.str_Data(i - 1, j) = g_PgmData3.str_Data(i, j)
                Next
            Next

            ' After the shift, steps 98 and 99 hold the same data, so the last slot is cleared.
            For j = 1 To 28
                g_PgmData3.str_Data(99, j) = ""
            Next

            '更新
            ListMove(VSB_List.Value)
            SetBleChagePrg(True)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the clicked step's 28 columns in str_CopyData(1 to 28) and the step number in slot 0.
    ''' Slot 0 is what CMS_List_Opening checks to enable Paste and Insert Copy.
    ''' </summary>
    Private Sub TSM_List_Copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_List_Copy.Click
        'ｺﾋﾟｰ
        Try
            Dim p As Integer = CType(TSM_List_Clera.Owner.Tag, Integer)
            Dim i As Integer

            For i = 1 To 28
                str_CopyData(i) = g_PgmData3.str_Data(p, i)
            Next
            ' Step number is stored as text and compared later against the step formatted with
            ' "#". A later copy replaces the buffer entirely.
            str_CopyData(0) = p

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites all 28 columns of the clicked step with the buffer. Nothing is shifted, so the
    ''' old contents of the step are lost.
    ''' </summary>
    Private Sub TSM_List_Pase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_List_Pase.Click
        '貼り付け
        Try
            Dim p As Integer = CType(TSM_List_Clera.Owner.Tag, Integer)
            Dim i As Integer

            For i = 1 To 28
                g_PgmData3.str_Data(p, i) = str_CopyData(i)
            Next

            '更新
            ListMove(VSB_List.Value)
            SetBleChagePrg(True)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Combines the insert of TSM_List_Add_Click with a paste, so the copied row appears at the
    ''' clicked step and everything from there on moves down one place.
    ''' </summary>
    Private Sub TSM_List_CopyIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_List_CopyIns.Click
        'ｺﾋﾟｰした行を挿入
        Try
            Dim p As Integer = CType(TSM_List_Clera.Owner.Tag, Integer)
            Dim i As Integer, j As Integer

            ' As the insert: data in step 99 blocks it, and steps p to 98 move down by one.
            For j = 1 To 28
                If g_PgmData3.str_Data(99, j) <> "" Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("ADD_MAX")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
            Next
            ' Bottom-up order is needed for the same reason as in the insert. Each step is copied
            ' into the next one before it is overwritten.
            For i = 98 To p Step -1
                For j = 1 To 28
                    g_PgmData3.str_Data(i + 1, j) = g_PgmData3.str_Data(i, j)
                Next
            Next

            ' The freed step takes the copied columns.
            For j = 1 To 28
                g_PgmData3.str_Data(p, j) = str_CopyData(j)
            Next

            '更新
            ListMove(VSB_List.Value)
            ' Marks the program as changed only after the shift and the fill have both finished.
            ' The limit message exits before this line.
            SetBleChagePrg(True)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

#End Region

End Class
End Namespace
