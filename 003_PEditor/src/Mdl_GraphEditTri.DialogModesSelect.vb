' Mouse handlers for a graph editor that stores temperature, humidity and a third graph in g_GD as
' indexed step points, each with a time, a value and line flags (bleIncl, bleNot, cngRate). Each
' handler first maps the click to a point with SelDot or to a segment with SelLine. It then either
' changes flags in place or opens a dialog prefilled from the temperature (0) and humidity (1)
' graphs at the same index, and writes the result back to both. The envelope, NOT, add and move
' handlers call SetUndo before changing data, which snapshots all three graphs into a ten-deep
' history in g_GDUndo. Handlers that change times or rates call AskTime afterwards, and each
' returns True only when it changed something.
Option Strict Off
Option Explicit On
Imports System.Math
Namespace EditTri
Partial Module Mdl_GraphEditTri
    '===============================================================================
    '   外部変数
    '===============================================================================

    '===============================================================================
    '   
    '-------------------------------------------------------------------------------
    ' 　機能：包絡線
    '-------------------------------------------------------------------------------
    Public Function Sub_Mode_Incl(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        Dim intKind As Integer            'グラフの種類
        Dim Sel As Integer
        Dim Rtn As Boolean

        intKind = CInt(g_GEI.int_Kind)

        ' SelLine returns the index of the right-hand end of the clicked segment, so Sel and Sel -
        ' 1 are the two points bounding it; -1 means no segment was hit.
        Sel = SelLine(e)
        Rtn = False
        If Sel > 0 Then
            ' Toggling is refused when either end of the segment is switched off (bleNot); the
            ' flag is kept on the right-hand point, so it describes the line arriving at that
            ' point.
            If False = (g_GD(intKind).GDI(Sel).bleNot Or g_GD(intKind).GDI(Sel - 1).bleNot) Then
                SetUndo()
                g_GD(intKind).GDI(Sel).bleIncl = Not g_GD(intKind).GDI(Sel).bleIncl
                ' The rate is cleared so that, after toggling, the dialogs no longer treat this
                ' point as a rate line (they show rate mode only for cngRate > 0).
                g_GD(intKind).GDI(Sel).cngRate = 0
                Rtn = True
            End If
        End If
        Return Rtn
    End Function
    '===============================================================================
    '   Not
    '-------------------------------------------------------------------------------
    ' 　機能：選択された点にNOT設定されている部分のラインを設定する。
    '-------------------------------------------------------------------------------
    Public Function Sub_Mode_Not(ByVal e As MouseEventArgs) As Boolean
        Dim intKind As Integer            'グラフの種類
        Dim Sel As Integer                'SelDotの戻り値
        Dim Rtn As Boolean                'sub Returnの戻り値
        Dim intFrom As Integer            'NOT開始NOジャンプ番号
        Dim intTill As Integer            'NOT終了NOジャンプ番号
        Dim i As Integer

        intKind = CInt(g_GEI.int_Kind)
        With g_GD(intKind)

            ' Sel must be above 0, so the first point (index 0) can never be switched off here.
            Sel = SelDot(e)
            Rtn = False
            If Sel > 0 Then
                SetUndo()
                .GDI(Sel).bleNot = Not .GDI(Sel).bleNot
                Rtn = True

                'OFFでない場合は、グラフライン設定しない。
                If False = .GDI(Sel).bleNot Then
                    Rtn = True
                    Return Rtn
                End If

                'Sel番地のOFFに対して、OFF～OFFまでのグラフラインを探す。
                GetFromToBol(Sel, intFrom, intTill, intKind)

                With g_GD(intKind)
                    '開始番地のOFFは前値をコピーする
                    If intTill = .intCnt = True Then
                        If .GDI(intTill).bleNot = True Then
                            For i = intFrom + 1 To intTill
                                .GDI(i).sngData = .GDI(intFrom).sngData
                            Next
                        End If
                    End If

                    '終了番地のOFFはその手前の値に合わせる
                    For i = intFrom + 1 To intTill - 1
                        If i = .intCnt Then
                            .GDI(i).sngData = .GDI(i - 1).sngData
                        Else
                            .GDI(i).sngData = .GDI(intTill).sngData
                        End If
                    Next

                End With


            End If

        End With

        Return Rtn
    End Function
    '===============================================================================
    '   
    '-------------------------------------------------------------------------------
    ' 　機能：ステップ追加
    '-------------------------------------------------------------------------------
    Public Function Sub_Mode_Add_Scr(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        Dim intKind As Integer            'グラフの種類
        Dim i As Integer                  '一時的なIndex
        Dim Idx As Integer                'ステップがいれられる配列番号(新規の場合は、＋１)
        Dim sngTime As Single             '現在のグラフ編集開始地点から選択された時間
        Dim sngSelData As Single          '実温度
        Dim sngSelHumi As Single          '実湿度
        Dim sngNewData As Single          '設定するデータ
        Dim sngStartData As Single        '開始温度/開始湿度
        Dim intRate As Double             'Rate
        Dim bleIncl As Boolean
        Dim bleNot As Boolean
        Dim Rtn As Boolean

        intKind = CInt(g_GEI.int_Kind)
        Idx = -1
        ' The dialog is created before any check so every exit, including the GoTo jumps, reaches
        ' the Dispose at ExitFunction.
        Dim frmGDT As New frmPgmGraphDataTri

        '選択位置の時間(現在のスライドの時間位置を考慮)
        sngTime = GetSelTime(e.X, -1)

        '選択位置のグラフデータ
        sngSelData = GetSelData(e.Y, enmKind.kindTemp)
        ' Both values are read from the same Y coordinate; for the graph not being edited this
        ' value is replaced below whenever that graph already has points.
        sngSelHumi = GetSelData(e.Y, enmKind.kindHumi)

        bleIncl = True
        bleNot = False

        ' A click that maps to time 0 opens no dialog and returns False.
        If sngTime <> 0 Then
            sngSelData = LimitCutSngData(sngSelData, 0)
            sngSelHumi = LimitCutSngData(sngSelHumi, 1)
            Rtn = False
            frmGDT.Text = rm.getString("ADD_S")
            If g_GD(intKind).intCnt > 0 Then
                ' Idx becomes the last point of the active graph whose time is at or before the
                ' click, scanning from the end; sngTime then turns into the offset from that
                ' point.
                For i = g_GD(intKind).intCnt To 0 Step -1
                    If sngTime >= g_GD(intKind).GDI(i).sngTime Then
                        Idx = i
                        Exit For
                    End If
                Next
                sngTime = sngTime - g_GD(intKind).GDI(Idx).sngTime
                ' The offset must be a whole multiple of the grid; e.g. with a grid of 60 an
                ' offset of 90 leaves 90 Mod 60 = 30 and the function leaves without opening the
                ' dialog.
                If sngTime Mod g_GEI.GJTime.sng_Grid > 0 Then
                    GoTo ExitFunction
                End If
            Else
                Idx = 0
            End If


            ' Humidity (1) runs first and temperature (0) second to prefill the dialog. Idx from
            ' the active graph is reused for both, so the code relies on both graphs having points
            ' at the same indexes.
            For intKind = 1 To 0 Step -1
                If intKind = 0 Then
                    sngNewData = sngSelData
                    sngStartData = FrmEditTri.NUD_StartTemp.Value
                Else
                    sngNewData = sngSelHumi
                    sngStartData = FrmEditTri.NUD_StartHumi.Value
                End If

                bleIncl = True
                bleNot = False


                ' On an empty graph a zero offset makes the new point off; otherwise, for the
                ' graph not being edited, temperature starts on and humidity starts off.
                If g_GD(intKind).intCnt = -1 Then
                    '初回データ入力状態
                    If sngTime = 0 Then
                        bleNot = True
                    Else
                        If intKind <> g_GEI.int_Kind Then
                            If intKind = 0 Then
                                bleNot = False
                            Else
                                '湿度の場合・・・ＯＦＦ
                                bleNot = True
                            End If
                        End If
                    End If
                Else

                    ' Inserting before the last point: the line flag is inherited from point Idx +
                    ' 1, which closes the segment the new point splits.
                    If (g_GD(intKind).GDI(Idx).sngTime + sngTime) < g_GD(intKind).GDI(g_GD(intKind).intCnt).sngTime Then

                        bleIncl = g_GD(intKind).GDI(Idx + 1).bleIncl
                        ' Only the graph not under the mouse gets a computed value, so its new
                        ' point follows that graph's existing line.
                        If intKind <> g_GEI.int_Kind Then

                            ' If either neighbour is off, the new point copies Idx's value and is
                            ' off too, so it sits inside the off span.
                            If g_GD(intKind).GDI(Idx).bleNot Or g_GD(intKind).GDI(Idx + 1).bleNot Then
                                '直前と直後にOFFが来ているならばOFFのまま
                                sngNewData = g_GD(intKind).GDI(Idx).sngData
                                bleNot = True
                            ElseIf bleIncl = False Then

                                Dim Winf As Long
                                If intKind = 0 Then
                                    Winf = g_PgmData3.DataIdxInf.lngStartInfTemp
                                Else
                                    Winf = g_PgmData3.DataIdxInf.lngStartInfHumi
                                End If


                                ' With Winf = 2 the first segment is taken from the start value on
                                ' FrmEditTri at time 0 instead of point 0, as SelLine also does;
                                ' e.g. start 20, point 1 at 600 with 30, new point at 300 gives
                                ' 25.
                                If Idx = 0 And Winf = 2 Then
                                    '変化なしの場合
                                    '直線上の一点の温度DATAを求める
                                    sngNewData = LineTimeData(0, sngStartData, g_GD(intKind).GDI(Idx + 1).sngTime, g_GD(intKind).GDI(Idx + 1).sngData, g_GD(intKind).GDI(Idx).sngTime + sngTime)
                                Else

                                    sngNewData = LineTimeData(g_GD(intKind).GDI(Idx).sngTime, g_GD(intKind).GDI(Idx).sngData, g_GD(intKind).GDI(Idx + 1).sngTime, g_GD(intKind).GDI(Idx + 1).sngData, g_GD(intKind).GDI(Idx).sngTime + sngTime)
                                End If


                            Else
                                ' When the following segment is an envelope line, the new point
                                ' takes the value of the following point.
                                sngNewData = g_GD(intKind).GDI(Idx + 1).sngData
                            End If
                        End If
                    Else
                        ' Appending after the last point: the flag and, for the other graph, the
                        ' value and off state copy the last point; if only point 0 exists the
                        ' other graph gets 0, and humidity is off.
                        i = g_GD(intKind).intCnt
                        If i > 0 Then bleIncl = g_GD(intKind).GDI(i).bleIncl
                        If intKind <> g_GEI.int_Kind Then
                            If i > 0 Then
                                sngNewData = g_GD(intKind).GDI(i).sngData
                                bleNot = g_GD(intKind).GDI(i).bleNot
                            Else
                                sngNewData = 0
                                If intKind = 1 Then bleNot = True
                            End If
                        End If
                    End If
                End If

                ' NumericUpDown.Value throws when set outside Minimum..Maximum, so the value is
                ' clamped into the control's range first.
                If intKind = 0 Then
                    '同一名のため動かないエラーを避けるために追加する2006.01.04
                    If CType(frmGDT.NUD_DataTemp.Maximum, Single) < sngNewData Then
                        frmGDT.NUD_DataTemp.Value = frmGDT.NUD_DataTemp.Maximum
                    ElseIf CType(frmGDT.NUD_DataTemp.Minimum, Single) > sngNewData Then
                        frmGDT.NUD_DataTemp.Value = frmGDT.NUD_DataTemp.Minimum
                    Else
                        frmGDT.NUD_DataTemp.Value = sngNewData
                    End If

                    'ライン設定の初期値をセットする
                    Dim intSlopeIdx As Integer = Idx
                    If Idx < g_GD(0).intCnt Then intSlopeIdx = Idx + 1
                    If g_GD(0).GDI(intSlopeIdx).bleIncl Then
                        frmGDT.cmb_SlopeTemp.SelectedIndex = 2
                    Else
                        If IsNumeric(g_GD(0).GDI(intSlopeIdx).cngRate) = True AndAlso g_GD(0).GDI(intSlopeIdx).cngRate > 0 Then
                            frmGDT.cmb_SlopeTemp.SelectedIndex = 3
                            frmGDT.RateUpDown.Value = g_GD(0).GDI(intSlopeIdx).cngRate
                        Else
                            frmGDT.cmb_SlopeTemp.SelectedIndex = 1
                        End If
                    End If
                Else
                    If CType(frmGDT.NUD_DataHumi.Maximum, Single) < sngNewData Then
                        frmGDT.NUD_DataHumi.Value = frmGDT.NUD_DataHumi.Maximum
                    ElseIf CType(frmGDT.NUD_DataHumi.Minimum, Single) > sngNewData Then
                        frmGDT.NUD_DataHumi.Value = frmGDT.NUD_DataHumi.Minimum
                    Else
                        frmGDT.NUD_DataHumi.Value = sngNewData
                    End If
                    ' The humidity combo is set through enmEditIdx values, not through the fixed
                    ' numbers used for temperature.
                    frmGDT.cmb_SlopeHumi.SelectedIndex = IIf(bleIncl, enmEditIdx.SetOFF, enmEditIdx.SetON)
                    frmGDT.chk_HumiOff.Checked = bleNot
                End If

            Next intKind
            ' intKind served as the loop variable, so it is reloaded with the active graph before
            ' the time checks.
            intKind = CInt(g_GEI.int_Kind)

            ' Inserting before an existing point needs at least one second of room before the next
            ' point; e.g. points at 600 and 1200 give a limit of 599. The dialog is also skipped
            ' when that gap lies outside the configured time range.
            If Idx < g_GD(intKind).intCnt Then
                '直後のdotとの時間の差
                Dim wFormerPointerTime As Single = g_GD(intKind).GDI(Idx + 1).sngTime - g_GD(intKind).GDI(Idx).sngTime - 1
                If (g_GD(intKind).GDI(Idx + 1).sngTime - g_GD(intKind).GDI(Idx).sngTime - 1) < 1 Then GoTo ExitFunction
                frmGDT.psngLimitHour = wFormerPointerTime
                If wFormerPointerTime < g_PgmData3.HedDBInf.lngTimeMin Then GoTo ExitFunction
                If wFormerPointerTime > g_PgmData3.HedDBInf.lngTimeMax Then GoTo ExitFunction
            Else
                frmGDT.psngLimitHour = g_PgmData3.HedDBInf.lngTimeMax
            End If

            ' The prefilled offset is clamped to the configured step-time range.
            If sngTime > g_PgmData3.HedDBInf.lngTimeMax Then
                sngTime = g_PgmData3.HedDBInf.lngTimeMax
            ElseIf sngTime < g_PgmData3.HedDBInf.lngTimeMin Then
                sngTime = g_PgmData3.HedDBInf.lngTimeMin
            End If

            frmGDT.Tag = Idx
            frmGDT.stepNo = Idx + 1
            frmGDT.NUD_Hour.Enabled = True
            frmGDT.NUD_Minute.Enabled = True
            ' The offset is split with integer division, e.g. 3725 shows 1 h 2 min 5 s; the
            ' seconds field is used only when lngCngRate is 1, otherwise it is disabled and zero.
            frmGDT.NUD_Hour.Value = sngTime \ 3600
            frmGDT.NUD_Minute.Value = (sngTime Mod 3600) \ 60
            If g_PrgInit.PrgInit.lngCngRate <> 1 Then
                frmGDT.NUD_Sec.Enabled = False
                frmGDT.NUD_Sec.Text = ""
                frmGDT.NUD_Sec.Value = 0
            Else
                frmGDT.NUD_Sec.Enabled = True
                frmGDT.NUD_Sec.Value = ((sngTime Mod 3600) Mod 60)
            End If

            frmGDT.ShowDialog(FrmEditTri)

            If frmGDT.DialogResult = Windows.Forms.DialogResult.OK Then
                ' The dialog holds a step length, so point Idx's time is added to get an absolute
                ' time; with Idx = 0 the entered value is used as the absolute time directly.
                sngTime = frmGDT.NUD_Hour.Value * 3600 + frmGDT.NUD_Minute.Value * 60 + frmGDT.NUD_Sec.Value
                If Idx > 0 Then sngTime = sngTime + g_GD(intKind).GDI(Idx).sngTime

                ' Values are rounded down to the configured decimals, formatted, and converted
                ' back to Single implicitly under Option Strict Off.
                sngSelData = GetRoundDownVal(CDbl(frmGDT.NUD_DataTemp.Value), g_PgmData3.HedDBInf.lngTempFormat).ToString(g_PgmData3.HedDBInf.strTempFormat)
                sngSelHumi = GetRoundDownVal(CDbl(frmGDT.NUD_DataHumi.Value), g_PgmData3.HedDBInf.lngHumiFormat).ToString(g_PgmData3.HedDBInf.strHumiFormat)

                ' One undo snapshot covers the changes to both graphs.
                SetUndo()
                For intKind = 1 To 0 Step -1
                    If intKind = 0 Then
                        '温度DATA設定
                        sngNewData = sngSelData

                        'ライン設定
                        Select Case frmGDT.cmb_SlopeTemp.SelectedIndex
                            ' Combo index 1 is a plain line, 2 an envelope line, 3 a line with the
                            ' rate from RateUpDown; temperature points are never stored as off.
                            Case 1
                                bleIncl = False
                                intRate = 0
                            Case 2
                                bleIncl = True
                                intRate = 0
                            Case 3
                                bleIncl = False
                                intRate = GetRoundDownVal(CDbl(frmGDT.RateUpDown.Value), g_PgmData3.HedDBInf.lngTempFormat).ToString(g_PgmData3.HedDBInf.strTempFormat)
                        End Select
                        bleNot = False
                    Else
                        '現在値OFF設定
                        sngNewData = sngSelHumi
                        If frmGDT.cmb_SlopeHumi.SelectedIndex = 1 Then bleIncl = False Else bleIncl = True
                        bleNot = IIf(frmGDT.chk_HumiOff.Checked, True, False)
                        intRate = 0
                    End If

                    With g_GD(intKind)

                        ' On an empty graph, point 0 receives the value and the new step becomes
                        ' point 1 with default deviation limits of plus and minus 10 and an inert
                        ' count of 10.
                        If .intCnt = -1 Then
                            .GDI(0).sngData = sngNewData
                            .intCnt = 1
                            Idx = .intCnt
                            g_GD(intKind).GDI(Idx).sngDevMax = CLng(10).ToString(g_PgmData3.HedDBInf.strTempFormat)
                            g_GD(intKind).GDI(Idx).sngDevMin = CLng(-10).ToString(g_PgmData3.HedDBInf.strTempFormat)
                            g_GD(intKind).GDI(Idx).intInertCnt = CLng(10).ToString("#0")

                        Else
                            ' Idx is recomputed for each graph from the final time as one past the
                            ' last point at or before it. With intCnt = 4 and Idx = 2, points 2 to
                            ' 4 move to 3 to 5, and slot 2 starts as a copy of point 1 before
                            ' being overwritten.
                            If sngTime < .GDI(.intCnt).sngTime Then
                                '途中に追加
                                For i = .intCnt To 0 Step -1
                                    If sngTime >= .GDI(i).sngTime Then
                                        Idx = i + 1
                                        Exit For
                                    End If
                                Next
                                .intCnt += 1
                                For i = .intCnt To Idx Step -1
                                    .GDI(i) = .GDI(i - 1)
                                Next i
                                ' The inserted slot gets a new 17-element intTS array (indices 0
                                ' to 16) in place of the one it received from its neighbour.
                                ReDim .GDI(Idx).intTS(16)
                            Else
                                '後に追加
                                i = g_GD(intKind).intCnt         'Idx=FORMER なので .intCnt
                                .intCnt += 1
                                Idx = .intCnt                    'Idxを更新
                                g_GD(intKind).GDI(Idx).sngDevMax = CLng(10).ToString(g_PgmData3.HedDBInf.strTempFormat)
                                g_GD(intKind).GDI(Idx).sngDevMin = CLng(-10).ToString(g_PgmData3.HedDBInf.strTempFormat)
                                g_GD(intKind).GDI(Idx).intInertCnt = CLng(10).ToString("#0")
                            End If
                        End If

                        'データセット
                        With .GDI(Idx)
                            .sngTime = sngTime
                            .sngData = sngNewData
                            .bleIncl = bleIncl
                            .cngRate = intRate
                            .bleNot = bleNot
                        End With
                    End With
                Next intKind
                ' AskTime receives the index after the point just written; since temperature runs
                ' last, that is the temperature graph's index.
                AskTime(Idx + 1)
                Rtn = True
            End If
        End If
ExitFunction:
        frmGDT.Dispose()
        Return Rtn
    End Function
    '===============================================================================
    '   
    '-------------------------------------------------------------------------------
    ' 　機能：ステップ移動
    '-------------------------------------------------------------------------------
    Public Function Sub_Mode_Move_Scr(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        Dim intKind As Integer            'グラフの種類
        Dim sngTime As Single             '現在のグラフ編集開始地点から選択された時間
        Dim sngAddTime As Single          '全体を遅らせる用
        Dim Sel As Integer                '選択されたステップ
        Dim i As Integer                  '一時的なIndex
        Dim sngCursorData As Single       '選択点の湿度
        Dim sngNewData As Single          '設定するデータ
        Dim sngStartData As Single        '選択点の温度
        Dim dblSaveRate As Double         'Rateを一時保存
        Dim bleNot As Boolean
        Dim bleIncl As Boolean
        Dim Rtn As Boolean


        intKind = CInt(g_GEI.int_Kind)
        ' Only points above index 0 can be edited; the first point stays fixed.
        Sel = SelDot(e)
        Dim frmGDT As New frmPgmGraphDataTri
        g_GEI.int_SelStep = -1

        Rtn = False
        If Sel > 0 Then
            frmGDT.Text = rm.getString("MOVE_S")
            frmGDT.Tag = Sel
            frmGDT.stepNo = Sel

            ' The dialog is prefilled from both graphs at index Sel, whichever graph was clicked.
            sngStartData = g_GD(0).GDI(Sel).sngData
            sngCursorData = g_GD(1).GDI(Sel).sngData

            sngStartData = LimitCutSngData(sngStartData, 0)
            sngCursorData = LimitCutSngData(sngCursorData, 1)
            frmGDT.NUD_DataTemp.Value = sngStartData

            'ライン設定の初期値をセットする
            If g_GD(0).GDI(Sel).bleIncl Then
                frmGDT.cmb_SlopeTemp.SelectedIndex = 2
            Else
                If IsNumeric(g_GD(0).GDI(Sel).cngRate) = True AndAlso g_GD(0).GDI(Sel).cngRate > 0 Then
                    frmGDT.cmb_SlopeTemp.SelectedIndex = 3
                    frmGDT.RateUpDown.Value = g_GD(0).GDI(Sel).cngRate
                Else
                    frmGDT.cmb_SlopeTemp.SelectedIndex = 1
                End If
            End If

            frmGDT.NUD_DataHumi.Value = sngCursorData
            frmGDT.cmb_SlopeHumi.SelectedIndex = IIf(g_GD(1).GDI(Sel).bleIncl, enmEditIdx.SetOFF, enmEditIdx.SetON)
            frmGDT.chk_HumiOff.Checked = g_GD(1).GDI(Sel).bleNot

            If Sel = 0 Then
                sngTime = 0
            Else
                ' The dialog shows the step length, that is, the time since the previous point on
                ' the clicked graph.
                sngTime = g_GD(intKind).GDI(Sel).sngTime - g_GD(intKind).GDI(Sel - 1).sngTime
            End If

            ' A length outside the configured range is shown as the range limit; for the minimum,
            ' any seconds part rounds the minute up by one, so the display never falls below the
            ' minimum even without a seconds field.
            If sngTime > g_PgmData3.HedDBInf.lngTimeMax Then
                frmGDT.NUD_Hour.Value = g_PgmData3.HedDBInf.lngTimeMax_Hour
                frmGDT.NUD_Minute.Value = g_PgmData3.HedDBInf.lngTimeMax_Min
                frmGDT.NUD_Sec.Value = g_PgmData3.HedDBInf.lngTimeMax_Sec
            ElseIf sngTime < g_PgmData3.HedDBInf.lngTimeMin Then
                frmGDT.NUD_Hour.Value = g_PgmData3.HedDBInf.lngTimeMin_Hour
                frmGDT.NUD_Minute.Value = g_PgmData3.HedDBInf.lngTimeMin_Min
                frmGDT.NUD_Sec.Value = g_PgmData3.HedDBInf.lngTimeMin_Sec
                If g_PgmData3.HedDBInf.lngTimeMin_Sec > 0 Then frmGDT.NUD_Minute.Value += 1
            Else
                frmGDT.NUD_Hour.Value = sngTime \ 3600
                frmGDT.NUD_Minute.Value = (sngTime Mod 3600) \ 60
                frmGDT.NUD_Sec.Value = ((sngTime Mod 3600) Mod 60)
            End If

            frmGDT.psngLimitHour = g_PgmData3.HedDBInf.lngTimeMax

            '===[ 起動 ]====================================
            frmGDT.ShowDialog(FrmEditTri)

            If frmGDT.DialogResult = Windows.Forms.DialogResult.OK Then
                '秒設定なしの機種の場合は必ず0:00に設定させる。
                sngTime = frmGDT.NUD_Hour.Value * 3600 + frmGDT.NUD_Minute.Value * 60
                If g_PrgInit.PrgInit.lngCngRate = 1 Then sngTime = sngTime + frmGDT.NUD_Sec.Value

                ' The previous point's time turns the length back into an absolute time.
                If Sel > 0 Then sngTime = sngTime + g_GD(intKind).GDI(Sel - 1).sngTime
                '温度/湿度の上限下限のチェックは、マウスで設定した際に行っているため見ない
                sngStartData = GetRoundDownVal(CDbl(frmGDT.NUD_DataTemp.Value), g_PgmData3.HedDBInf.lngTempFormat).ToString(g_PgmData3.HedDBInf.strTempFormat)
                sngCursorData = GetRoundDownVal(CDbl(frmGDT.NUD_DataHumi.Value), g_PgmData3.HedDBInf.lngHumiFormat).ToString(g_PgmData3.HedDBInf.strHumiFormat)

                'Rate
                dblSaveRate = GetRoundDownVal(CDbl(frmGDT.RateUpDown.Value), g_PgmData3.HedDBInf.lngTempFormat).ToString(g_PgmData3.HedDBInf.strTempFormat)

                ' Undo covers both graphs; the temperature rate is written straight onto the
                ' point, and the humidity rate is always reset to 0.
                SetUndo()
                For intKind = 1 To 0 Step -1
                    If intKind = 0 Then
                        sngNewData = sngStartData
                        Select Case frmGDT.cmb_SlopeTemp.SelectedIndex
                            Case 1
                                bleIncl = False
                                g_GD(intKind).GDI(Sel).cngRate = 0
                            Case 2
                                bleIncl = True
                                g_GD(intKind).GDI(Sel).cngRate = 0
                            Case 3
                                bleIncl = False
                                g_GD(intKind).GDI(Sel).cngRate = dblSaveRate
                        End Select
                        bleNot = False
                    Else
                        sngNewData = sngCursorData
                        ' Humidity line and off settings come from the dialog only when lngHumi is
                        ' 1; otherwise the point keeps its current flags.
                        If (g_PrgInit.PrgInit.lngHumi = 1) Then
                            If frmGDT.cmb_SlopeHumi.SelectedIndex = 1 Then
                                bleIncl = False
                            Else
                                bleIncl = True
                            End If
                            bleNot = frmGDT.chk_HumiOff.Checked
                        Else
                            bleIncl = g_GD(1).GDI(Sel).bleIncl
                            bleNot = g_GD(intKind).GDI(Sel).bleNot
                        End If
                        g_GD(intKind).GDI(Sel).cngRate = 0
                    End If

                    With g_GD(intKind)
                        ' Every later point moves by the same delta, so later step lengths stay
                        ' unchanged; e.g. moving point Sel from 600 to 900 adds 300 to each later
                        ' point. Each graph's delta is taken from its own old time.
                        sngAddTime = sngTime - .GDI(Sel).sngTime
                        .GDI(Sel).sngTime = sngTime     'カーソル位置の時間
                        .GDI(Sel).sngData = sngNewData
                        .GDI(Sel).bleIncl = bleIncl
                        .GDI(Sel).bleNot = bleNot
                        For i = Sel + 1 To .intCnt
                            .GDI(i).sngTime += sngAddTime          'カーソル位置の時間を変更した為、後の時間も変更
                        Next
                    End With
                Next intKind
                AskTime(Sel + 1)
                Rtn = True
            End If
        End If
        frmGDT.Dispose()
        Return Rtn
    End Function
    '===============================================================================
    '   
    '-------------------------------------------------------------------------------
    ' 　機能：ステップ情報表示
    '-------------------------------------------------------------------------------
    Public Function Sub_Mode_Info_Scr(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        Dim intKind As Integer            'グラフの種類
        Dim Sel As Integer
        intKind = CInt(g_GEI.int_Kind)
        Dim frmGDI As New frmPgmGraphInfoTri

        Sel = SelDot(e)
        If Sel > 0 Then
            frmGDI.Tag = Sel


            ' When lngCompact is 1, a temperature point that is off shows a warning instead of the
            ' information dialog.
            If (g_PrgInit.PrgInit.lngCompact = 1) AndAlso (g_GD(0).GDI(Sel).bleNot = True) Then
                MessageBox.Show(MsgStrAdjustment(rm.getString("T_TEMPOFF_ERR")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Else

                ' g_GDNow is loaded with the selected point of the active graph, although the off
                ' check above reads the temperature graph.
                g_GDNow = g_GD(CInt(g_GEI.int_Kind)).GDI(Sel)
                frmGDI.ShowDialog(FrmEditTri)

                ' The dialog result has no effect here, and the function's return value is never
                ' assigned, so callers always get False.
                If Not g_GD(intKind).GDI(Sel).bleNot Then
                    If frmGDI.DialogResult = Windows.Forms.DialogResult.OK Then
                    End If
                End If
            End If
        End If
        frmGDI.Dispose()

    End Function
    '===============================================================================
    '   
    '-------------------------------------------------------------------------------
    ' 　機能：Rate設定
    '-------------------------------------------------------------------------------
    Public Function sub_Mode_Rate_Scr(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        Dim intKind As Integer            'グラフの種類
        Dim Sel As Integer
        intKind = CInt(g_GEI.int_Kind)
        Dim frmGR As New frmPgmGraphRate

        Sel = SelDot(e)
        ' Only points with a non-zero temperature rate open the rate dialog; any other click
        ' returns False.
        If Sel > 0 AndAlso IsNumeric(g_GD(0).GDI(Sel).cngRate) = True AndAlso g_GD(0).GDI(Sel).cngRate <> 0 Then
            frmGR.Tag = Sel
            g_GDNow = g_GD(CInt(g_GEI.int_Kind)).GDI(Sel)

            frmGR.RateUpDown.Value = g_GD(0).GDI(Sel).cngRate

            frmGR.ShowDialog(FrmEditTri)
            If frmGR.DialogResult = Windows.Forms.DialogResult.OK Then
                ' The new rate goes to the temperature point, and AskTime receives Sel itself,
                ' whereas the add and move handlers pass the next index.
                g_GD(0).GDI(Sel).cngRate = frmGR.RateUpDown.Value
                AskTime(Sel)
                sub_Mode_Rate_Scr = True
            End If
        End If
        frmGR.Dispose()

    End Function
    '===============================================================================
    '   UNDO設定
    '-------------------------------------------------------------------------------
    ' 　機能：Undo設定
    '-------------------------------------------------------------------------------
    ' 　返値：なし
    '-------------------------------------------------------------------------------
    Public Sub SetUndo()
        Dim Cnt As Integer

        ' g_GDUndo holds up to ten snapshots of three graphs each; snapshot n (1 to 10) uses slots
        ' (n-1)*3 to (n-1)*3 + 2 for graphs 0, 1 and 2, e.g. count 4 uses slots 9, 10 and 11.
        g_bleUndoFlg = True

        ' When full, every snapshot moves down one place (slots 3 to 29 into 0 to 26), dropping
        ' the oldest, and the count stays at 10 so the new one lands in slots 27 to 29.
        If g_intUndoCount >= 10 Then
            For Cnt = 0 To 26
                g_GDUndo(Cnt).GDI = CType(g_GDUndo(Cnt + 3).GDI.Clone(), g_GraphDateItem())
                g_GDUndo(Cnt).intCnt = g_GDUndo(Cnt + 3).intCnt
            Next
        Else
            g_intUndoCount += 1
        End If
        ' Clone gives the snapshot its own array, so later replacing or shifting entries in g_GD
        ' does not change it.
        g_GDUndo(g_intUndoCount * 3 - 3).GDI = CType(g_GD(0).GDI.Clone(), g_GraphDateItem())
        g_GDUndo(g_intUndoCount * 3 - 3).intCnt = g_GD(0).intCnt
        g_GDUndo(g_intUndoCount * 3 - 2).GDI = CType(g_GD(1).GDI.Clone(), g_GraphDateItem())
        g_GDUndo(g_intUndoCount * 3 - 2).intCnt = g_GD(1).intCnt

        g_GDUndo(g_intUndoCount * 3 - 1).GDI = CType(g_GD(2).GDI.Clone(), g_GraphDateItem())
        g_GDUndo(g_intUndoCount * 3 - 1).intCnt = g_GD(2).intCnt
    End Sub
    '===============================================================================
    '   マウス座標にもっとも近いデータ位置を返す
    '-------------------------------------------------------------------------------
    ' 　機能：マウス座標に近い物を探す
    '-------------------------------------------------------------------------------
    ' 　返値：データ位置(Integer)
    '-------------------------------------------------------------------------------
    Public Function SelDot(ByVal e As MouseEventArgs) As Integer

        Dim Ans As Integer                          '戻り地
        Dim lngLen As Long                          '距離
        Dim lngR As Integer
        Dim lngX As Long
        Dim lngY As Integer

        SelDot = -1
        ' lngR starts as the largest accepted squared pixel distance (255, a radius just under 16
        ' pixels) and then shrinks to the best distance found.
        lngR = 255                                'A ^ 2 + B^2 = X^2 のX最大値

        With g_GD(g_GEI.int_Kind)

            ' Each point of the active graph is converted to screen coordinates and compared;
            ' because of <=, a later point at the same distance wins. Example: point at (100, 50),
            ' click at (110, 55) gives 100 + 25 = 125, within 255.
            For Ans = 0 To .intCnt
                lngX = GetGraphTime(.GDI(Ans).sngTime)
                lngY = GetGraphData(.GDI(Ans).sngData, g_GEI.int_Kind)

                lngLen = CLng(Abs(lngX - e.X) ^ 2 + Abs(lngY - e.Y) ^ 2)     '2Excel側と相違するため訂正"lngX - e.Y" -> "lngY - e.Y"

                If lngLen <= lngR Then
                    lngR = lngLen
                    SelDot = Ans
                End If
            Next
        End With
        ' The click and the result are written to the console; -1 means no point was close enough.
        Console.WriteLine("[" & e.X.ToString & "," & e.Y.ToString & "] -> " & SelDot.ToString)

    End Function
    '===============================================================================
    '   左右にもっとも近いデータ位置を返す
    '-------------------------------------------------------------------------------
    ' 　機能：選択位置の線データ位置
    '-------------------------------------------------------------------------------
    ' 　返値：データ位置(integer)
    ' 　備考：l <= X < r
    '-------------------------------------------------------------------------------
    Public Function SelLine(ByVal e As MouseEventArgs) As Integer

        Dim Ans As Integer                          '戻り地
        Dim lngL As Long
        Dim lngR As Long
        Dim lngYL As Integer
        Dim lngYR As Integer
        ' Returns -1 when no segment's box contains the click.
        SelLine = -1

        With g_GD(g_GEI.int_Kind)

            ' Segment Ans runs from point Ans - 1 to point Ans; the first match is returned, so a
            ' click exactly on a shared end X goes to the earlier segment.
            For Ans = 1 To .intCnt
                lngL = GetGraphTime(.GDI(Ans - 1).sngTime)
                lngYL = GetGraphData(.GDI(Ans - 1).sngData, g_GEI.int_Kind)

                ' For the first segment, a graph whose start setting is 2 begins its line at the
                ' start value on FrmEditTri instead of point 0, which matches how Sub_Mode_Add_Scr
                ' interpolates.
                If Ans = 1 Then
                    If g_GEI.int_Kind = enmKind.kindTemp And g_PgmData3.DataIdxInf.lngStartInfTemp = 2 Then
                        lngYL = GetGraphData(FrmEditTri.NUD_StartTemp.Value, g_GEI.int_Kind)
                    ElseIf g_GEI.int_Kind = enmKind.kindHumi And g_PgmData3.DataIdxInf.lngStartInfHumi = 2 Then
                        lngYL = GetGraphData(FrmEditTri.NUD_StartHumi.Value, g_GEI.int_Kind)
                    ElseIf g_GEI.int_Kind = enmKind.kindPress And g_PgmData3.DataIdxInf.lngStartInfPress = 2 Then
                        lngYL = GetGraphData(FrmEditTri.NUD_StartPress.Value, g_GEI.int_Kind)
                    End If
                End If

                lngR = GetGraphTime(.GDI(Ans).sngTime)
                lngYR = GetGraphData(.GDI(Ans).sngData, g_GEI.int_Kind)

                ' A hit needs the click inside the segment's bounding box, ends included; e.g. a
                ' flat segment at Y = 200 matches only clicks with Y exactly 200.
                If lngL <= e.X And lngR >= e.X Then
                    If (lngYL <= e.Y And lngYR >= e.Y) Or (lngYL >= e.Y And lngYR <= e.Y) Then
                        Return Ans
                    End If
                End If
            Next
        End With
    End Function
    
End Module
End Namespace
