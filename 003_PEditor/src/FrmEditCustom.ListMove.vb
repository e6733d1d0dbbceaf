' Refreshes the seven visible step rows of the custom program editor from the shared step table
' g_PgmData2.str_Data, starting at the step number passed in. Each row's cells are filled through
' TextBoxSetTest and ComboBoxSetTest, then enabled or greyed according to the option flags in
' g_PrgInit.PrgInit and whether the step counts as present. Where an option is switched off, the
' stored step data is overwritten with placeholder resource strings, so the routine writes to
' shared state as well as reading it. After the rows are done, the total time, the graph window
' and the file menu state are refreshed. The ListMoveCancel flag blocks nested calls while a
' refresh is in progress.
Namespace EditCustom
Partial Public Class FrmEditCustom
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' IntTop is the step shown in the first row; rows 0 to 6 map to steps IntTop to IntTop+6, so
    ''' str_Data and DataStepInf must hold at least IntTop+7 steps. For example, IntTop = 10 shows
    ''' steps 10 to 16.
    ''' </summary>
    Private Sub ListMove(ByVal IntTop As Integer)
        ' A call made while a refresh is running returns at once. This includes calls from control
        ' events raised by the assignments below, such as the scrollbar value.
        If ListMoveCancel Then Exit Sub
        ListMoveCancel = True

        Dim i1 As Integer
        Dim i2 As Integer
        Dim str_Temp As String
        Dim blnEnable As Boolean
        'Enable判定
        Dim blnTSON As Boolean = (g_PrgInit.PrgInit.strTS <> "" AndAlso g_PrgInit.PrgInit.strTS <> rm.getString("OFF_F"))
        Dim blnEnable2 As Boolean
        Dim intPType As Integer = g_PrgInit.PrgInit.lngType
        Static intLastTop As Integer

        Try
            ' Layout is suspended for the whole batch of control changes. ResumeLayout is called
            ' on both the normal path and the error path.
            SuspendLayout()
            VSB_List.Value = IntTop

            For i1 = 0 To 6
                i2 = i1 + IntTop
                ' The step button shows the absolute step number i2, not the row index.
                cmd_Step(i1).Text = i2

                'SAMPLE1,2では、NASの項目が存在
                If g_PrgInit.PrgInit.lngCompact = 1 Then
                    ' In compact mode, a step whose Temp cell is the NAS string, empty, or the
                    ' literal "NOTHING" counts as absent. blnEnable2 = False then disables, greys
                    ' and blanks each per-row control handled below. Outside compact mode every
                    ' row stays editable.
                    If g_PgmData2.str_Data(i2, enmPGDATA.Temp) = rm.getString("NAS") _
                    OrElse g_PgmData2.str_Data(i2, enmPGDATA.Temp) = "" _
                    OrElse g_PgmData2.str_Data(i2, enmPGDATA.Temp) = "NOTHING" Then
                        blnEnable2 = False
                    Else
                        blnEnable2 = True
                    End If
                Else
                    blnEnable2 = True
                End If

                '温度
                TextBoxSetTest(txt_Temp(i1), g_PgmData2.str_Data(i2, enmPGDATA.Temp), g_PgmData2.HedDBInf.strTempFormat)
                '　湿度
                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    ' Humidity is shown only when the humidity option is on. Its cells follow the
                    ' row's present/absent state like the other optional columns.
                    TextBoxSetTest(txt_Humi(i1), g_PgmData2.str_Data(i2, enmPGDATA.Humi), g_PgmData2.HedDBInf.strHumiFormat)
                    txt_Humi(i1).Enabled = blnEnable2
                    txt_Humi(i1).BackColor = CType(IIf(blnEnable2, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control), System.Drawing.Color)
                    If blnEnable2 = False Then txt_Humi(i1).Text = ""
                Else
                    '不可の場合は、クリア
                    If g_PgmData2.str_Data(i2, enmPGDATA.Humi) <> "" Then g_PgmData2.str_Data(i2, enmPGDATA.Humi) = rm.getString("NAS")
                    ' With humidity off, a non-empty humidity value is replaced by NAS and a
                    ' non-empty humidity mode by OFF_F, while empty cells stay empty. This changes
                    ' the shared table, not only the display.
                    If g_PgmData2.str_Data(i2, enmPGDATA.HumiK) <> "" Then g_PgmData2.str_Data(i2, enmPGDATA.HumiK) = rm.getString("OFF_F")
                End If
                '時間
                str_Temp = g_PgmData2.str_Data(i2, enmPGDATA.Time)

                ' The hour box width is the digit count of lngTimeMax_Hour; for example, 999 gives
                ' a width of 3.
                txt_TimeH(i1).MaxLength = g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString.Length
                ' An empty or "NOTHING" time clears both boxes; otherwise the stored string is
                ' split into hours and minutes.
                If str_Temp <> "" AndAlso str_Temp <> "NOTHING" Then
                    ' The stored time is read as hours of that width, one separator character,
                    ' then two minute digits. With width 3, "012:30" gives "012" from Substring(0,
                    ' 3) and "30" from Substring(4, 2). Text is assigned only when it differs, so
                    ' unchanged boxes are not rewritten.
                    If txt_TimeH(i1).Text <> str_Temp.Substring(0, g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString.Length) Then txt_TimeH(i1).Text = str_Temp.Substring(0, g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString.Length)
                    ' The stored string must be at least width+3 characters long. A shorter one
                    ' makes Substring throw, and the Catch below reports it.
                    If txt_TimeM(i1).Text <> str_Temp.Substring(g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2) Then txt_TimeM(i1).Text = str_Temp.Substring(g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2)
                Else
                    If txt_TimeH(i1).Text <> "" Then txt_TimeH(i1).Text = ""
                    If txt_TimeM(i1).Text <> "" Then txt_TimeM(i1).Text = ""
                End If

                '基本温度設定
                ComboBoxSetTest(cmb_Temp(i1), g_PgmData2.str_Data(i2, enmPGDATA.TempK))
                '基本湿度設定
                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    ComboBoxSetTest(cmb_Humi(i1), g_PgmData2.str_Data(i2, enmPGDATA.HumiK))
                    cmb_Humi(i1).Enabled = blnEnable2
                    cmb_Humi(i1).BackColor = CType(IIf(blnEnable2, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control), System.Drawing.Color)
                    If blnEnable2 = False Then cmb_Humi(i1).Text = ""
                End If

                'Sv値
                If g_PrgInit.PrgInit.lngRef = 1 Then
                    If g_PgmData2.str_Data(i2, enmPGDATA.Ref) <> "" Then
                        ' Only an exact match with AUTO_F is displayed as AUTO_F. Any other
                        ' non-empty value is displayed as MANU_F, and an empty value stays blank.
                        If g_PgmData2.str_Data(i2, enmPGDATA.Ref) = rm.getString("AUTO_F") Then
                            TextBoxSetTest(txt_Ref(i1), rm.getString("AUTO_F"), "")
                        Else
                            TextBoxSetTest(txt_Ref(i1), rm.getString("MANU_F"), "")
                        End If
                    Else
                        TextBoxSetTest(txt_Ref(i1), "", "")
                    End If
                    txt_Ref(i1).Enabled = blnEnable2
                    txt_Ref(i1).BackColor = CType(IIf(blnEnable2, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control), System.Drawing.Color)
                    If blnEnable2 = False Then txt_Ref(i1).Text = ""
                End If

                '吸気ファンのチェック項目の追加対応
                '2014/01/21
                Dim intSoakBit As Int64 = (g_PgmData2.DataStepInf(i2).lngSoakTime And &H3)
                If g_PrgInit.PrgInit.lngPrgDataType = 0 AndAlso g_PrgInit.PrgInit.lngProdTempMon = 1 Then
                    If (g_PgmData2.str_Data(i2, enmPGDATA.Soak) = rm.getString("ON_F")) AndAlso (intSoakBit > 1) AndAlso (intSoakBit <> 2) Then
                    End If
                Else
                    Select Case g_PgmData2.str_Data(i2, enmPGDATA.Soak)
                        Case rm.getString("ON_AIR"), rm.getString("ON_SAMPLE")
                    End Select
                End If
                '吸気
                ComboBoxSetTest(cmb_Soak(i1), g_PgmData2.str_Data(i2, enmPGDATA.Soak))

                '基本吸気設定
                If blnTSON Then
                    ' The TSON cell shows ARI when TSON is set, NAS when only TSOFF is set, and
                    ' blank when neither is set.
                    If g_PgmData2.str_Data(i2, enmPGDATA.TSON) <> "" OrElse g_PgmData2.str_Data(i2, enmPGDATA.TSOFF) <> "" Then
                        If g_PgmData2.str_Data(i2, enmPGDATA.TSON) <> "" Then
                            TextBoxSetTest(txt_TSON(i1), rm.getString("ARI"), "")
                        Else
                            TextBoxSetTest(txt_TSON(i1), rm.getString("NAS"), "")
                        End If
                    Else
                        TextBoxSetTest(txt_TSON(i1), "", "")
                    End If
                    txt_TSON(i1).Enabled = blnEnable2
                    txt_TSON(i1).BackColor = CType(IIf(blnEnable2, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control), System.Drawing.Color)
                    If blnEnable2 = False Then txt_TSON(i1).Text = ""
                End If

                '吸気
                If g_PrgInit.PrgInit.lngSample = 1 Then
                    '基本吸気設定
                    ComboBoxSetTest(cmb_Sample(i1), g_PgmData2.str_Data(i2, enmPGDATA.Sample))
                    '基本吸気(Max)
                    TextBoxSetTest(txt_DevMax(i1), g_PgmData2.str_Data(i2, enmPGDATA.DevMax), g_PgmData2.HedDBInf.strTempFormat) '小数点
                    '基本吸気(Min)
                    TextBoxSetTest(txt_DevMin(i1), g_PgmData2.str_Data(i2, enmPGDATA.DevMin), g_PgmData2.HedDBInf.strTempFormat) '小数点

                    ' The sample selector and both deviation boxes first follow the row's
                    ' present/absent state.
                    cmb_Sample(i1).Enabled = blnEnable2
                    txt_DevMax(i1).Enabled = blnEnable2
                    txt_DevMin(i1).Enabled = blnEnable2

                    cmb_Sample(i1).BackColor = CType(IIf(blnEnable2, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control), System.Drawing.Color)
                    txt_DevMax(i1).BackColor = CType(IIf(blnEnable2, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control), System.Drawing.Color)
                    txt_DevMin(i1).BackColor = CType(IIf(blnEnable2, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control), System.Drawing.Color)
                    If blnEnable2 = False Then
                        cmb_Sample(i1).Text = ""
                        txt_DevMax(i1).Text = ""
                        txt_DevMin(i1).Text = ""
                    End If

                    ' For a present step, the deviation boxes are disabled and blanked again when
                    ' Sample equals OFF_F. They are therefore editable only when the step exists
                    ' and sampling is not off.
                    If blnEnable2 Then
                        '20080828追加　「切」の時は、入力不可
                        blnEnable = CType(IIf(g_PgmData2.str_Data(i2, enmPGDATA.Sample) = rm.getString("OFF_F"), False, True), Boolean)
                        txt_DevMax(i1).Enabled = blnEnable
                        txt_DevMax(i1).BackColor = CType(IIf(blnEnable, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control), System.Drawing.Color)
                        txt_DevMin(i1).Enabled = blnEnable
                        txt_DevMin(i1).BackColor = CType(IIf(blnEnable, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control), System.Drawing.Color)

                        If blnEnable = False Then
                            txt_DevMax(i1).Text = ""
                            txt_DevMin(i1).Text = ""
                        End If
                    End If
                End If

                '待機入
                ComboBoxSetTest(cmb_Pause(i1), g_PgmData2.str_Data(i2, enmPGDATA.Pause))

                ' The wind column is shown only when the wind option is on, and follows the row
                ' state.
                If g_PrgInit.PrgInit.lngWind = 1 Then
                    '基本風向き設定
                    ComboBoxSetTest(cmb_Wind(i1), g_PgmData2.str_Data(i2, enmPGDATA.Wind))
                    cmb_Wind(i1).Enabled = blnEnable2
                    cmb_Wind(i1).BackColor = CType(IIf(blnEnable2, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control), System.Drawing.Color)
                    If blnEnable2 = False Then cmb_Wind(i1).Text = ""
                End If

                ' The temperature, soak and pause selectors follow blnEnable2 with no option flag,
                ' so they are greyed and blanked for every absent step.
                cmb_Temp(i1).Enabled = blnEnable2
                cmb_Soak(i1).Enabled = blnEnable2
                cmb_Pause(i1).Enabled = blnEnable2

                cmb_Temp(i1).BackColor = CType(IIf(blnEnable2, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control), System.Drawing.Color)
                cmb_Soak(i1).BackColor = CType(IIf(blnEnable2, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control), System.Drawing.Color)
                cmb_Pause(i1).BackColor = CType(IIf(blnEnable2, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control), System.Drawing.Color)
                If blnEnable2 = False Then
                    cmb_Temp(i1).Text = ""
                    cmb_Soak(i1).Text = ""
                    cmb_Pause(i1).Text = ""
                End If

                ' Pressure and wall temperature cells are only set for the Custom chamber type. For other
                ' types those controls are left as they were.
                If intPType = enmPGDATA_TYPE.Custom Then

                    '気圧
                    If g_PrgInit.PrgInit.lngPress = 1 Then
                        ' Pressure is displayed with the temperature format string, the same as
                        ' the deviation and wall temperature cells.
                        TextBoxSetTest(txt_Press(i1), g_PgmData2.str_Data(i2, enmPGDATA.Press), g_PgmData2.HedDBInf.strTempFormat)
                        txt_Press(i1).Enabled = blnEnable2
                        txt_Press(i1).BackColor = CType(IIf(blnEnable2, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control), System.Drawing.Color)
                        If blnEnable2 = False Then txt_Press(i1).Text = ""
                        '基本気圧設定
                        ComboBoxSetTest(cmb_Press(i1), g_PgmData2.str_Data(i2, enmPGDATA.PressK))
                        cmb_Press(i1).Enabled = blnEnable2
                        cmb_Press(i1).BackColor = CType(IIf(blnEnable2, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control), System.Drawing.Color)
                        If blnEnable2 = False Then cmb_Press(i1).Text = ""
                    Else
                        ' With pressure off, both cells are blanked and disabled. Non-empty stored
                        ' values are normalised to NAS and OFF_F, as is done for humidity.
                        txt_Press(i1).Text = ""
                        cmb_Press(i1).Text = ""
                        txt_Press(i1).Enabled = False
                        cmb_Press(i1).Enabled = False
                        txt_Press(i1).BackColor = System.Drawing.SystemColors.Control
                        If g_PgmData2.str_Data(i2, enmPGDATA.Press) <> "" Then g_PgmData2.str_Data(i2, enmPGDATA.Press) = rm.getString("NAS")
                        If g_PgmData2.str_Data(i2, enmPGDATA.PressK) <> "" Then g_PgmData2.str_Data(i2, enmPGDATA.PressK) = rm.getString("OFF_F")
                    End If

                    '壁面設定
                    If g_PrgInit.PrgInit.lngWallTemp = 1 Then
                        ' The wall temperature value and mode follow the row state in the same way
                        ' as pressure.
                        TextBoxSetTest(txt_WallTemp(i1), g_PgmData2.str_Data(i2, enmPGDATA.WallTemp), g_PgmData2.HedDBInf.strTempFormat)
                        txt_WallTemp(i1).Enabled = blnEnable2
                        txt_WallTemp(i1).BackColor = CType(IIf(blnEnable2, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control), System.Drawing.Color)
                        If blnEnable2 = False Then txt_WallTemp(i1).Text = ""
                        '基本壁面設定
                        ComboBoxSetTest(cmb_WallTemp(i1), g_PgmData2.str_Data(i2, enmPGDATA.WallTempK))
                        cmb_WallTemp(i1).Enabled = blnEnable2
                        cmb_WallTemp(i1).BackColor = CType(IIf(blnEnable2, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control), System.Drawing.Color)
                        If blnEnable2 = False Then cmb_WallTemp(i1).Text = ""
                    Else
                        ' With wall temperature off, the cells are cleared and disabled. Non-empty
                        ' stored values become NAS for the value and OFF_F for the mode.
                        txt_WallTemp(i1).Text = ""
                        cmb_WallTemp(i1).Text = ""
                        txt_WallTemp(i1).Enabled = False
                        cmb_WallTemp(i1).Enabled = False
                        txt_WallTemp(i1).BackColor = System.Drawing.SystemColors.Control
                        If g_PgmData2.str_Data(i2, enmPGDATA.WallTemp) <> "" Then g_PgmData2.str_Data(i2, enmPGDATA.WallTemp) = rm.getString("NAS")
                        If g_PgmData2.str_Data(i2, enmPGDATA.WallTempK) <> "" Then g_PgmData2.str_Data(i2, enmPGDATA.WallTempK) = rm.getString("OFF_F")
                    End If
                End If
            Next
            ' Layout resumes only after all seven rows are updated.
            ResumeLayout()

            ' The total is recomputed after the loop because the loop may have rewritten stored
            ' cells.
            txt_SumTime.Text = GetSumTime()
            ' The graph starts one step before the first listed step. It is clamped so that a
            ' window of intGraphStepCount steps ends at step 99. For example, IntTop = 95 with a
            ' count of 10 gives 94, which is at least 89, so the start becomes 89.
            intGraphTopStep = IntTop - 1
            If intGraphTopStep >= 99 - intGraphStepCount Then intGraphTopStep = 99 - intGraphStepCount
            GraphMove(pic_Graph, intGraphTopStep, intGraphStepCount)

            ' The file menu state is refreshed after the rows and graph, so it sees any data the
            ' loop normalised.
            tsmFileEnabled()

            intLastTop = IntTop

        Catch ex As Exception
            ' On an error, rows already processed keep their new values and any stored cells
            ' already normalised stay changed. Layout is still resumed before the message box is
            ' shown.
            ResumeLayout()
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        ' The flag is cleared after the Try block, so further calls are allowed again whether the
        ' refresh succeeded or an exception was caught.
        ListMoveCancel = False
    End Sub

End Class
End Namespace
