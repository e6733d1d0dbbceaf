' Handles keyboard navigation across the step list's grid of edit controls, context-menu editing
' of whole step rows, and the exit-processing and first-count settings. ListFocus maps the focused
' control to a column index and a visible row slot, finds the next enabled control, and scrolls
' VSB_List through ListMove when the move leaves the seven visible rows. The menu handlers share
' the row number that CMS_List_Opening stores in the menu's Tag, and edit rows 1 to 99, fields 1
' to 28, of g_PgmData1.str_Data. Copy, paste and copy-insert pass data through str_CopyData, whose
' element 0 remembers the source row. Every handler that edits data redraws the list and calls
' SetBleChagePrg(True).
Imports P_Editor.Module1

Partial Public Class FrmEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Moves focus from objCont according to intKeyCode: the arrow keys or one of the negative
    ''' codes -1, -2 and -3 that callers cast to Keys. Disabled controls are skipped, and the move
    ''' jumps to label C with bleSet True once a target column is found. If a sideways search finds
    ''' no enabled control, bleSet stays False and focus does not change.
    ''' </summary>
    Private Sub ListFocus(ByVal objCont As Object, ByVal intKeyCode As Keys)

        Dim intListItem As Integer
        Dim intListLine As Integer
        Dim i As Integer
        Dim bleSet As Boolean

        ' The order of these names defines the column indexes 0 to 25 used by every Select Case
        ' below, so adding or reordering a column means changing this array and all four Select
        ' blocks together.
        Dim strEditControl() As String = {"txt_Temp", "txt_Humi", "txt_Press", "cmb_PressCtrl", _
                                          "cmb_Vent", "txt_TimeH", "txt_TimeM", "txt_TimeS", "cmb_Sample", "txt_DevMax", _
                                          "txt_DevMin", "cmb_Temp", "cmb_Humi", "cmb_Press", _
                                          "txt_InertCnt", "txt_InertMax", "txt_InertMin", "cmb_Soak", _
                                          "cmb_Pause", "cmb_Wind", "txt_Ref", "cmb_Heater", "cmb_Dehu", "cmb_SubHu", "cmb_AutoDrain", "txt_TSON"}


        ' Find the index of the array element.
        For i = 0 To strEditControl.Length - 1

            ' The Name lookup is late-bound. If no name matches, intListItem keeps its default of
            ' 0 and the control is treated as the first column.
            If (CType(objCont, Object).Name) = strEditControl(i) Then

                intListItem = i
                Exit For

            End If

        Next

        ' The Tag holds the control's visible row slot, not the data row. The Up and Down code
        ' keeps it between 0 and 6, and VSB_List.Value supplies the scroll offset.
        intListLine = CType(objCont, Object).Tag()

        Select Case intKeyCode

            Case Keys.Left

                ' Steps one column left, then walks further left until a control is enabled.
                ' Starting from column 0 gives -1, so the loop does not run and focus stays put.
                intListItem -= 1

                ' No Case 25 is needed because the walk starts at most at 24. This is also true
                ' when the focused control is txt_TSON at index 25.
                Do While intListItem >= 0

                    Select Case intListItem
                        Case 0
                            If (txt_Temp(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 1
                            If (txt_Humi(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 2
                            If (txt_Press(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 3
                            If (cmb_PressCtrl(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 4
                            If (cmb_Vent(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 5
                            If (txt_TimeH(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 6
                            If (txt_TimeM(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 7
                            If (txt_TimeS(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 8
                            If (cmb_Sample(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 9
                            If (txt_DevMax(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 10
                            If (txt_DevMin(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 11
                            If (cmb_Temp(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 12
                            If (cmb_Humi(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 13
                            If (cmb_Press(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 14
                            If (txt_InertCnt(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 15
                            If (txt_InertMax(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 16
                            If (txt_InertMin(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 17
                            If (cmb_Soak(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 18
                            If (cmb_Pause(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 19
                            If (cmb_Wind(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 20
                            If (txt_Ref(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 21
                            If (cmb_Heater(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 22
                            If (cmb_Dehu(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 23
                            If (cmb_SubHu(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 24
                            If (cmb_AutoDrain(intListLine).Enabled = True) Then bleSet = True : GoTo C
                    End Select

                    intListItem -= 1

                Loop

            Case Keys.Right
                ' Moving right always starts at index 1 or higher, which is why the Select below
                ' has no Case 0. Past the last column the loop ends with no focus change, and
                ' there is no wrap to the next row.
                intListItem += 1

                Do While intListItem < strEditControl.Length

                    Select Case intListItem
                        Case 1
                            If (txt_Humi(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 2
                            If (txt_Press(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 3
                            If (cmb_PressCtrl(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 4
                            If (cmb_Vent(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 5
                            If (txt_TimeH(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 6
                            If (txt_TimeM(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 7
                            If (txt_TimeS(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 8
                            If (cmb_Sample(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 9
                            If (txt_DevMax(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 10
                            If (txt_DevMin(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 11
                            If (cmb_Temp(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 12
                            If (cmb_Humi(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 13
                            If (cmb_Press(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 14
                            If (txt_InertCnt(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 15
                            If (txt_InertMax(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 16
                            If (txt_InertMin(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 17
                            If (cmb_Soak(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 18
                            If (cmb_Pause(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 19
                            If (cmb_Wind(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 20
                            If (txt_Ref(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 21
                            If (cmb_Heater(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 22
                            If (cmb_Dehu(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 23
                            If (cmb_SubHu(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 24
                            If (cmb_AutoDrain(intListLine).Enabled = True) Then bleSet = True : GoTo C
                        Case 25
                            If (txt_TSON(intListLine).Enabled = True) Then bleSet = True : GoTo C
                    End Select

                    intListItem += 1

                Loop

            ' The -1 code advances like Right, but when no enabled column remains, it continues on
            ' the first column of the next row instead of stopping.
            Case CType(-1, Keys)

                intListItem += 1

                ' When cmb_Sample does not show the ON_F resource text, the next two columns are
                ' skipped. Example: from cmb_Sample at 8, the index becomes 9 and then 11, so
                ' focus goes to cmb_Temp and passes over txt_DevMax and txt_DevMin.
                If (CType(objCont, Object).name = "cmb_Sample" AndAlso cmb_Sample(intListLine).Text <> rm.getString("ON_F")) Then
                    intListItem += 2
                End If

                Do While intListItem < strEditControl.Length

                    Select Case intListItem
                        Case 1
                            If (txt_Humi(intListLine).Enabled = True) Then GoTo A
                        Case 2
                            If (txt_Press(intListLine).Enabled = True) Then GoTo A
                        Case 3
                            If (cmb_PressCtrl(intListLine).Enabled = True) Then GoTo A
                        Case 4
                            If (cmb_Vent(intListLine).Enabled = True) Then GoTo A
                        Case 5
                            If (txt_TimeH(intListLine).Enabled = True) Then GoTo A
                        Case 6
                            If (txt_TimeM(intListLine).Enabled = True) Then GoTo A
                        Case 7
                            If (txt_TimeS(intListLine).Enabled = True) Then GoTo A
                        Case 8
                            If (cmb_Sample(intListLine).Enabled = True) Then GoTo A
                        Case 9
                            If (txt_DevMax(intListLine).Enabled = True) Then GoTo A
                        Case 10
                            If (txt_DevMin(intListLine).Enabled = True) Then GoTo A
                        Case 11
                            If (cmb_Temp(intListLine).Enabled = True) Then GoTo A
                        Case 12
                            If (cmb_Humi(intListLine).Enabled = True) Then GoTo A
                        Case 13
                            If (cmb_Press(intListLine).Enabled = True) Then GoTo A
                        Case 14
                            If (txt_InertCnt(intListLine).Enabled = True) Then GoTo A
                        Case 15
                            If (txt_InertMax(intListLine).Enabled = True) Then GoTo A
                        Case 16
                            If (txt_InertMin(intListLine).Enabled = True) Then GoTo A
                        Case 17
                            If (cmb_Soak(intListLine).Enabled = True) Then GoTo A
                        Case 18
                            If (cmb_Pause(intListLine).Enabled = True) Then GoTo A
                        Case 19
                            If (cmb_Wind(intListLine).Enabled = True) Then GoTo A
                        Case 20
                            If (txt_Ref(intListLine).Enabled = True) Then GoTo A
                        Case 21
                            If (cmb_Heater(intListLine).Enabled = True) Then GoTo A
                        Case 22
                            If (cmb_Dehu(intListLine).Enabled = True) Then GoTo A
                        Case 23
                            If (cmb_SubHu(intListLine).Enabled = True) Then GoTo A
                        Case 24
                            If (cmb_AutoDrain(intListLine).Enabled = True) Then GoTo A
                        Case 25
                            If (txt_TSON(intListLine).Enabled = True) Then GoTo A
                    End Select

                    intListItem += 1

                Loop

' The walk reaches here either by finding an enabled column or by running off the end. In the
' second case intListItem equals strEditControl.Length, which is 26.
A:

                ' End of the row. bleListEndTab is set for other handlers to read, and focus moves
                ' to txt_Temp of the following row.
                If (intListItem = 26) Then

                    bleListEndTab = True

                    ' The following row is the next slot if one is visible. Otherwise the list
                    ' scrolls by one and the same slot now shows the next data row. On the last
                    ' data row, focus leaves the list for cmb_StartTemp.
                    If (intListLine < 6) Then
                        intListLine += 1
                    ElseIf (VSB_List.Value < VSB_List.Maximum - 6) Then
                        VSB_List.Value += 1
                    Else
                        cmb_StartTemp.Focus()
                        Exit Sub
                    End If

                    ' ListMove redraws the visible rows from the scroll value before focusing, so
                    ' the slot shows the right data even when only the slot changed.
                    ListMove(VSB_List.Value)
                    txt_Temp(intListLine).Focus()

                End If

                ' Setting bleSet while intListItem is 26 matches no Case at label C, so the
                ' txt_Temp focus set above is kept. Otherwise the control found by the walk is
                ' focused.
                bleSet = True

            Case Keys.Up

                ' Up keeps the same column. In the top slot it scrolls the list up by one instead,
                ' unless already at VSB_List.Minimum, in which case the same control is refocused.
                If (intListLine > 0) Then
                    intListLine -= 1
                Else
                    If (VSB_List.Value > VSB_List.Minimum) Then
                        VSB_List.Value -= 1
                        ListMove(VSB_List.Value)
                    End If
                End If

                bleSet = True

            Case Keys.Down

                ' Down mirrors Up. The Maximum - 6 bound stops scrolling once the last seven data
                ' rows fill the slots 0 to 6.
                If (intListLine < 6) Then
                    intListLine += 1
                Else
                    If (VSB_List.Value < VSB_List.Maximum - 6) Then
                        VSB_List.Value += 1
                        ListMove(VSB_List.Value)
                    End If
                End If

                bleSet = True

            Case CType(-2, Keys)
                '画面タイトルへ
                cmb_StartTemp.Focus()
                Exit Sub

            Case CType(-3, Keys)
                'グラフ画面へ
                cmd_Graph.Focus()
                Exit Sub

        End Select

C:

        ' Focuses the control at the chosen column in the chosen visible slot. The order of the
        ' cases matches strEditControl.
        If (bleSet) Then

            Select Case intListItem

                Case 0 : txt_Temp(intListLine).Focus()

                Case 1 : txt_Humi(intListLine).Focus()

                Case 2 : txt_Press(intListLine).Focus()

                Case 3 : cmb_PressCtrl(intListLine).Focus()

                Case 4 : cmb_Vent(intListLine).Focus()

                Case 5 : txt_TimeH(intListLine).Focus()

                Case 6 : txt_TimeM(intListLine).Focus()

                Case 7 : txt_TimeS(intListLine).Focus()

                Case 8 : cmb_Sample(intListLine).Focus()

                Case 9 : txt_DevMax(intListLine).Focus()

                Case 10 : txt_DevMin(intListLine).Focus()

                Case 11 : cmb_Temp(intListLine).Focus()

                Case 12 : cmb_Humi(intListLine).Focus()

                Case 13 : cmb_Press(intListLine).Focus()

                Case 14 : txt_InertCnt(intListLine).Focus()

                Case 15 : txt_InertMax(intListLine).Focus()

                Case 16 : txt_InertMin(intListLine).Focus()

                Case 17 : cmb_Soak(intListLine).Focus()

                Case 18 : cmb_Pause(intListLine).Focus()

                Case 19 : cmb_Wind(intListLine).Focus()

                Case 20 : txt_Ref(intListLine).Focus()

                Case 21 : cmb_Heater(intListLine).Focus()

                Case 22 : cmb_Dehu(intListLine).Focus()

                Case 23 : cmb_SubHu(intListLine).Focus()

                Case 24 : cmb_AutoDrain(intListLine).Focus()

                Case 25 : txt_TSON(intListLine).Focus()

            End Select

        End If

    End Sub

    'カーソル操作
    'list操作
    Private Sub CMS_List_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CMS_List.Opening
        ' Runs when the list's context menu opens. It prepares the row the later menu-item
        ' handlers act on and sets which items are enabled.
        Try
            ' The source control's Text is converted to the row number, so the menu must be opened
            ' from a control that displays a number. Otherwise the conversion throws and the catch
            ' below reports it.
            Dim intRow As Integer = CType(sender, ContextMenuStrip).SourceControl.Text
            Dim i As Integer
            Dim bleData As Boolean = False

            ' A row counts as holding data if any of fields 1 to 28 is not empty. Field 0 is not
            ' examined by this or any other handler here.
            For i = 1 To 28

                If g_PgmData1.str_Data(intRow, i) <> "" Then
                    bleData = True
                    Exit For
                End If

            Next

            ' Stored on the menu so that the click handlers, which read TSM_List_Clera.Owner.Tag,
            ' act on this row after the menu closes.
            CMS_List.Tag = intRow
            ' Insert is blocked on row 99 because the shift used by Add would have nowhere to move
            ' it.
            TSM_List_Add.Enabled = intRow < 99
            ' Element 0 of the copy buffer records the row last copied. While it is empty, nothing
            ' has been copied, so paste and copy-insert are unavailable.
            If str_CopyData(0) = "" Then

                TSM_List_Copy.Enabled = bleData
                TSM_List_Pase.Enabled = False
                TSM_List_CopyIns.Enabled = False

            ElseIf intRow.ToString("#") = str_CopyData(0) Then

                ' The row being copied from: pasting onto itself would change nothing, so only
                ' copy-insert, which duplicates it, is offered.
                TSM_List_Copy.Enabled = False
                TSM_List_Pase.Enabled = False
                TSM_List_CopyIns.Enabled = True

            Else
                TSM_List_Copy.Enabled = bleData
                TSM_List_Pase.Enabled = True
                TSM_List_CopyIns.Enabled = True

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub TSM_List_Clera_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_List_Clera.Click

        Try
            ' Blanks fields 1 to 28 of the menu's row without moving other rows, then redraws and
            ' marks the program changed.
            Dim intRow As Integer = TSM_List_Clera.Owner.Tag
            For i = 1 To 28
                g_PgmData1.str_Data(intRow, i) = ""
            Next

            ListMove(VSB_List.Value)
            SetBleChagePrg(True)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub TSM_List_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_List_Add.Click

        Try
            ' Inserts an empty row at the menu's row and pushes the rows below it down by one.
            Dim intList As Integer = TSM_List_Clera.Owner.Tag
            Dim i, ii As Integer
            Dim bleData As Boolean = False

            For ii = 1 To 28

                ' If the last row 99 has any data, the shift would lose it, so the insert is
                ' refused with the ADD_MAX message.
                If g_PgmData1.str_Data(99, ii) <> "" Then
                    bleData = True
                    Exit For
                End If

            Next

            If bleData Then
                MessageBox.Show(MsgStrAdjustment(rm.getString("ADD_MAX")), _
                                rm.getString("TAITL"), MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation, _
                                MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' Copies from the bottom up so that each row is moved before it is overwritten.
            ' Example: for intList 5, row 98 goes to 99, then 97 to 98, and so on down to 5 to 6.
            ' Row 5 is then cleared below.
            For i = 98 To intList Step -1
                For ii = 1 To 28
                    g_PgmData1.str_Data(i + 1, ii) = g_PgmData1.str_Data(i, ii)
                Next
            Next

            For ii = 1 To 28
                g_PgmData1.str_Data(intList, ii) = ""
            Next

            ListMove(VSB_List.Value)
            SetBleChagePrg(True)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Private Sub TSM_List_Del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_List_Del.Click

        Try
            Dim i, ii As Integer

            ' Deletes the menu's row by pulling every later row up by one, then clears row 99.
            ' Example: deleting row 5 copies 6 to 5, up to 99 to 98. For row 99 the loop runs from
            ' 100 to 99, does nothing, and only the clear below applies.
            For i = CInt(TSM_List_Clera.Owner.Tag) + 1 To 99
                For ii = 1 To 28
                    g_PgmData1.str_Data(i - 1, ii) = g_PgmData1.str_Data(i, ii)
                Next
            Next
            For ii = 1 To 28
                g_PgmData1.str_Data(99, ii) = ""
            Next

            ListMove(VSB_List.Value)
            SetBleChagePrg(True)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub TSM_List_Copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_List_Copy.Click

        Try
            ' Takes a snapshot of fields 1 to 28 into the buffer and records the source row in
            ' element 0. No data changes, so there is no redraw and no change flag. The buffer
            ' stays in place for any number of later pastes.
            Dim intRow As Integer = TSM_List_Clera.Owner.Tag
            For i = 1 To 28
                str_CopyData(i) = g_PgmData1.str_Data(intRow, i)
            Next
            str_CopyData(0) = intRow

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub TSM_List_Pase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_List_Pase.Click

        Try
            ' Overwrites the menu's row with the buffer. Nothing is shifted, so the row's earlier
            ' contents are lost.
            Dim intRow As Integer = TSM_List_Clera.Owner.Tag
            For i = 1 To 28
                g_PgmData1.str_Data(intRow, i) = str_CopyData(i)
            Next

            ListMove(VSB_List.Value)

            SetBleChagePrg(True)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Private Sub TSM_List_CopyIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_List_CopyIns.Click

        Try
            ' Works like Add, including the refusal when row 99 holds data and the bottom-up
            ' shift, but fills the opened row from the copy buffer instead of leaving it empty.
            Dim intList As Integer = TSM_List_Clera.Owner.Tag
            Dim i, ii As Integer
            Dim bleData As Boolean = False

            For ii = 1 To 28

                If g_PgmData1.str_Data(99, ii) <> "" Then
                    bleData = True
                    Exit For
                End If

            Next

            If bleData Then
                MessageBox.Show(MsgStrAdjustment(rm.getString("ADD_MAX")), _
                                rm.getString("TAITL"), MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation, _
                                MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            For i = 98 To intList Step -1
                For ii = 1 To 28
                    g_PgmData1.str_Data(i + 1, ii) = g_PgmData1.str_Data(i, ii)
                Next
            Next

            For ii = 1 To 28
                g_PgmData1.str_Data(intList, ii) = str_CopyData(ii)
            Next

            ListMove(VSB_List.Value)
            SetBleChagePrg(True)


        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cmb_StartTemp_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles cmb_StartTemp.PreviewKeyDown
        ' Shift+Tab on the title combo jumps back to the first visible row's txt_Temp. Marking the
        ' key as an input key stops the normal focus navigation from also acting on it.
        If e.KeyCode = Keys.Tab AndAlso e.Shift Then
            txt_Temp(0).Focus()
            CType(e, PreviewKeyDownEventArgs).IsInputKey = True
        End If

    End Sub

    Private Sub cmb_Exit_Syori_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Exit_Syori.SelectedIndexChanged
        Try
            ' Index 3 enables the program-number box and index 2 the connection-number box. Every
            ' other index disables both.
            If (cmb_Exit_Syori.SelectedIndex = 3) Then
                Me.NUD_PGMNo.Enabled = True
                Me.NUD_ConNo.Enabled = False
            ElseIf (cmb_Exit_Syori.SelectedIndex = 2) Then
                Me.NUD_PGMNo.Enabled = False
                Me.NUD_ConNo.Enabled = True
            Else
                Me.NUD_PGMNo.Enabled = False
                Me.NUD_ConNo.Enabled = False
            End If

            ' Both boxes are reloaded from the stored values on every change, so switching the
            ' option does not carry an edited box value into the data.
            Me.NUD_PGMNo.Value = CType(g_PgmData1.DataIdxInf.lngExit_PGNo, Decimal)
            Me.NUD_ConNo.Value = CType(g_PgmData1.DataIdxInf.lngExit_ConNo, Decimal)

            ' Each index stores one single-bit value. The mapping is not in index order: index 6
            ' stores 8, while indexes 3, 4 and 5 store larger bits. Any unlisted index falls back
            ' to 1.
            Select Case cmb_Exit_Syori.SelectedIndex
                Case 0
                    g_PgmData1.DataIdxInf.lngExit = 1UI
                Case 1
                    g_PgmData1.DataIdxInf.lngExit = 2UI
                Case 2
                    g_PgmData1.DataIdxInf.lngExit = 4UI
                Case 6
                    g_PgmData1.DataIdxInf.lngExit = 8UI
                Case 3
                    g_PgmData1.DataIdxInf.lngExit = 256UI
                Case 4
                    g_PgmData1.DataIdxInf.lngExit = 8388608UI
                Case 5
                    g_PgmData1.DataIdxInf.lngExit = 4194304UI
                Case Else
                    g_PgmData1.DataIdxInf.lngExit = 1UI
            End Select

            SetBleChagePrg(True)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cmb_Count1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Count1.SelectedIndexChanged
        Try
            ' The selected index is stored directly as the count setting. The count, from and to
            ' boxes are enabled only for index 0.
            g_PgmData1.DataIdxInf.Count(0).lngCountSet = cmb_Count1.SelectedIndex
            If (cmb_Count1.SelectedIndex = 0) Then
                NUD_Count1.Enabled = True
                NUD_Count1F.Enabled = True
                NUD_Count1T.Enabled = True
            Else
                NUD_Count1.Enabled = False
                NUD_Count1F.Enabled = False
                NUD_Count1T.Enabled = False
            End If
            ' The total time is recomputed because the count setting affects GetSumTime's result.
            txt_SumTime.Text = GetSumTime()
            SetBleChagePrg(True)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Private Sub NUD_Count1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_Count1.ValueChanged
        Try
            ' BleNUDChanged is a one-shot suppress flag. The first value change after it is set is
            ' ignored and clears it, with no store, no recalculation and no change mark.
            If (BleNUDChanged) Then
                BleNUDChanged = False
                Exit Sub
            End If

            ' During loading, BleLoadChanged stops the box values from being written back into the
            ' data. The total time is still recomputed and the change flag still set.
            If (BleLoadChanged = False) Then
                With g_PgmData1.DataIdxInf.Count(0)
                    .lngCount = CType(NUD_Count1.Value, Long)
                    .lngFrom = CType(NUD_Count1F.Value, Long)
                    .lngTo = CType(NUD_Count1T.Value, Long)
                End With
            End If

            txt_SumTime.Text = GetSumTime()
            SetBleChagePrg(True)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Private Sub NUD_Count1F_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_Count1F.ValueChanged
        Try
            If (BleNUDChanged) Then
                BleNUDChanged = False
                Exit Sub
            End If

            ' Keeps To at least From. Example: setting From to 5 while To shows 3 raises To to 5
            ' before both are stored.
            If (NUD_Count1T.Value < NUD_Count1F.Value) Then
                NUD_Count1T.Value = NUD_Count1F.Value
            End If

            If (BleLoadChanged = False) Then
                With g_PgmData1.DataIdxInf.Count(0)
                    .lngFrom = CType(NUD_Count1F.Value, Long)
                    .lngTo = CType(NUD_Count1T.Value, Long)
                End With
            End If

            txt_SumTime.Text = GetSumTime()
            SetBleChagePrg(True)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
