' Handles mouse clicks on the program graph editor: it finds the point or segment under the
' cursor, edits a point through a dialog, shows point information and saves undo snapshots. The
' four series in g_GD (indices 0 to 3, each holding points 0 to intCnt) share one timeline, so an
' edited point's time is written to all four at the same index and later points shift to match.
' SelDot turns each point into screen coordinates with GetGraphTime and GetGraphData, and both
' dialog handlers start from it. The move handler calls SetUndo before touching any series, so the
' snapshot holds the state before the edit.
Namespace EditCustom
Partial Module Mdl_GraphEditCustom

    '移動イベント
    Public Function Sub_Mode_Move_Scr(e As System.Windows.Forms.MouseEventArgs) As Boolean

        Dim intLp As Integer
        Dim intKind As Integer
        Dim intIdx As Integer
        Dim sngDiffSec As Single
        Dim sngTempSel As Single
        Dim sngHumiSel As Single
        Dim sngPressSel As Single
        Dim sngWallTempSel As Single
        Dim frmPgmGraphData As New frmPgmGraphDataCustom 'データ編集用フォーム
        ' intKind is the series being edited. Its previous point's time is the base for the
        ' duration shown and read back. The loop after the dialog reuses this variable.
        intKind = g_GEI.int_Kind
        g_GEI.int_SelStep = -1

        Sub_Mode_Move_Scr = False

        ' SelDot returns -1 when no point is close enough, and this test also skips index 0, so
        ' only points after the first are edited.
        intIdx = SelDot(e)
        If intIdx > 0 Then
            frmPgmGraphData.Text = rm.GetString("MOVE_S")
            frmPgmGraphData.Tag = intIdx

            sngTempSel = g_GD(0).GDI(intIdx).sngData
            sngHumiSel = g_GD(1).GDI(intIdx).sngData
            sngPressSel = g_GD(2).GDI(intIdx).sngData
            sngWallTempSel = g_GD(3).GDI(intIdx).sngData
            ' The prefilled values are clamped per series (0 temperature, 1 humidity, 2 pressure,
            ' 3 wall temperature) before being assigned to the numeric controls.
            sngTempSel = LimitCutSngData(sngTempSel, 0)
            sngHumiSel = LimitCutSngData(sngHumiSel, 1)
            sngPressSel = LimitCutSngData(sngPressSel, 2)
            sngWallTempSel = LimitCutSngData(sngWallTempSel, 3)

            frmPgmGraphData.NUD_DataTemp.Value = CDec(sngTempSel)
            frmPgmGraphData.NUD_DataHumi.Value = CDec(sngHumiSel)
            frmPgmGraphData.NUD_DataPress.Value = CDec(sngPressSel)
            frmPgmGraphData.NUD_DataWallTemp.Value = CDec(sngWallTempSel)

            ' A stored bleIncl of True selects the SetOFF entry and False selects SetON. After OK,
            ' combo index 1 is read back as bleIncl False.
            frmPgmGraphData.cmb_SlopeTemp.SelectedIndex = IIf(g_GD(0).GDI(intIdx).bleIncl = True, enmEditIdx.SetOFF, enmEditIdx.SetON)
            frmPgmGraphData.cmb_SlopeHumi.SelectedIndex = IIf(g_GD(1).GDI(intIdx).bleIncl = True, enmEditIdx.SetOFF, enmEditIdx.SetON)
            frmPgmGraphData.cmb_SlopePress.SelectedIndex = IIf(g_GD(2).GDI(intIdx).bleIncl = True, enmEditIdx.SetOFF, enmEditIdx.SetON)
            frmPgmGraphData.cmb_SlopeWallTemp.SelectedIndex = IIf(g_GD(3).GDI(intIdx).bleIncl = True, enmEditIdx.SetOFF, enmEditIdx.SetON)
            frmPgmGraphData.chk_HumiOff.Checked = g_GD(1).GDI(intIdx).bleNot
            frmPgmGraphData.chk_TempOff.Checked = g_GD(0).GDI(intIdx).bleNot
            frmPgmGraphData.chk_PressOff.Checked = g_GD(2).GDI(intIdx).bleNot
            frmPgmGraphData.chk_WallTempOff.Checked = g_GD(3).GDI(intIdx).bleNot

            ' When lngPress is 0 and the temperature point is not switched off, the
            ' temperature-off checkbox is locked, so it can't be turned on here.
            If g_PrgInit.PrgInit.lngPress = 0 AndAlso frmPgmGraphData.chk_TempOff.Checked = False Then
                frmPgmGraphData.chk_TempOff.Enabled = False
            End If

            If intIdx = 0 Then
                '先頭時
                sngDiffSec = 0
                frmPgmGraphData.NUD_Hour.Enabled = False
                frmPgmGraphData.NUD_Minute.Enabled = False
                frmPgmGraphData.NUD_Sec.Enabled = False
            Else
                ' The dialog shows a duration relative to the previous point, not an absolute
                ' time.
                sngDiffSec = g_GD(intKind).GDI(intIdx).sngTime - g_GD(intKind).GDI(intIdx - 1).sngTime
                frmPgmGraphData.NUD_Hour.Enabled = True
                frmPgmGraphData.NUD_Minute.Enabled = True
                ' The seconds field is only editable when lngPress is 1. Otherwise durations are
                ' whole minutes and seconds are blanked.
                If g_PrgInit.PrgInit.lngPress <> 1 Then
                    frmPgmGraphData.NUD_Sec.Enabled = False
                    frmPgmGraphData.NUD_Sec.Text = ""
                    frmPgmGraphData.NUD_Sec.Value = 0
                Else
                    frmPgmGraphData.NUD_Sec.Enabled = True
                End If
            End If

            ' Durations outside the header's min/max are shown as the preset limit split into
            ' hours, minutes and seconds.
            If sngDiffSec > g_PgmData2.HedDBInf.lngTimeMax Then
                frmPgmGraphData.NUD_Hour.Value = g_PgmData2.HedDBInf.lngTimeMax_Hour
                frmPgmGraphData.NUD_Minute.Value = g_PgmData2.HedDBInf.lngTimeMax_Min
                frmPgmGraphData.NUD_Sec.Value = g_PgmData2.HedDBInf.lngTimeMax_Sec
            ElseIf sngDiffSec < g_PgmData2.HedDBInf.lngTimeMin Then
                frmPgmGraphData.NUD_Hour.Value = g_PgmData2.HedDBInf.lngTimeMin_Hour
                frmPgmGraphData.NUD_Minute.Value = g_PgmData2.HedDBInf.lngTimeMin_Min
                frmPgmGraphData.NUD_Sec.Value = g_PgmData2.HedDBInf.lngTimeMin_Sec
                ' Without a seconds field, a minimum with leftover seconds is rounded up to the
                ' next whole minute. For example, a 1 min 30 s minimum shows as 2 minutes.
                If g_PrgInit.PrgInit.lngPress <> 1 Then
                    If g_PgmData2.HedDBInf.lngTimeMin_Sec > 0 Then
                        frmPgmGraphData.NUD_Minute.Value += 1
                    End If
                End If
            Else
                ' Splits the duration. For example, 3725 s gives 3725 \ 3600 = 1 hour, (3725 Mod
                ' 3600) \ 60 = 2 minutes and 3725 Mod 3600 Mod 60 = 5 seconds.
                frmPgmGraphData.NUD_Hour.Value = CDec(CLng(sngDiffSec) \ 3600)
                frmPgmGraphData.NUD_Minute.Value = CDec(CLng(sngDiffSec Mod 3600) \ 60)
                frmPgmGraphData.NUD_Sec.Value = CDec(sngDiffSec Mod 3600 Mod 60)
            End If

            ' Forces seconds to zero again, because the clamp branches above may have set a
            ' nonzero seconds value.
            If g_PrgInit.PrgInit.lngPress <> 1 Then
                frmPgmGraphData.NUD_Sec.Value = 0
                frmPgmGraphData.NUD_Sec.Text = ""
            End If
            ' Passes the maximum duration to the dialog as its limit.
            frmPgmGraphData.psngLimitHour = g_PgmData2.HedDBInf.lngTimeMax
            frmPgmGraphData.ShowDialog(FrmEditCustom)

            If frmPgmGraphData.DialogResult = DialogResult.OK Then

                ' The dialog duration is relative to the previous point. Hours, minutes and
                ' seconds are read back here.
                sngDiffSec = CSng(frmPgmGraphData.NUD_Hour.Value * 3600 + frmPgmGraphData.NUD_Minute.Value * 60 + frmPgmGraphData.NUD_Sec.Value)
                ' Turns the relative duration into an absolute time by adding the previous point's
                ' time in the selected series.
                If intIdx > 0 Then
                    sngDiffSec += g_GD(intKind).GDI(intIdx - 1).sngTime
                End If

                ' Each value is rounded down to the series' digit count, formatted with its format
                ' string, and parsed back to Single, so stored values carry the displayed
                ' precision.
                sngTempSel = CSng(GetRoundDownVal(frmPgmGraphData.NUD_DataTemp.Value, g_PgmData2.HedDBInf.lngTempFormat).ToString(g_PgmData2.HedDBInf.strTempFormat))
                sngHumiSel = CSng(GetRoundDownVal(frmPgmGraphData.NUD_DataHumi.Value, g_PgmData2.HedDBInf.lngHumiFormat).ToString(g_PgmData2.HedDBInf.strHumiFormat))
                sngPressSel = CSng(GetRoundDownVal(frmPgmGraphData.NUD_DataPress.Value, g_PgmData2.HedDBInf.lngPressFormat).ToString(g_PgmData2.HedDBInf.strPressFormat))
                sngWallTempSel = CSng(GetRoundDownVal(frmPgmGraphData.NUD_DataWallTemp.Value, g_PgmData2.HedDBInf.lngTempFormat).ToString(g_PgmData2.HedDBInf.strTempFormat))
                ' Takes the undo snapshot before any series is changed, so undo restores the state
                ' before this edit.
                SetUndo()
                '全ての始点をシフト
                For intKind = 3 To 0 Step -1

                    Dim bleIncl As Boolean
                    Dim sngData As Single
                    Dim bleNot As Boolean

                    Dim sngDiff As Single


                    ' Temperature takes its off flag from the dialog only when lngPress or
                    ' lngCompact is 1. Otherwise it is cleared.
                    If intKind = 0 Then
                        sngData = sngTempSel
                        If frmPgmGraphData.cmb_SlopeTemp.SelectedIndex = 1 Then
                            bleIncl = False
                        Else
                            bleIncl = True
                        End If
                        If g_PrgInit.PrgInit.lngPress = 1 OrElse g_PrgInit.PrgInit.lngCompact = 1 Then
                            bleNot = frmPgmGraphData.chk_TempOff.Checked
                        Else
                            bleNot = False
                        End If
                    ElseIf intKind = 2 Then
                        sngData = sngPressSel
                        If g_PrgInit.PrgInit.lngPress = 1 Then
                            If frmPgmGraphData.cmb_SlopePress.SelectedIndex = 1 Then
                                bleIncl = False
                            Else
                                bleIncl = True
                            End If
                            bleNot = frmPgmGraphData.chk_PressOff.Checked
                        ElseIf g_PrgInit.PrgInit.lngPress = 1 Then
                            If frmPgmGraphData.cmb_SlopePress.SelectedIndex = 1 Then
                                bleIncl = False
                            Else
                                bleIncl = True
                            End If
                            bleNot = frmPgmGraphData.chk_PressOff.Checked
                        Else
                            bleIncl = g_GD(intKind).GDI(intIdx).bleIncl
                            bleNot = g_GD(intKind).GDI(intIdx).bleNot
                        End If
                    ElseIf intKind = 3 Then
                        sngData = sngWallTempSel
                        If g_PrgInit.PrgInit.lngWallTemp = 1 Then
                            If frmPgmGraphData.cmb_SlopeWallTemp.SelectedIndex = 1 Then
                                bleIncl = False
                            Else
                                bleIncl = True
                            End If
                            bleNot = frmPgmGraphData.chk_WallTempOff.Checked
                            '壁面温度
                        Else
                            bleIncl = g_GD(3).GDI(intIdx).bleIncl
                            bleNot = g_GD(intKind).GDI(intIdx).bleNot
                        End If
                    Else
                        sngData = sngHumiSel
                        If g_PrgInit.PrgInit.lngHumi = 1 Then
                            If frmPgmGraphData.cmb_SlopeHumi.SelectedIndex = 1 Then
                                bleIncl = False
                            Else
                                bleIncl = True
                            End If
                            bleNot = frmPgmGraphData.chk_HumiOff.Checked
                        Else
                            bleIncl = g_GD(1).GDI(intIdx).bleIncl
                            bleNot = g_GD(intKind).GDI(intIdx).bleNot
                        End If
                    End If

                    With g_GD(intKind)
                        ' sngDiff is how far this series' point moved in time. For example, an old
                        ' time of 600 and a new time of 900 give 300, and each later point gets
                        ' 300 added, so later durations are unchanged.
                        sngDiff = sngDiffSec - .GDI(intIdx).sngTime
                        .GDI(intIdx).sngTime = sngDiffSec
                        .GDI(intIdx).sngData = sngData
                        .GDI(intIdx).bleIncl = bleIncl
                        .GDI(intIdx).bleNot = bleNot

                        ' The loop bound includes intCnt, the index of the last point.
                        For intLp = intIdx + 1 To .intCnt
                            .GDI(intLp).sngTime += sngDiff
                        Next
                    End With

                Next
                ' Returns True only when the dialog was confirmed and all four series were
                ' updated. Cancel or a missed click returns False.
                Sub_Mode_Move_Scr = True
            End If
        End If
        ' The dialog is disposed on every path, whether or not a point was found.
        frmPgmGraphData.Dispose()


    End Function


    '情報確認イベント
    Public Function Sub_Mode_Info_Scr(e As System.Windows.Forms.MouseEventArgs) As Boolean
        Dim intKind As Integer
        intKind = g_GEI.int_Kind
        Dim intIdx As Integer '現在選択中の位置

        Dim frmPgmGraphInfo As New frmPgmGraphInfoCustom

        ' Uses the same nearest-point search as the move handler.
        intIdx = SelDot(e)

        If intIdx > 0 Then
            frmPgmGraphInfo.Tag = intIdx
            '******************************
            '温調オフチェック
            '******************************
            If g_PrgInit.PrgInit.lngCompact = 1 AndAlso g_GD(0).GDI(intIdx).bleNot = True Then
                System.Windows.Forms.MessageBox.Show(MsgStrAdjustment(rm.GetString("T_TEMPOFF_ERR")), rm.GetString("TAITL"), _
                                                 System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, _
                                                 System.Windows.Forms.MessageBoxDefaultButton.Button1)
            Else

                ' Copies the selected point of the active series into g_GDNow before the info
                ' dialog opens.
                g_GDNow = g_GD(g_GEI.int_Kind).GDI(intIdx)
                frmPgmGraphInfo.ShowDialog(FrmEditCustom)

                If g_GD(intKind).GDI(intIdx).bleNot = False Then
                    Select Case frmPgmGraphInfo.DialogResult
                        Case DialogResult.Yes

                        Case Else
                    End Select
                End If


            End If


        End If


        frmPgmGraphInfo.Dispose()
    End Function

    '***********************************************************************************
    'UndoRedo用関数
    '***********************************************************************************
    Sub SetUndo()
        Dim intLp As Integer

        ' Marks that undo data exists.
        g_bleUndoFlg = True

        ' The buffer holds up to 10 snapshots of 4 series each, slots 0 to 39. When full, slots 4
        ' to 39 move down to 0 to 35, dropping the oldest snapshot, and the new one goes into 36
        ' to 39 while the count stays 10.
        If 10 <= g_intUndoCount Then
            For intLp = 0 To 35
                g_GDUndo(intLp).GDI = CType(g_GDUndo(intLp + 4).GDI.Clone, g_GraphDateItem())
                '壁面温度追加
                g_GDUndo(intLp).intCnt = g_GDUndo(intLp + 4).intCnt
            Next
        Else
            g_intUndoCount = g_intUndoCount + 1
        End If
        ' Snapshot n uses slots (n-1)*4 to (n-1)*4+3. For example, the second snapshot fills slots
        ' 4 to 7. Clone gives each slot its own array, so later edits to g_GD do not resize or
        ' replace it.
        g_GDUndo(g_intUndoCount * 4 - 4).GDI = CType(g_GD(0).GDI.Clone, g_GraphDateItem())
        g_GDUndo(g_intUndoCount * 4 - 4).intCnt = g_GD(0).intCnt

        g_GDUndo(g_intUndoCount * 4 - 3).GDI = CType(g_GD(1).GDI.Clone, g_GraphDateItem())
        g_GDUndo(g_intUndoCount * 4 - 3).intCnt = g_GD(1).intCnt

        g_GDUndo(g_intUndoCount * 4 - 2).GDI = CType(g_GD(2).GDI.Clone, g_GraphDateItem())
        g_GDUndo(g_intUndoCount * 4 - 2).intCnt = g_GD(2).intCnt

        '壁面温度追加
        g_GDUndo(g_intUndoCount * 4 - 1).GDI = CType(g_GD(3).GDI.Clone, g_GraphDateItem())
        g_GDUndo(g_intUndoCount * 4 - 1).intCnt = g_GD(3).intCnt

    End Sub
    '***********************************************************************************

    '点１個を選択時（クリックした位置の近い点を探す）
    Function SelDot(e As System.Windows.Forms.MouseEventArgs) As Integer

        Dim intLp As Integer

        Dim lng3Pointer As Long
        Dim lng3Point As Long

        Dim lngThreshold As Long

        Dim lngDataSel As Long

        SelDot = -1
        ' The distance is measured in squared pixels, so 255 means about 16 pixels. Clicks farther
        ' than that from every point return -1.
        lngThreshold = 255

        For intLp = 0 To g_GD(g_GEI.int_Kind).intCnt
            lng3Pointer = GetGraphTime(g_GD(g_GEI.int_Kind).GDI(intLp).sngTime)
            lngDataSel = GetGraphData(g_GD(g_GEI.int_Kind).GDI(intLp).sngData, g_GEI.int_Kind)

            ' Squared Euclidean distance between the click and the point's screen position. For
            ' example, a point at (100,50) and a click at (105,58) give 25 + 64 = 89.
            lng3Point = Math.Pow(Math.Abs(lng3Pointer - e.X), 2) + Math.Pow(Math.Abs(lngDataSel - e.Y), 2)

            ' Each match lowers the threshold, so the closest point wins. Because the test is <=,
            ' a tie goes to the later index.
            If lng3Point <= lngThreshold Then
                lngThreshold = lng3Point
                SelDot = intLp
            End If
        Next
        ' Writes the click position and the chosen index to the console.
        System.Console.WriteLine("[" + e.X.ToString() + "," + e.Y.ToString() + "] -> " + SelDot.ToString())
        Exit Function

    End Function


    Function SelLine(e As System.Windows.Forms.MouseEventArgs) As Integer

        Dim intLp As Integer

        Dim lngTimeSelPre As Long
        Dim lngTimeSel As Long
        Dim lngDataSelPre As Long
        Dim lngDataSel As Long

        SelLine = -1

        ' Each segment runs from point intLp-1 to point intLp, and a hit returns intLp, the index
        ' of the segment's end point. -1 means no segment matched.
        For intLp = 1 To g_GD(g_GEI.int_Kind).intCnt
            lngTimeSelPre = GetGraphTime(g_GD(g_GEI.int_Kind).GDI(intLp - 1).sngTime)
            lngDataSelPre = GetGraphData(g_GD(g_GEI.int_Kind).GDI(intLp - 1).sngData, g_GEI.int_Kind)
            ' For the first segment, a series whose start setting is 2 begins at the editor's
            ' start value field instead of point 0's stored data.
            If intLp = 1 Then
                If g_GEI.int_Kind = enmKind.kindTemp And g_PgmData2.DataIdxInf.lngStartInfTemp = 2 Then
                    lngDataSelPre = GetGraphData(FrmEditCustom.NUD_StartTemp.Value, g_GEI.int_Kind)
                ElseIf g_GEI.int_Kind = enmKind.kindHumi And g_PgmData2.DataIdxInf.lngStartInfHumi = 2 Then
                    lngDataSelPre = GetGraphData(FrmEditCustom.NUD_StartHumi.Value, g_GEI.int_Kind)
                ElseIf g_GEI.int_Kind = enmKind.kindPress And g_PgmData2.DataIdxInf.lngStartInfPress = 2 Then
                    lngDataSelPre = GetGraphData(FrmEditCustom.NUD_StartPress.Value, g_GEI.int_Kind)
                ElseIf g_GEI.int_Kind = enmKind.kindWallTemp And g_PgmData2.DataIdxInf.lngStartInfWallTemp = 2 Then
                    lngDataSelPre = GetGraphData(FrmEditCustom.NUD_StartWallTemp.Value, g_GEI.int_Kind) '壁面温度追加
                End If
            End If
            lngTimeSel = GetGraphTime(g_GD(g_GEI.int_Kind).GDI(intLp).sngTime)
            lngDataSel = GetGraphData(g_GD(g_GEI.int_Kind).GDI(intLp).sngData, g_GEI.int_Kind)

            ' The click must lie inside the segment's bounding box: x between the two times and y
            ' between the two values in either direction. The first matching segment wins.
            If lngTimeSelPre <= e.X And lngTimeSel >= e.X Then
                If ((lngDataSelPre <= e.Y And lngDataSel >= e.Y) Or (lngDataSelPre >= e.Y And lngDataSel <= e.Y)) Then
                    SelLine = intLp
                    Exit For
                End If
            End If
        Next

    End Function

End Module
End Namespace
