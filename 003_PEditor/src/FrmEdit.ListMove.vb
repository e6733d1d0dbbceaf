' Refreshes the seven visible rows of the step-list editor so they show the program steps starting
' at a given top step. Each row's fields come from the string table g_PgmData1.str_Data, and the
' feature flags in g_PrgInit.PrgInit decide which groups of controls are filled. Values go in
' through TextBoxSetTest and ComboBoxSetTest, then each control is enabled or greyed according to
' whether the step is in use and, for sampling and pressure, the selected mode. A few data cells
' are also rewritten in place, such as humidity columns when humidity is off and soak values.
' After the rows are done, it refreshes the total time, repositions the graph, calls
' tsmFileEnabled and stores the top step in m, with ListMoveCancel blocking nested runs.
Partial Public Class FrmEdit
    Inherits System.Windows.Forms.Form

#Region " フォーム移動処理 "

    ''' <summary>
    ''' ステップリストを移動する
    ''' </summary>
    ''' <param name="IntTop"></param>
    ''' <remarks></remarks>
    Private Sub ListMove(ByVal IntTop As Integer)

        ' Re-entry guard. If a control change made during a refresh (for example the scroll bar
        ' value below) leads back into ListMove, the nested call returns at once instead of
        ' redrawing rows that are still half written.
        If ListMoveCancel = True Then Exit Sub

        '2013.06.27
        'ListMove多重処理排他制御追加
        ListMoveCancel = True

        ' Rtn is the step number, used as the row index into str_Data, shown by the current grid
        ' row.
        Dim Rtn As Integer
        Dim strTS As String
        Dim intTemp As Integer
        Dim boolSel As Boolean
        Dim boolTimeSet As Boolean
        Dim strTime As String


        ' True when the row's step counts as in use. Most controls in the row take their Enabled
        ' state, their Window/Control background and whether their text is cleared from this flag.
        Dim blnNoTMP As Boolean


        ' The TS column is shown only when the TS setting is neither empty nor the localized OFF_F
        ' text.
        boolTimeSet = False
        If g_PrgInit.PrgInit.strTS <> "" Then
            If g_PrgInit.PrgInit.strTS <> rm.GetString("OFF_F") Then 'OFF_F　?
                boolTimeSet = True
            End If
        End If

        Try

            ' Layout is suspended so that updating about two dozen controls per row does not
            ' relayout the form after each change. Both the normal path and the Catch call
            ' ResumeLayout, so the form is never left suspended.
            Me.SuspendLayout()

            ' The scroll bar is kept in step with the requested top row. Because the guard flag is
            ' already set, any handler this triggers that calls ListMove again does nothing.
            VSB_List.Value = IntTop '２０１６８.31

            ' Seven rows are filled, and row i shows step IntTop + i. With IntTop = 5, the rows
            ' show steps 5 through 11.
            For intTemp = 0 To 6 Step 1
                Rtn = intTemp + IntTop

                'ステップ番号　？
                cmd_Step(intTemp).Text = CStr(Rtn)

                'テキスト　？
                '削除（無効）指定
                If g_PrgInit.PrgInit.lngCompact = 1 Then   '圧縮モード？
                    ' In compact mode, a step whose temperature cell (column 1) is the NAS
                    ' resource text, empty or "NOTHING" is treated as unused, and its row is
                    ' greyed out.
                    If g_PgmData1.str_Data(Rtn, 1) = rm.GetString("NAS") OrElse g_PgmData1.str_Data(Rtn, 1) = "" OrElse g_PgmData1.str_Data(Rtn, 1) = "NOTHING" Then
                        blnNoTMP = False
                    Else
                        blnNoTMP = True

                    End If
                Else
                    ' Outside compact mode every row is treated as in use, whatever its content.
                    blnNoTMP = True
                End If
                'temp
                Call TextBoxSetTest(txt_Temp(intTemp), g_PgmData1.str_Data(Rtn, 1), g_PgmData1.HedDBInf.strTempFormat)

                'humi
                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    Call TextBoxSetTest(txt_Humi(intTemp), g_PgmData1.str_Data(Rtn, 2), g_PgmData1.HedDBInf.strHumiFormat)
                    txt_Humi(intTemp).Enabled = blnNoTMP
                    ' The same pattern is repeated for every optional group below: enabled rows
                    ' get SystemColors.Window, disabled rows get SystemColors.Control, and
                    ' disabled rows have their text cleared.
                    txt_Humi(intTemp).BackColor = CType(IIf(blnNoTMP = True, SystemColors.Window, SystemColors.Control), System.Drawing.Color)
                    If blnNoTMP = False Then
                        txt_Humi(intTemp).Text = ""
                    End If
                Else
                    ' When humidity is off, the stored data is changed rather than just hidden.
                    ' Any non-empty humidity value (column 2) becomes NAS and any non-empty
                    ' humidity mode (column 13) becomes OFF_F.
                    If g_PgmData1.str_Data(Rtn, 2) <> "" Then g_PgmData1.str_Data(Rtn, 2) = rm.GetString("NAS")
                    If g_PgmData1.str_Data(Rtn, 13) <> "" Then g_PgmData1.str_Data(Rtn, 13) = rm.GetString("OFF_F")
                End If

                'TimeH
                strTime = g_PgmData1.str_Data(Rtn, 7)

                ' The hour field is as wide as the digit count of the maximum hour. A maximum of
                ' 99 gives 2 characters, and 999 gives 3.
                txt_TimeH(intTemp).MaxLength = g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length  '２桁用に

                If strTime <> "" AndAlso strTime <> "NOTHING" Then
                    ' Column 7 is parsed as hour, separator, minutes, separator, seconds, with the
                    ' hour width taken from lngTimeMax_Hour. With width 2, "12:34:56" gives H =
                    ' "12" from offset 0, M = "34" from offset 3 (2+1) and S = "56" from offset 6
                    ' (2+4). Each box is written only when its text differs, so a box that already
                    ' shows the value is left untouched.
                    If txt_TimeH(intTemp).Text <> strTime.Substring(0, g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length) Then
                        txt_TimeH(intTemp).Text = strTime.Substring(0, g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length)
                    End If
                    'TimeM
                    If txt_TimeM(intTemp).Text <> strTime.Substring(g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2) Then
                        ' Minutes start one character after the hour field, past the separator,
                        ' and seconds start four characters after it.
                        txt_TimeM(intTemp).Text = strTime.Substring(g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2)
                    End If
                    'TimeS
                    If txt_TimeS(intTemp).Text <> strTime.Substring(g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2) Then
                        txt_TimeS(intTemp).Text = strTime.Substring(g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2)
                    End If
                Else
                    ' An empty or "NOTHING" time cell clears all three boxes, again writing only
                    ' those that are not already empty.
                    If txt_TimeH(intTemp).Text <> "" Then
                        txt_TimeH(intTemp).Text = ""
                    End If

                    If txt_TimeM(intTemp).Text <> "" Then
                        txt_TimeM(intTemp).Text = ""
                    End If

                    If txt_TimeS(intTemp).Text <> "" Then
                        txt_TimeS(intTemp).Text = ""
                    End If
                End If
                'TimeEnd

                Call ComboBoxSetTest(cmb_Temp(intTemp), g_PgmData1.str_Data(Rtn, 11)) 'comboTEMP

                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    Call ComboBoxSetTest(cmb_Humi(intTemp), g_PgmData1.str_Data(Rtn, 13)) 'combohumi

                    cmb_Humi(intTemp).Enabled = blnNoTMP
                    cmb_Humi(intTemp).BackColor = CType(IIf(blnNoTMP = True, SystemColors.Window, SystemColors.Control), System.Drawing.Color)
                    If blnNoTMP = False Then
                        cmb_Humi(intTemp).Text = ""
                    End If
                End If

                If g_PrgInit.PrgInit.lngRef = 1 Then
                    If g_PgmData1.str_Data(Rtn, 22) <> "" Then

                        ' The refrigeration cell is shown as AUTO_F when it holds that text. Any
                        ' other non-empty value shows STOP_F for Mta program data and MANU_F
                        ' otherwise, so the box shows a mode label rather than the raw cell.
                        If g_PgmData1.str_Data(Rtn, 22) = rm.GetString("AUTO_F") Then '20170309測定中もこの前試験中だったがAutoにして表示する
                            Call TextBoxSetTest(txt_Ref(intTemp), rm.GetString("AUTO_F"), "")
                        Else
                            If PGDataType = enmPGDATA_TYPE.Mta Then
                                Call TextBoxSetTest(txt_Ref(intTemp), rm.GetString("STOP_F"), "")
                            Else
                                Call TextBoxSetTest(txt_Ref(intTemp), rm.GetString("MANU_F"), "")
                            End If
                        End If

                    Else
                        Call TextBoxSetTest(txt_Ref(intTemp), "", "")

                    End If

                    txt_Ref(intTemp).Enabled = blnNoTMP
                    txt_Ref(intTemp).BackColor = CType(IIf(blnNoTMP = True, SystemColors.Window, SystemColors.Control), System.Drawing.Color)
                    If blnNoTMP = False Then
                        txt_Ref(intTemp).Text = ""
                    End If
                End If


                '"ON_F" or "ON_SAMPLE " (ON_SAMPLE > ON_AIR(2014.02.12)
                strTS = g_PgmData1.str_Data(Rtn, 19)           'Soak

                ' The soak cell is normalized in the data itself: ON_AIR and ON_SAMPLE are both
                ' stored back as ON_F before the combo is filled.
                If strTS = rm.GetString("ON_AIR") OrElse strTS = rm.GetString("ON_SAMPLE") Then
                    g_PgmData1.str_Data(Rtn, 19) = rm.GetString("ON_F")
                End If

                Call ComboBoxSetTest(cmb_Soak(intTemp), g_PgmData1.str_Data(Rtn, 19)) 'combosoak

                'TSON設定
                If boolTimeSet = True Then

                    ' The TS box reads columns 27 and 28. A non-empty 27 shows ARI, a non-empty 28
                    ' with an empty 27 shows NAS, and both empty shows nothing.
                    If g_PgmData1.str_Data(Rtn, 27) <> "" OrElse g_PgmData1.str_Data(Rtn, 28) <> "" Then
                        If g_PgmData1.str_Data(Rtn, 27) <> "" Then
                            Call TextBoxSetTest(txt_TSON(intTemp), rm.GetString("ARI"), "")
                        Else
                            Call TextBoxSetTest(txt_TSON(intTemp), rm.GetString("NAS"), "")
                        End If
                    Else
                        Call TextBoxSetTest(txt_TSON(intTemp), "", "")
                    End If

                    txt_TSON(intTemp).Enabled = blnNoTMP
                    txt_TSON(intTemp).BackColor = CType(IIf(blnNoTMP = True, SystemColors.Window, SystemColors.Control), System.Drawing.Color)
                    If blnNoTMP = False Then
                        txt_TSON(intTemp).Text = ""
                    End If
                End If

                '2015.03.03
                'Sampling
                If g_PrgInit.PrgInit.lngSample = 1 Then
                    Call ComboBoxSetTest(cmb_Sample(intTemp), g_PgmData1.str_Data(Rtn, 8))  'combo sample
                    ' The deviation limits are formatted with the temperature format, just like
                    ' the temperature value.
                    Call TextBoxSetTest(txt_DevMax(intTemp), g_PgmData1.str_Data(Rtn, 9), g_PgmData1.HedDBInf.strTempFormat)   'DevMax
                    Call TextBoxSetTest(txt_DevMin(intTemp), g_PgmData1.str_Data(Rtn, 10), g_PgmData1.HedDBInf.strTempFormat)   'DevMin

                    cmb_Sample(intTemp).Enabled = blnNoTMP
                    txt_DevMax(intTemp).Enabled = blnNoTMP
                    txt_DevMin(intTemp).Enabled = blnNoTMP


                    cmb_Sample(intTemp).BackColor = CType(IIf(blnNoTMP = True, SystemColors.Window, SystemColors.Control), System.Drawing.Color)
                    txt_DevMax(intTemp).BackColor = CType(IIf(blnNoTMP = True, SystemColors.Window, SystemColors.Control), System.Drawing.Color)
                    txt_DevMin(intTemp).BackColor = CType(IIf(blnNoTMP = True, SystemColors.Window, SystemColors.Control), System.Drawing.Color)

                    If blnNoTMP = False Then
                        cmb_Sample(intTemp).Text = ""
                        txt_DevMax(intTemp).Text = ""
                        txt_DevMin(intTemp).Text = ""
                    End If

                    ' For a step in use, the deviation boxes are re-enabled only when the sampling
                    ' cell (column 8) is not OFF_F. This overrides the blnNoTMP-based state set
                    ' just above, so the order of these two blocks matters.
                    If blnNoTMP = True Then
                        If g_PgmData1.str_Data(Rtn, 8) = rm.GetString("OFF_F") Then
                            boolSel = False
                        Else
                            boolSel = True
                        End If

                        txt_DevMax(intTemp).Enabled = boolSel
                        txt_DevMax(intTemp).BackColor = CType(IIf(boolSel = True, SystemColors.Window, SystemColors.Control), System.Drawing.Color)

                        txt_DevMin(intTemp).Enabled = boolSel
                        txt_DevMin(intTemp).BackColor = CType(IIf(boolSel = True, SystemColors.Window, SystemColors.Control), System.Drawing.Color)

                        If boolSel = False Then
                            txt_DevMax(intTemp).Text = ""
                            txt_DevMin(intTemp).Text = ""
                        End If
                    End If
                End If

                'Pause
                Call ComboBoxSetTest(cmb_Pause(intTemp), g_PgmData1.str_Data(Rtn, 20))   'combo pause

                'Wind
                If g_PrgInit.PrgInit.lngWind = 1 Then
                    Call ComboBoxSetTest(cmb_Wind(intTemp), g_PgmData1.str_Data(Rtn, 21))

                    cmb_Wind(intTemp).Enabled = blnNoTMP
                    cmb_Wind(intTemp).BackColor = CType(IIf(blnNoTMP = True, SystemColors.Window, SystemColors.Control), System.Drawing.Color)

                    If blnNoTMP = False Then
                        cmb_Wind(intTemp).Text = ""
                    End If
                End If

                'Heater
                If g_PrgInit.PrgInit.lngHeater = 1 Then
                    Call ComboBoxSetTest(cmb_Heater(intTemp), g_PgmData1.str_Data(Rtn, 23))

                    cmb_Heater(intTemp).Enabled = blnNoTMP
                    cmb_Heater(intTemp).BackColor = CType(IIf(blnNoTMP = True, SystemColors.Window, SystemColors.Control), System.Drawing.Color)
                    If blnNoTMP = False Then
                        cmb_Heater(intTemp).Text = ""
                    End If
                End If

                'Dehumi
                If g_PrgInit.PrgInit.lngDehu = 1 Then
                    Call ComboBoxSetTest(cmb_Dehu(intTemp), g_PgmData1.str_Data(Rtn, 24))

                    cmb_Dehu(intTemp).Enabled = blnNoTMP
                    cmb_Dehu(intTemp).BackColor = CType(IIf(blnNoTMP = True, SystemColors.Window, SystemColors.Control), System.Drawing.Color)
                    If blnNoTMP = False Then
                        cmb_Dehu(intTemp).Text = ""
                    End If
                End If

                'Subhumi
                If g_PrgInit.PrgInit.lngSubHu = 1 Then
                    Call ComboBoxSetTest(cmb_SubHu(intTemp), g_PgmData1.str_Data(Rtn, 25))

                    cmb_SubHu(intTemp).Enabled = blnNoTMP
                    cmb_SubHu(intTemp).BackColor = CType(IIf(blnNoTMP = True, SystemColors.Window, SystemColors.Control), System.Drawing.Color)
                    If blnNoTMP = False Then
                        cmb_SubHu(intTemp).Text = ""
                    End If
                End If

                'AutoDrain
                If g_PrgInit.PrgInit.lngAutoDrain = 1 Then
                    Call ComboBoxSetTest(cmb_AutoDrain(intTemp), g_PgmData1.str_Data(Rtn, 26))

                    cmb_AutoDrain(intTemp).Enabled = blnNoTMP
                    cmb_AutoDrain(intTemp).BackColor = CType(IIf(blnNoTMP = True, SystemColors.Window, SystemColors.Control), System.Drawing.Color)
                    If blnNoTMP = False Then
                        cmb_AutoDrain(intTemp).Text = ""
                    End If
                End If

                'Pressure
                If g_PrgInit.PrgInit.lngPress = 1 Then
                    'Pressure Value
                    Call TextBoxSetTest(txt_Press(intTemp), g_PgmData1.str_Data(Rtn, 3), g_PgmData1.HedDBInf.strPressFormat)

                    '圧力制御
                    Call ComboBoxSetTest(cmb_PressCtrl(intTemp), g_PgmData1.str_Data(Rtn, 5))   '=AIREXPOSURE VACUUMING AND INERT

                    'Vent
                    Call ComboBoxSetTest(cmb_Vent(intTemp), g_PgmData1.str_Data(Rtn, 6))

                    Call ComboBoxSetTest(cmb_Press(intTemp), g_PgmData1.str_Data(Rtn, 14))

                    ' The repeat count uses the fixed format "#0", while the inert limits use the
                    ' pressure format.
                    Call TextBoxSetTest(txt_InertCnt(intTemp), g_PgmData1.str_Data(Rtn, 16), "#0")   'REPEAT
                    Call TextBoxSetTest(txt_InertMax(intTemp), g_PgmData1.str_Data(Rtn, 17), g_PgmData1.HedDBInf.strPressFormat)   'INERTMAX
                    Call TextBoxSetTest(txt_InertMin(intTemp), g_PgmData1.str_Data(Rtn, 18), g_PgmData1.HedDBInf.strPressFormat)   'INERTMIN

                    '圧力制御(AIREXPOSURE, VACUUMING, INERT, OFF)
                    If g_PgmData1.str_Data(Rtn, 5) = rm.GetString("AIREXPOSURE") OrElse g_PgmData1.str_Data(Rtn, 5) = rm.GetString("VACUUMING") OrElse g_PgmData1.str_Data(Rtn, 5) = rm.GetString("INERT") OrElse g_PgmData1.str_Data(Rtn, 5) = rm.GetString("OFF_F") Then
                        ' For the four listed control modes, the pressure value and its combo are
                        ' disabled and cleared. Any other value in column 5 enables them.
                        boolSel = False
                    Else
                        boolSel = True
                    End If

                    txt_Press(intTemp).Enabled = boolSel
                    cmb_Press(intTemp).Enabled = boolSel

                    txt_Press(intTemp).BackColor = CType(IIf(boolSel = True, SystemColors.Window, SystemColors.Control), System.Drawing.Color)
                    cmb_Press(intTemp).BackColor = CType(IIf(boolSel = True, SystemColors.Window, SystemColors.Control), System.Drawing.Color)

                    If boolSel = False Then
                        txt_Press(intTemp).Text = ""
                        cmb_Press(intTemp).Text = ""
                    End If

                    '圧力制御(1=AIREXPOSURE,2=VACCUM 3=INERT)
                    If g_PgmData1.str_Data(Rtn, 5) = rm.GetString("INERT") Then
                        ' A second rule, separate from the one above, applies when INERT is
                        ' selected: the time boxes are disabled and the three inert boxes are
                        ' enabled, and every other mode does the reverse.
                        boolSel = False
                    Else
                        boolSel = True
                    End If

                    ' These Enabled settings depend only on column 5, not on blnNoTMP. Without the
                    ' pressure feature, this loop does not change the time boxes' Enabled state at
                    ' all.
                    txt_TimeH(intTemp).Enabled = boolSel
                    txt_TimeH(intTemp).BackColor = CType(IIf(boolSel = True, SystemColors.Window, SystemColors.Control), System.Drawing.Color)

                    txt_TimeM(intTemp).Enabled = boolSel
                    txt_TimeM(intTemp).BackColor = CType(IIf(boolSel = True, SystemColors.Window, SystemColors.Control), System.Drawing.Color)

                    txt_TimeS(intTemp).Enabled = boolSel
                    txt_TimeS(intTemp).BackColor = CType(IIf(boolSel = True, SystemColors.Window, SystemColors.Control), System.Drawing.Color)

                    txt_InertCnt(intTemp).Enabled = Not (boolSel)
                    txt_InertCnt(intTemp).BackColor = CType(IIf(boolSel = True, SystemColors.Control, SystemColors.Window), System.Drawing.Color)

                    txt_InertMax(intTemp).Enabled = Not (boolSel)
                    txt_InertMax(intTemp).BackColor = CType(IIf(boolSel = True, SystemColors.Control, SystemColors.Window), System.Drawing.Color)

                    txt_InertMin(intTemp).Enabled = Not (boolSel)
                    txt_InertMin(intTemp).BackColor = CType(IIf(boolSel = True, SystemColors.Control, SystemColors.Window), System.Drawing.Color)

                    ' Only the inactive side is cleared: under INERT the time boxes are cleared,
                    ' and otherwise the inert count and limits are cleared.
                    If boolSel = False Then
                        txt_TimeH(intTemp).Text = ""
                        txt_TimeM(intTemp).Text = ""
                        txt_TimeS(intTemp).Text = ""
                    Else
                        txt_InertCnt(intTemp).Text = ""
                        txt_InertMax(intTemp).Text = ""
                        txt_InertMin(intTemp).Text = ""
                    End If

                End If


                ' Temperature mode, soak and pause are always shown, so their enabled state
                ' depends only on whether the step is in use.
                cmb_Temp(intTemp).Enabled = blnNoTMP
                cmb_Soak(intTemp).Enabled = blnNoTMP
                cmb_Pause(intTemp).Enabled = blnNoTMP

                cmb_Temp(intTemp).BackColor = CType(IIf(blnNoTMP = True, SystemColors.Window, SystemColors.Control), System.Drawing.Color)
                cmb_Soak(intTemp).BackColor = CType(IIf(blnNoTMP = True, SystemColors.Window, SystemColors.Control), System.Drawing.Color)
                cmb_Pause(intTemp).BackColor = CType(IIf(blnNoTMP = True, SystemColors.Window, SystemColors.Control), System.Drawing.Color)

                If blnNoTMP = False Then
                    cmb_Temp(intTemp).Text = ""
                    cmb_Soak(intTemp).Text = ""
                    cmb_Pause(intTemp).Text = ""
                End If

            Next

            ' All rows are filled before layout resumes, and the total time is computed only after
            ' that.
            Me.ResumeLayout()

            '試験時間概算表示
            txt_SumTime.Text = GetSumTime()

            '２０１６．３．３１ 試験時間表示できてなかった。
            intGraphTopStep = IntTop - 1
            ' The graph's top index is one less than the list's top step and is capped so that a
            ' full window of intGraphStepCount steps fits below 99. For example, IntTop = 95 and a
            ' count of 10 give 94, which is capped to 89.
            If intGraphTopStep >= 99 - intGraphStepCount Then
                intGraphTopStep = 99 - intGraphStepCount
            End If

            ' GraphMove receives the adjusted top index and the window size, so the graph follows
            ' the list scroll.
            GraphMove(pic_Graph, intGraphTopStep, intGraphStepCount)

            Call tsmFileEnabled()

            ' m keeps the top step that was last displayed successfully. It is not updated if an
            ' exception occurs inside the loop.
            m = IntTop

        Catch ex As Exception
            ' A failure anywhere in the refresh is reported in a message box rather than thrown,
            ' and layout is resumed so the form can still be drawn.
            Me.ResumeLayout()
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        ' The guard is cleared after the Try block, so it is reset whether the refresh succeeded
        ' or was caught. The only exit that skips this line is the early return at the top, which
        ' never set the flag.
        ListMoveCancel = False
    End Sub

#End Region

End Class
