' Edits single points of the program graph through dialogs, and provides the point and segment hit
' tests used to choose them. SelDot maps a click to a point of the active series. The move routine
' loads that index's temperature, humidity and pressure values and its step duration into a data
' dialog. On OK it snapshots all three series with SetUndo, writes the new values into each series
' and shifts the points that follow. All routines share the g_GD series, g_GEI.int_Kind as the
' active series and the module-level undo buffer.
Option Strict Off
Option Explicit On

Partial Module Mdl_GraphEdit

    '''=========================================================================
    '''<summary>モード時移動のスクロール処理</summary>
    '''<returns>True - データあり, False - データなし</returns>
    '''=========================================================================
    Public Function Sub_Mode_Move_Scr(ByVal e As MouseEventArgs) As Boolean
        Dim setOnOff As Integer
        Dim kind As Integer = CInt(g_GEI.int_Kind)
        Dim sngTToz As Single
        Dim intCnt As Integer

        ' SelDot returns -1 when no point is within its pick radius, and index 0 is the series
        ' start, so both cases leave through the check below with the False result assigned
        ' beforehand.
        Dim selNo As Integer = SelDot(e)
        Dim Frm As New frmPgmGraphData
        Dim sngTDif As Single
        Dim sngTTot As Single
        Dim data1 As Single
        Dim data2 As Single
        Dim data3 As Single
        Dim bleSet1 As Boolean
        Dim bleSet2 As Boolean
        Dim pressctrl As Integer

        g_GEI.int_SelStep = -1

        Sub_Mode_Move_Scr = False

        If selNo <= 0 Then  '' 左上＝開始値の補正はできない
            Frm.Dispose()
            Exit Function   '' ※データの前後にテンポラリーを作成すると線が綺麗にならない
        End If

        Frm.Text = rm.getString("MOVE_S")
        Frm.Tag = selNo

        '' ダイアログ表示直前、TEMP,HUMI,PRESSの値を一旦取得
        data1 = g_GD(0).GDI(selNo).sngData
        data2 = g_GD(1).GDI(selNo).sngData

        ' Each stored value passes through LimitCutSngData for its own kind before it is loaded
        ' into the dialog, so the dialog shows the limited value and not the raw one.
        data1 = LimitCutSngData(data1, enmKind.kindTemp)
        data2 = LimitCutSngData(data2, enmKind.kindHumi)
        Frm.NUD_DataTemp.Value = CDec(data1)
        Frm.NUD_DataHumi.Value = CDec(data2)

        ' The slope combo index is the inverse of the stored flag: a point with bleIncl set shows
        ' SetOFF, and one without it shows SetON.
        Frm.cmb_SlopeTemp.SelectedIndex = IIf(g_GD(0).GDI(selNo).bleIncl = True, enmEditIdx.SetOFF, enmEditIdx.SetON)
        Frm.cmb_SlopeHumi.SelectedIndex = IIf(g_GD(1).GDI(selNo).bleIncl = True, enmEditIdx.SetOFF, enmEditIdx.SetON)
        Frm.chk_HumiOff.Checked = g_GD(1).GDI(selNo).bleNot
        Frm.chk_TempOff.Checked = g_GD(0).GDI(selNo).bleNot

        data3 = g_GD(2).GDI(selNo).sngData

        data3 = LimitCutSngData(data3, enmKind.kindPress)
        Frm.NUD_DataPress.Value = CDec(data3)

        ' Pressure control codes 2 through 5 lock the pressure slope combo at index 2; any other
        ' code leaves it editable and shows the slope flag the same way as temperature and
        ' humidity.
        If g_GD(2).GDI(selNo).intPressCtrl = 5 Or _
            g_GD(2).GDI(selNo).intPressCtrl = 4 Or _
            g_GD(2).GDI(selNo).intPressCtrl = 3 Or _
            g_GD(2).GDI(selNo).intPressCtrl = 2 Then     '-- CHG 2016/03/23

            Frm.cmb_SlopePress.Enabled = False
            Frm.cmb_SlopePress.SelectedIndex = 2
        ElseIf g_GD(2).GDI(selNo).intPressCtrl = 1 Then  ' 一定の場合、
            Frm.cmb_SlopePress.Enabled = True
            Frm.cmb_SlopePress.SelectedIndex = IIf(g_GD(2).GDI(selNo).bleIncl = True, enmEditIdx.SetOFF, enmEditIdx.SetON)
        Else
            Frm.cmb_SlopePress.Enabled = True
            Frm.cmb_SlopePress.SelectedIndex = IIf(g_GD(2).GDI(selNo).bleIncl = True, enmEditIdx.SetOFF, enmEditIdx.SetON)
        End If
        Frm.cmb_PressCtrl.SelectedIndex = g_GD(2).GDI(selNo).intPressCtrl


        If selNo = 0 Then
            sngTToz = 0
            Frm.NUD_Hour.Enabled = False
            Frm.NUD_Minute.Enabled = False
            Frm.NUD_Sec.Enabled = False
        Else
            ' The dialog edits the step duration, not the absolute time: the selected point's time
            ' minus the previous point's time in the active series, so times 600 and 4200 give
            ' 3600 seconds.
            sngTToz = g_GD(kind).GDI(selNo).sngTime - g_GD(kind).GDI(selNo - 1).sngTime
            Frm.NUD_Hour.Enabled = True
            Frm.NUD_Minute.Enabled = True
            If g_PrgInit.PrgInit.lngPress <> 1 Then
                Frm.NUD_Sec.Enabled = False
                Frm.NUD_Sec.Text = ""
                Frm.NUD_Sec.Value = 0
            Else
                Frm.NUD_Sec.Enabled = True
            End If
        End If

        ' A duration outside the header's limits is shown as that stored limit, already split into
        ' hours, minutes and seconds.
        If sngTToz > g_PgmData1.HedDBInf.lngTimeMax Then
            Frm.NUD_Hour.Value = g_PgmData1.HedDBInf.lngTimeMax_Hour
            Frm.NUD_Minute.Value = g_PgmData1.HedDBInf.lngTimeMax_Min
            Frm.NUD_Sec.Value = g_PgmData1.HedDBInf.lngTimeMax_Sec
        ElseIf sngTToz < g_PgmData1.HedDBInf.lngTimeMin Then
            Frm.NUD_Hour.Value = g_PgmData1.HedDBInf.lngTimeMin_Hour
            Frm.NUD_Minute.Value = g_PgmData1.HedDBInf.lngTimeMin_Min
            Frm.NUD_Sec.Value = g_PgmData1.HedDBInf.lngTimeMin_Sec
            If g_PrgInit.PrgInit.lngPress <> 1 Then   'ADD 2015/04/15 Ver1.5.6.5
                If g_PgmData1.HedDBInf.lngTimeMin_Sec > 0 Then
                    '最小時間が秒の範囲に無うる場合、秒0を表示すると編集エラーになるため、+1する
                    Frm.NUD_Minute.Value += 1
                End If
            End If
        Else
            ' Within the limits the duration is split by integer division; 3725 seconds gives 1
            ' hour, 2 minutes and 5 seconds.
            Frm.NUD_Hour.Value = CDec(CLng(sngTToz) \ 3600)
            Frm.NUD_Minute.Value = CDec(CLng(sngTToz Mod 3600) \ 60)
            Frm.NUD_Sec.Value = CDec((sngTToz Mod 3600) Mod 60)
        End If

        ' Without the pressure option seconds are always zero and blank; with it, pressure control
        ' code 4 disables and blanks all three time fields.
        If g_PrgInit.PrgInit.lngPress <> 1 Then
            Frm.NUD_Sec.Value = 0
            Frm.NUD_Sec.Text = ""
        Else
            If g_GD(2).GDI(selNo).intPressCtrl = 4 Then
                Frm.NUD_Hour.Enabled = False
                Frm.NUD_Minute.Enabled = False
                Frm.NUD_Sec.Enabled = False

                Frm.NUD_Hour.Text = ""
                Frm.NUD_Minute.Text = ""
                Frm.NUD_Sec.Text = ""            ' ADD 2016/05/03
            End If
        End If

        Frm.psngLimitHour = g_PgmData1.HedDBInf.lngTimeMax

        Frm.ShowDialog(FrmEdit)

        If Frm.DialogResult = Windows.Forms.DialogResult.OK Then
            ' The fields are recombined into seconds. Seconds count only with the pressure option,
            ' and pressure control index 4 forces a zero duration, matching the disabled time
            ' fields for that code.
            sngTToz = CSng(Frm.NUD_Hour.Value * 3600 + Frm.NUD_Minute.Value * 60)
            If g_PrgInit.PrgInit.lngPress = 1 Then
                sngTToz = sngTToz + CSng(Frm.NUD_Sec.Value)
                If Frm.cmb_PressCtrl.SelectedIndex = 4 Then
                    sngTToz = 0
                End If
            End If

            ' Adding the previous point's time in the active series turns the duration back into
            ' an absolute time; 600 before and a 1 hour duration give 4200.
            If selNo > 0 Then
                sngTToz = sngTToz + g_GD(kind).GDI(selNo - 1).sngTime
            End If
            ' Each value is rounded down to the header's digit count, formatted with the header's
            ' format string and parsed back to Single, so only the configured precision is stored.
            data1 = CSng(GetRoundDownVal(CDbl(Frm.NUD_DataTemp.Value), g_PgmData1.HedDBInf.lngTempFormat).ToString(g_PgmData1.HedDBInf.strTempFormat))
            data2 = CSng(GetRoundDownVal(CDbl(Frm.NUD_DataHumi.Value), g_PgmData1.HedDBInf.lngHumiFormat).ToString(g_PgmData1.HedDBInf.strHumiFormat))
            data3 = CSng(GetRoundDownVal(CDbl(Frm.NUD_DataPress.Value), g_PgmData1.HedDBInf.lngPressFormat).ToString(g_PgmData1.HedDBInf.strPressFormat))         '---PRESS

            ' The snapshot is taken only after OK and before any series changes, so one undo step
            ' restores all three series as they were before this edit.
            SetUndo()

            ' Series are written pressure, humidity, temperature; each pass gives the selected
            ' point the same absolute time.
            For setOnOff = 2 To 0 Step -1 'PRE
                If setOnOff = 0 Then  'TEMP
                    sngTTot = data1
                    If Frm.cmb_SlopeTemp.SelectedIndex = 1 Then
                        bleSet1 = False
                    Else
                        bleSet1 = True
                    End If
                    '// Ver1.1.3追加 2014.5
                    If g_PrgInit.PrgInit.lngPress = 1 OrElse g_PrgInit.PrgInit.lngCompact = 1 Then   'ADD 2014/09/30  コンパクトを追加
                        bleSet2 = Frm.chk_TempOff.Checked
                    Else
                        bleSet2 = False
                    End If
                    '// Ver1.1.3ここまで 2014.5

                ElseIf setOnOff = 2 Then 'PRESS
                    sngTTot = data3
                    If g_PrgInit.PrgInit.lngPress = 1 Then

                        If Frm.cmb_SlopePress.SelectedIndex = 1 Then
                            bleSet1 = False
                        Else
                            bleSet1 = True
                        End If
                        ' The pressure bleNot flag becomes True for any control index other than
                        ' the SetOFF and SetON values.
                        If Frm.cmb_PressCtrl.SelectedIndex <> enmEditIdx.SetOFF AndAlso Frm.cmb_PressCtrl.SelectedIndex <> enmEditIdx.SetON Then
                            bleSet2 = True
                        Else
                            bleSet2 = False
                        End If
                    Else
                        ' Without the pressure option the point keeps its stored pressure flags,
                        ' so the dialog's settings for it are not applied.
                        bleSet1 = g_GD(setOnOff).GDI(selNo).bleIncl
                        bleSet2 = g_GD(setOnOff).GDI(selNo).bleNot
                    End If
                Else
                    sngTTot = data2
                    If g_PrgInit.PrgInit.lngHumi = 1 Then  ' ADD 2015.02.26 Ver 1.5
                        If Frm.cmb_SlopeHumi.SelectedIndex = 1 Then
                            bleSet1 = False
                        Else
                            bleSet1 = True
                        End If
                        bleSet2 = Frm.chk_HumiOff.Checked
                    Else
                        ' Without the humidity option the humidity point likewise keeps its stored
                        ' flags.
                        bleSet1 = g_GD(1).GDI(selNo).bleIncl
                        bleSet2 = g_GD(setOnOff).GDI(selNo).bleNot
                    End If
                End If
                ' With the pressure option the dialog's control index is written to the selected
                ' point of every series; otherwise each series keeps its own stored code.
                If g_PrgInit.PrgInit.lngPress = 1 Then
                    pressctrl = Frm.cmb_PressCtrl.SelectedIndex
                Else
                    pressctrl = g_GD(setOnOff).GDI(selNo).intPressCtrl
                End If
                With g_GD(setOnOff)
                    ' The shift is measured against this series' own stored time. An old time of
                    ' 3000 and a new time of 4200 add 1200 seconds to every later point of this
                    ' series.
                    sngTDif = sngTToz - .GDI(selNo).sngTime                     ' 1-3 時間差分のみの場合、秒
                    .GDI(selNo).sngTime = sngTToz
                    .GDI(selNo).sngData = sngTTot
                    .GDI(selNo).bleIncl = bleSet1
                    .GDI(selNo).bleNot = bleSet2
                    For intCnt = selNo + 1 To .intCnt
                        .GDI(intCnt).sngTime += sngTDif
                    Next
                    .GDI(selNo).intPressCtrl = pressctrl
                End With

            Next setOnOff

            Sub_Mode_Move_Scr = True
        End If
        Frm.Dispose()

    End Function

    ''' <summary>
    ''' Shows the information dialog for the clicked point of the active series; a miss or index 0
    ''' ends without showing it.
    ''' </summary>
    Public Function Sub_Mode_Info_Scr(ByVal e As MouseEventArgs) As Boolean
        Dim selNo As Integer
        Dim kind As Integer = CInt(g_GEI.int_Kind)

        Dim Frm As New frmPgmGraphInfo
        selNo = SelDot(e)
        If selNo <= 0 Then
            Frm.Dispose()
            Exit Function
        End If
        Frm.Tag = selNo
        ' In the compact configuration a point whose temperature entry has bleNot set is refused
        ' with a warning before the dialog opens, whichever series is active.
        If g_PrgInit.PrgInit.lngCompact = 1 Then
            If g_GD(0).GDI(selNo).bleNot = True Then
                MessageBox.Show(MsgStrAdjustment(rm.getString("T_TEMPOFF_ERR")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Frm.Dispose()
                Exit Function
            End If
        End If

        ' The selected point of the active series is assigned to g_GDNow before the dialog is
        ' shown, so it is set while the dialog is open.
        g_GDNow = g_GD(g_GEI.int_Kind).GDI(selNo)


        Frm.ShowDialog(FrmEdit)

        If g_GD(kind).GDI(selNo).bleNot = False Then
            Select Case Frm.DialogResult
                Case Windows.Forms.DialogResult.OK
                Case Windows.Forms.DialogResult.Cancel
                Case Windows.Forms.DialogResult.Ignore

            End Select
        End If
        Frm.Dispose()
    End Function

    '''=========================================================================
    ''' <summary>元に戻す処理を保持します</summary>
    '''=========================================================================
    Public Sub SetUndo()
        ' The undo buffer holds up to 10 snapshots of three slots each, in the order temperature,
        ' humidity, pressure, so snapshot n occupies slots 3n-3 to 3n-1.
        Dim strLng As Integer

        g_bleUndoFlg = True

        ' With 10 snapshots stored, slots 3 to 29 are copied down to 0 to 26, dropping the oldest.
        ' The count stays at 10, so the new snapshot lands in slots 27 to 29.
        If 10 <= g_intUndoCount Then
            For strLng = 0 To 26
                g_GDUndo(strLng).GDI = CType(g_GDUndo(strLng + 3).GDI.Clone(), g_GraphDateItem())
                g_GDUndo(strLng).intCnt = g_GDUndo(strLng + 3).intCnt
            Next
        Else
            ' Below the limit the count grows first, so from 0 the first snapshot goes to slots 0,
            ' 1 and 2.
            g_intUndoCount = g_intUndoCount + 1
        End If
        ' Each series' array is cloned, so the snapshot is a separate array object from the one in
        ' g_GD. intCnt, the last valid index, is saved with it.
        g_GDUndo(g_intUndoCount * 3 - 3).GDI = CType(g_GD(0).GDI.Clone(), g_GraphDateItem())
        g_GDUndo(g_intUndoCount * 3 - 3).intCnt = g_GD(0).intCnt
        g_GDUndo(g_intUndoCount * 3 - 2).GDI = CType(g_GD(1).GDI.Clone(), g_GraphDateItem())
        g_GDUndo(g_intUndoCount * 3 - 2).intCnt = g_GD(1).intCnt
        g_GDUndo(g_intUndoCount * 3 - 1).GDI = CType(g_GD(2).GDI.Clone(), g_GraphDateItem())
        g_GDUndo(g_intUndoCount * 3 - 1).intCnt = g_GD(2).intCnt

    End Sub

    ''' <summary>
    ''' Returns the index of the active series' point nearest the click within a squared screen
    ''' distance of 255, or -1 when no point is that close.
    ''' </summary>
    Public Function SelDot(ByVal e As MouseEventArgs) As Integer
        Dim intCnt As Integer

        Dim sngW As Long
        Dim lngPos_X As Long, lngPos_Y As Integer
        Dim lngMin_XY As Integer
        Dim intMin_No As Integer

        intMin_No = -1

        ' The limit is a squared distance, so the pick radius is just under 16 pixels. A point at
        ' (100, 50) clicked at (110, 55) gives 100 + 25 = 125 and is picked.
        lngMin_XY = 255
        With g_GD(g_GEI.int_Kind)
            For intCnt = 0 To .intCnt
                lngPos_X = GetGraphTime(.GDI(intCnt).sngTime)               'Modify 2017/07/18
                lngPos_Y = GetGraphData(.GDI(intCnt).sngData, g_GEI.int_Kind)   'Modify 2017/07/18

                sngW = (Math.Abs(lngPos_X - e.X) ^ 2& + Math.Abs(lngPos_Y - e.Y) ^ 2&)
                ' Because the limit shrinks to each match, the closest point wins; on a tie the
                ' later index replaces the earlier one.
                If sngW <= lngMin_XY Then
                    lngMin_XY = sngW
                    intMin_No = intCnt
                End If
            Next intCnt
        End With

        ' The click position and the chosen index are written to the console on every call.
        Console.WriteLine("[" & e.X.ToString & "," & e.Y.ToString & "] -> " & intMin_No.ToString)


        Return intMin_No

    End Function


    ''' <summary>
    ''' Returns the end index of the first segment of the active series whose bounding box contains
    ''' the click, or -1 when none does.
    ''' </summary>
    Public Function SelLine(ByVal e As MouseEventArgs) As Integer
        Dim intCnt As Integer

        Dim lngSx As Long, lngSy As Integer
        Dim lngEx As Long, lngEy As Integer
        Dim intMin_No As Integer

        intMin_No = -1

        With g_GD(g_GEI.int_Kind)
            For intCnt = 1 To .intCnt
                lngSx = GetGraphTime(.GDI(intCnt - 1).sngTime)
                lngSy = GetGraphData(.GDI(intCnt - 1).sngData, g_GEI.int_Kind)
                ' For the first segment the start height comes from the start value field on
                ' FrmEdit instead of point 0 when that series' start info setting is 2.
                If intCnt = 1 Then
                    If (g_GEI.int_Kind = P_Editor.Mdl_GraphEdit.enmKind.kindTemp) And (g_PgmData1.DataIdxInf.lngStartInfTemp = 2) Then
                        lngSy = GetGraphData(FrmEdit.NUD_StartTemp.Value, g_GEI.int_Kind)
                    ElseIf (g_GEI.int_Kind = P_Editor.Mdl_GraphEdit.enmKind.kindHumi) And (g_PgmData1.DataIdxInf.lngStartInfHumi = 2) Then
                        lngSy = GetGraphData(FrmEdit.NUD_StartHumi.Value, g_GEI.int_Kind)
                    ElseIf (g_GEI.int_Kind = P_Editor.Mdl_GraphEdit.enmKind.kindPress) And (g_PgmData1.DataIdxInf.lngStartInfPress = 2) Then      '-- CHG 2016/03/11
                        lngSy = GetGraphData(FrmEdit.NUD_StartPress.Value, g_GEI.int_Kind)
                    End If
                End If
                lngEx = GetGraphTime(.GDI(intCnt).sngTime)
                lngEy = GetGraphData(.GDI(intCnt).sngData, g_GEI.int_Kind)

                ' Only the rectangle spanned by the two endpoints is tested. X must lie from start
                ' to end, and Y between the two heights in either order, so a level segment is hit
                ' only when the click Y equals its height.
                If ((lngSx <= e.X And lngEx >= e.X) And _
                    ((lngSy <= e.Y And lngEy >= e.Y) Or (lngSy >= e.Y And lngEy <= e.Y))) Then

                    ' The first matching segment ends the search, so overlapping boxes resolve to
                    ' the lower index.
                    intMin_No = intCnt
                    Exit For

                End If
            Next intCnt
        End With

        Return intMin_No

    End Function

End Module
