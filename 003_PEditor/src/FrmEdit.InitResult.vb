' Normalizes the loaded program table g_PgmData1 before the edit form shows it, then refreshes the
' on-screen rows. FrmInitResult finds the last used step and clamps numeric columns of each step
' into fixed or configured ranges, rewriting them as formatted text. It then passes the step count
' to the per-feature InitResult routines and blanks the grid controls of features that g_PrgInit
' marks as not 1. BleInit is raised first and cleared last, so it stays True through InitSet,
' ListMove and cmd_GOK_Click.
Partial Public Class FrmEdit
    Inherits System.Windows.Forms.Form

    Sub FrmInitResult(ByVal sender As System.Object, ByVal e As System.EventArgs)
        BleInit = True
        InitSet(False)

        Dim i As Long   'ﾙｰﾌﾟ用
        Dim j As Long   'ﾙｰﾌﾟ用
        Dim g_Last As Long = 0  '前回最終行
        ' True only when the time-signal setting strTS is non-empty and differs from the resource
        ' string OFF_F; when False the TS boxes are cleared below.
        Dim blePrg As Boolean = ((g_PrgInit.PrgInit.strTS <> "") AndAlso (g_PrgInit.PrgInit.strTS <> rm.getString("OFF_F")))
        '-----------------------------------------------
        ' 前回最終行を取得する
        '-----------------------------------------------
        For i = 99 To 1 Step -1
            ' Rows are scanned from 99 downward, and a row counts as used if any of columns 1 to
            ' 28 holds text. With rows 1 to 4 filled, g_Last becomes 4; with an empty table it
            ' stays 0 and the clamping loop does nothing.
            For j = 1 To 28
                If g_PgmData1.str_Data(i, j) <> "" Then
                    g_Last = i
                    Exit For
                End If
            Next
            ' Stops at the first used row found, since lower rows cannot raise g_Last.
            If g_Last > 0 Then Exit For
        Next

        For i = 1 To g_Last
            With g_PgmData1
                ' Column 9 is held in 0 to 50 and rewritten with strTempFormat, so 63.5 becomes 50
                ' in that format while in-range text is kept. Empty cells are skipped, and
                ' non-numeric text makes CSng raise an exception.
                If .str_Data(i, 9) <> "" Then
                    If CSng(.str_Data(i, 9)) < 0 Then
                        .str_Data(i, 9) = CStr(0L.ToString(.HedDBInf.strTempFormat))
                    ElseIf CSng(.str_Data(i, 9)) > 50 Then
                        .str_Data(i, 9) = CStr(50L.ToString(.HedDBInf.strTempFormat))
                    End If
                End If
                ' Column 10 mirrors column 9 on the negative side, held in -50 to 0.
                If .str_Data(i, 10) <> "" Then
                    If CSng(.str_Data(i, 10)) < -50 Then
                        .str_Data(i, 10) = CStr((-50L).ToString(.HedDBInf.strTempFormat))
                    ElseIf CSng(.str_Data(i, 10)) > 0 Then
                        .str_Data(i, 10) = CStr(0L.ToString(.HedDBInf.strTempFormat))
                    End If
                End If
                If g_PrgInit.PrgInit.lngPress = 1 Then
                    'NAS 規格
                    If (.str_Data(i, 3) <> rm.getString("NAS")) AndAlso (.str_Data(i, 3) <> "") Then
                        If .str_Data(i, 3) <> "NOTHING" Then
                        End If
                    End If
                    If .str_Data(i, 16) <> "" Then
                        ' Column 16 is held in 1 to 99 as a whole number.
                        If CSng(.str_Data(i, 16)) < 1 Then
                            .str_Data(i, 16) = CStr(1L.ToString("#0"))
                        ElseIf CSng(.str_Data(i, 16)) > 99 Then
                            .str_Data(i, 16) = CStr(99L.ToString("#0"))
                        End If
                    End If
                    If .str_Data(i, 17) <> "" Then
                        ' Columns 17 and 18 are clamped to lngPressMin through lngPressMax. An
                        ' out-of-range value is replaced by that bound, rounded down by
                        ' GetRoundDownVal at lngPressFormat and formatted with strPressFormat.
                        If CSng(.str_Data(i, 17)) < g_PrgInit.PrgInit.lngPressMin Then
                            .str_Data(i, 17) = CStr(GetRoundDownVal(CSng(g_PrgInit.PrgInit.lngPressMin), .HedDBInf.lngPressFormat).ToString(.HedDBInf.strPressFormat))
                        ElseIf CSng(.str_Data(i, 17)) > g_PrgInit.PrgInit.lngPressMax Then
                            .str_Data(i, 17) = CStr(GetRoundDownVal(CSng(g_PrgInit.PrgInit.lngPressMax), .HedDBInf.lngPressFormat).ToString(.HedDBInf.strPressFormat))
                        End If
                    End If
                    If .str_Data(i, 18) <> "" Then
                        If CSng(.str_Data(i, 18)) < g_PrgInit.PrgInit.lngPressMin Then
                            .str_Data(i, 18) = CStr(GetRoundDownVal(CSng(g_PrgInit.PrgInit.lngPressMin), .HedDBInf.lngPressFormat).ToString(.HedDBInf.strPressFormat))
                        ElseIf CSng(.str_Data(i, 18)) > g_PrgInit.PrgInit.lngPressMax Then
                            .str_Data(i, 18) = CStr(GetRoundDownVal(CSng(g_PrgInit.PrgInit.lngPressMax), .HedDBInf.lngPressFormat).ToString(.HedDBInf.strPressFormat))
                        End If
                    End If
                End If
            End With

        Next i

        ' The per-feature routines run only for lngType 0 or 5, each taking the table and g_Last;
        ' the time-signal routine runs for every type.
        If (g_PrgInit.PrgInit.lngType = 0) Or (g_PrgInit.PrgInit.lngType = 5) Then
            humiInitResult(g_PgmData1, g_Last)
            sampleInitResult(g_PgmData1, g_Last)
            windInitResult(g_PgmData1, g_Last)
            refInitResult(g_PgmData1, g_Last)
            heaterInitResult(g_PgmData1, g_Last)
            dehuInitResult(g_PgmData1, g_Last)
            subhuInitResult(g_PgmData1, g_Last)
            autodrainInitResult(g_PgmData1, g_Last)
        End If
        timesignalInitResult(g_PgmData1, g_Last)
        Dim cnt As Long
        ' Indexes 0 to 6 cover the seven rows of each control array. A feature whose flag is not 1
        ' gets its text boxes emptied and its combo boxes set to no selection.
        For cnt = 0 To 6
            With g_PgmData1
                If g_PrgInit.PrgInit.lngHumi <> 1 Then
                    txt_Humi(cnt).Text = ""
                    cmb_Humi(cnt).SelectedIndex = -1
                End If
                If g_PrgInit.PrgInit.lngSample <> 1 Then
                    cmb_Sample(cnt).SelectedIndex = -1
                    txt_DevMax(cnt).Text = ""
                    txt_DevMin(cnt).Text = ""
                End If
                If g_PrgInit.PrgInit.lngWind <> 1 Then
                    cmb_Wind(cnt).SelectedIndex = -1
                End If
                If g_PrgInit.PrgInit.lngRef <> 1 Then
                    txt_Ref(cnt).Text = ""
                End If
                If g_PrgInit.PrgInit.lngHeater <> 1 Then
                    cmb_Heater(cnt).SelectedIndex = -1
                End If
                If g_PrgInit.PrgInit.lngDehu <> 1 Then
                    cmb_Dehu(cnt).SelectedIndex = -1
                End If
                If g_PrgInit.PrgInit.lngSubHu <> 1 Then
                    cmb_SubHu(cnt).SelectedIndex = -1
                End If
                If g_PrgInit.PrgInit.lngAutoDrain <> 1 Then
                    cmb_AutoDrain(cnt).SelectedIndex = -1
                End If
                If blePrg = False Then
                    txt_TSON(cnt).Text = ""
                End If
                If g_PrgInit.PrgInit.lngPress <> 1 Then
                    txt_Press(cnt).Text = ""
                    cmb_Press(cnt).SelectedIndex = -1
                    cmb_PressCtrl(cnt).SelectedIndex = -1
                    cmb_Vent(cnt).SelectedIndex = -1
                    txt_InertCnt(cnt).Text = ""
                    txt_InertMax(cnt).Text = ""
                    txt_InertMin(cnt).Text = ""
                End If

            End With
        Next
        ' Redraws the rows from the current scroll position, then runs the OK handler with the
        ' original sender and arguments while BleInit is still True.
        ListMove(VSB_List.Value)
        cmd_GOK_Click(sender, e)
        BleInit = False
    End Sub
End Class
