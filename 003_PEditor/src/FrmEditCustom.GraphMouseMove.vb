' Handles mouse movement over the graph editing picture box: it turns the cursor into a time and
' data value, shows them in the cursor info, then wipes the overlay and draws a dotted preview of
' what the current edit mode would do. The mode, edited kind, dragged step and time grid come from
' g_GEI; the points of each kind come from g_GD(kind), indexed 0 to intCnt; time limits and
' start-value flags come from g_PgmData2. Pixels go through GetSelTime/GetSelData to values and
' back through GetGraphTime/GetGraphData. EditLIne then fills ptArray, which is drawn only when it
' returns True. For the ModeNot branch, MoveModeNot draws the preview of toggling a point's bleNot
' flag.
Namespace EditCustom
Partial Public Class FrmEditCustom
    Inherits System.Windows.Forms.Form

    '*******************************************************************************
    'Pic_GE_MouseMove()
    '[A-06-08]
    'グラフのMOUSE MOVE時の処理
    'Parameters : sender
    '             e
    'Returns    : None
    '*******************************************************************************
    Private Sub Pic_GE_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Pic_GE.MouseMove

        Dim sngKeep As Single
        Dim objG As Graphics
        Dim objPen As Pen
        Dim ptArray() As System.Drawing.Point

        Dim intKind As Integer
        Dim intCnt As Integer

        Dim intFromTimeG As Long
        Dim intToTimeG As Long
        Dim intFromDataG As Integer
        Dim intToDataG As Integer
        Dim bleIncl As Boolean
        Dim sngData As Single
        Dim lngTimeG As Long
        Dim intDataG As Integer
        Dim intSel As Integer
        Dim sngKeep2 As Single

        Try
            ' A left-button drag in time mode with a selected step passes the index of the point
            ' before the dragged one; every other case passes -1.
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If g_GEI.int_Mode = enmMode.ModeTime Then
                    If g_GEI.int_SelStep > 0 Then
                        sngKeep = GetSelTime(e.X, g_GEI.int_SelStep - 1)
                    Else
                        sngKeep = GetSelTime(e.X, -1)
                    End If
                Else
                    sngKeep = GetSelTime(e.X, -1)
                End If
            Else
                sngKeep = GetSelTime(e.X, -1)
            End If
            'カーソル位置の情報を表示
            NowTimeInfoDsp(Me, sngKeep, e.Y)

            'モード未確定の場合は処理を抜ける
            If g_GEI.int_Mode = enmMode.ModeNoSel Then
                Exit Sub
            End If

            'グラフを消去
            objG = AutoGraphics(Pic_GE)
            ' Clears the whole overlay on every move, so each preview is redrawn from scratch and
            ' earlier lines don't pile up.
            objG.Clear(Color.Transparent)
            Pic_GE.Refresh()

            ReDim ptArray(0)

            ' intCnt is the last used index of the point array, so the points of this kind are
            ' GDI(0) through GDI(intCnt).
            intKind = g_GEI.int_Kind
            intCnt = g_GD(intKind).intCnt

            'グラフ座標を求める
            intFromTimeG = gc_sngGA_Left
            intToTimeG = gc_sngGA_Left + gc_sngGA_Width

            intFromDataG = gc_sngGA_Top
            intToDataG = gc_sngGA_Top + gc_sngGA_Height

            ' The cursor is turned into a data value and then back into pixels, so the bounds test
            ' below compares snapped values rather than raw mouse pixels.
            sngData = GetSelData(e.Y, g_GEI.int_Kind)

            lngTimeG = GetGraphTime(sngKeep)
            intDataG = GetGraphData(sngData, g_GEI.int_Kind)

            'グラフ位置から外れていれば処理を抜ける
            If (lngTimeG < intFromTimeG) Or (intToTimeG < lngTimeG) Or _
            (intDataG < intFromDataG) Or (intToDataG < intDataG) Then
                ClearNowTimeInfo()
                Exit Sub
            End If

            'スレスレならLimitTopまで落とす
            sngData = LimitCutSngData(sngData, g_GEI.int_Kind)

            'マウス位置をグラフ実寸に
            intDataG = GetGraphData(sngData, g_GEI.int_Kind)

            'ペン選択
            If g_GEI.int_Kind = enmKind.kindTemp Then
                objPen = g_objTempPen
            ElseIf g_GEI.int_Kind = enmKind.kindPress Then
                objPen = g_objPressPen
            ElseIf g_GEI.int_Kind = enmKind.kindWallTemp Then
                objPen = g_objWallTempPen
            Else
                objPen = g_objHumiPen
            End If
            ' The pen is a shared object, so this width and dot style stay set on it after the
            ' handler returns.
            objPen.Width = 2
            objPen.DashStyle = Drawing2D.DashStyle.Dot

            Select Case g_GEI.int_Mode
                Case enmMode.ModeAdd
                    ' With no points beyond index 0, the cursor time itself must lie between
                    ' lngTimeMin and lngTimeMax.
                    If intCnt <= 0& Then
                        If sngKeep > g_PgmData2.HedDBInf.lngTimeMax OrElse _
                        sngKeep < g_PgmData2.HedDBInf.lngTimeMin Then
                            ClearNowTimeInfo()
                            Exit Sub
                        End If
                        'グラフの点が一点もない場合
                        'カーソルマークで真横に線
                        If EditLIne(intFromTimeG, intDataG, lngTimeG, intDataG, False, False, ptArray) Then
                            objG.DrawLines(objPen, ptArray)
                        End If
                    ElseIf g_GD(intKind).GDI(intCnt).sngTime <= sngKeep Then
                        ' The gap from the last point must be a whole number of grid steps and lie
                        ' within the time limits. Example: last point 30, grid 10; cursor 45 gives
                        ' 15 Mod 10 = 5, which is rejected; cursor 50 gives 20 Mod 10 = 0, which
                        ' is accepted if 20 lies within the limits.
                        If (sngKeep - g_GD(intKind).GDI(intCnt).sngTime) Mod g_GEI.GJTime.sng_Grid > 0 OrElse _
                        sngKeep - g_GD(intKind).GDI(intCnt).sngTime > g_PgmData2.HedDBInf.lngTimeMax OrElse _
                        sngKeep - g_GD(intKind).GDI(intCnt).sngTime < g_PgmData2.HedDBInf.lngTimeMin Then
                            ClearNowTimeInfo()
                            Exit Sub
                        End If
                        '追加モードで描画
                        '点が一点ある場合
                        intFromTimeG = GetGraphTime(g_GD(intKind).GDI(intCnt).sngTime)
                        ' When the last point is bleNot, the line starts at the cursor height, so
                        ' the preview is flat.
                        If Not g_GD(intKind).GDI(intCnt).bleNot Then
                            intFromDataG = GetGraphData(g_GD(intKind).GDI(intCnt).sngData, CType(intKind, enmKind))
                        Else
                            intFromDataG = intDataG
                        End If
                        bleIncl = g_GD(intKind).GDI(intCnt).bleIncl
                        If EditLIne(intFromTimeG, intFromDataG, lngTimeG, intDataG, bleIncl, False, ptArray) Then
                            objG.DrawLines(objPen, ptArray)
                        End If
                    Else
                        'カーソルより前の点を検索
                        For intCnt = g_GD(intKind).intCnt To 0 Step -1
                            If sngKeep >= g_GD(intKind).GDI(intCnt).sngTime Then
                                intSel = intCnt
                                Exit For
                            End If
                        Next
                        If (sngKeep - g_GD(intKind).GDI(intCnt).sngTime) Mod g_GEI.GJTime.sng_Grid > 0 OrElse _
                        sngKeep - g_GD(intKind).GDI(intCnt).sngTime > g_PgmData2.HedDBInf.lngTimeMax OrElse _
                        sngKeep - g_GD(intKind).GDI(intCnt).sngTime < g_PgmData2.HedDBInf.lngTimeMin Then
                            ClearNowTimeInfo()
                            Exit Sub
                        End If
                        ' This branch runs only when the cursor is earlier than the last point, so
                        ' intSel + 1 exists. The preview is skipped when both neighbours are
                        ' bleNot.
                        If Not g_GD(intKind).GDI(intSel).bleNot OrElse _
                           Not g_GD(intKind).GDI(intSel + 1).bleNot Then
                            '前の点とカーソルの間を追加モードで描画
                            '最初の点との間あるいは、点と点の間
                            '処理する点数は前に１つと後です
                            '前の点数と後の点数の比によって配分を決めます
                            intFromTimeG = GetGraphTime(g_GD(intKind).GDI(intSel).sngTime)
                            ' At the start point, the height comes from the kind's start spinner
                            ' when its start-info flag equals 2; otherwise it follows the cursor.
                            If intSel = 0 Then
                                If intKind = enmKind.kindTemp And g_PgmData2.DataIdxInf.lngStartInfTemp = 2 Then
                                    intFromDataG = GetGraphData(CType(Me.NUD_StartTemp.Value, Single), CType(intKind, enmKind))
                                ElseIf intKind = enmKind.kindHumi And g_PgmData2.DataIdxInf.lngStartInfHumi = 2 Then
                                    intFromDataG = GetGraphData(CType(Me.NUD_StartHumi.Value, Single), CType(intKind, enmKind))
                                ElseIf intKind = enmKind.kindPress And g_PgmData2.DataIdxInf.lngStartInfPress = 2 Then
                                    intFromDataG = GetGraphData(CType(Me.NUD_StartPress.Value, Single), CType(intKind, enmKind))
                                ElseIf intKind = enmKind.kindWallTemp And g_PgmData2.DataIdxInf.lngStartInfWallTemp = 2 Then
                                    intFromDataG = GetGraphData(CType(Me.NUD_StartWallTemp.Value, Single), CType(intKind, enmKind))
                                Else
                                    intFromDataG = intDataG
                                End If
                            Else
                                ' IIf evaluates both arguments, so GetGraphData runs even when the
                                ' bleNot branch is taken.
                                intFromDataG = IIf(g_GD(intKind).GDI(intSel).bleNot, intDataG, _
                                GetGraphData(g_GD(intKind).GDI(intSel).sngData, CType(intKind, enmKind)))
                            End If
                            ' The segment into the cursor uses the bleIncl of the following point,
                            ' not the preceding one.
                            bleIncl = g_GD(intKind).GDI(intSel + 1).bleIncl
                            If EditLIne(intFromTimeG, intFromDataG, lngTimeG, intDataG, bleIncl, False, ptArray) Then
                                objG.DrawLines(objPen, ptArray)
                            End If
                            'カーソルと後の点の間を追加モードで描画
                            '点と点の間の場合
                            '処理する点数は前に１つと後です
                            '前の点数と後の点数の比によって配分を決めます
                            With g_GD(intKind).GDI(intSel + 1)
                                intFromTimeG = GetGraphTime(.sngTime)
                                intFromDataG = GetGraphData(.sngData, CType(intKind, enmKind))
                                ' The second segment, from the cursor to the next point, is drawn
                                ' only when that point is not bleNot.
                                If Not .bleNot Then
                                    If EditLIne(lngTimeG, intDataG, intFromTimeG, intFromDataG, .bleIncl, .bleNot, ptArray) Then
                                        objG.DrawLines(objPen, ptArray)
                                    End If
                                End If
                            End With
                        End If

                    End If
                    ' Repeats the info display using the snapped, limit-cut height instead of the
                    ' raw mouse Y.
                    NowTimeInfoDsp(Me, sngKeep, intDataG)

                Case enmMode.ModeMove, enmMode.ModeTime, enmMode.ModeInfo, enmMode.ModeDel
                    ' SelDot gives the index of the point under the cursor; only values above 0
                    ' count as a hit, so GDI(0) is never picked here.
                    intSel = SelDot(e)
                    If intSel > 0 Then
                        'オブジェクトの上にカーソルがある場合は○を表示
                        intFromTimeG = GetGraphTime(g_GD(intKind).GDI(intSel).sngTime)
                        intFromDataG = GetGraphData(g_GD(intKind).GDI(intSel).sngData, CType(intKind, enmKind))
                        ' During a left drag of a selected step in move or time mode, the circle
                        ' and nearest-step info are skipped, because the trace below draws the
                        ' drag instead.
                        If Not (e.Button = Windows.Forms.MouseButtons.Left And _
                        (g_GEI.int_Mode = enmMode.ModeMove Or g_GEI.int_Mode = enmMode.ModeTime) And _
                        g_GEI.int_SelStep > 0) Then
                            objG.DrawEllipse(objPen, intFromTimeG - 5, intFromDataG - 5, 10, 10)
                            NearStepTimeInfoDsp(e)
                        End If
                        If g_GEI.int_Mode = enmMode.ModeDel Then
                            'DELの場合は削除されるポイントをグレーで描く
                            With g_GD(intKind)
                                ' The delete preview needs a following point, so nothing is drawn
                                ' when the hovered point is the last one.
                                If .intCnt > intSel Then
                                    intFromTimeG = GetGraphTime(.GDI(intSel - 1).sngTime)
                                    ' When the previous point is the start point and not bleNot,
                                    ' the start height is the spinner value (start-info flag 2 and
                                    ' next point not bleNot) or else the next point's height.
                                    ' Either way the joined line begins level with where it will
                                    ' run.
                                    If intSel - 1 = 0 And Not .GDI(intSel - 1).bleNot Then
                                        If intKind = enmKind.kindTemp And Not g_GD(intKind).GDI(intSel + 1).bleNot And g_PgmData2.DataIdxInf.lngStartInfTemp = 2 Then
                                            intFromDataG = GetGraphData(CType(Me.NUD_StartTemp.Value, Single), CType(intKind, enmKind))
                                        ElseIf intKind = enmKind.kindHumi And Not g_GD(intKind).GDI(intSel + 1).bleNot And g_PgmData2.DataIdxInf.lngStartInfHumi = 2 Then
                                            intFromDataG = GetGraphData(CType(Me.NUD_StartHumi.Value, Single), CType(intKind, enmKind))
                                        ElseIf intKind = enmKind.kindPress And Not g_GD(intKind).GDI(intSel + 1).bleNot And g_PgmData2.DataIdxInf.lngStartInfPress = 2 Then
                                            intFromDataG = GetGraphData(CType(Me.NUD_StartPress.Value, Single), CType(intKind, enmKind))
                                        ElseIf intKind = enmKind.kindWallTemp And Not g_GD(intKind).GDI(intSel + 1).bleNot And g_PgmData2.DataIdxInf.lngStartInfWallTemp = 2 Then
                                            intFromDataG = GetGraphData(CType(Me.NUD_StartWallTemp.Value, Single), CType(intKind, enmKind))
                                        Else
                                            intFromDataG = GetGraphData(.GDI(intSel + 1).sngData, CType(intKind, enmKind))
                                        End If
                                    Else
                                        ' A bleNot previous point has no height of its own, so the
                                        ' next point's height is used and the line runs flat.
                                        intFromDataG = IIf(.GDI(intSel - 1).bleNot, GetGraphData(.GDI(intSel + 1).sngData, CType(intKind, enmKind)), _
                                        GetGraphData(.GDI(intSel - 1).sngData, CType(intKind, enmKind)))
                                    End If
                                    intToTimeG = GetGraphTime(.GDI(intSel + 1).sngTime)
                                    intToDataG = IIf(.GDI(intSel + 1).bleNot, intFromDataG, _
                                    GetGraphData(.GDI(intSel + 1).sngData, CType(intKind, enmKind)))
                                    If Not .GDI(intSel + 1).bleNot Then
                                        If EditLIne(intFromTimeG, intFromDataG, intToTimeG, intToDataG, .GDI(intSel + 1).bleIncl, .GDI(intSel + 1).bleNot, ptArray) Then
                                            objG.DrawLines(objPen, ptArray)
                                        End If
                                    End If
                                End If
                            End With
                        End If
                    Else
                        ' With no point under the cursor, the summed-time label and box are
                        ' hidden.
                        lbl_SumTimeG.Visible = False
                        txt_SumTimeG.Visible = False
                    End If

                    'トレースモード
                    'オブジェクト中なら線を２本
                    If e.Button = Windows.Forms.MouseButtons.Left And _
                    (g_GEI.int_Mode = enmMode.ModeMove Or g_GEI.int_Mode = enmMode.ModeTime) And _
                    g_GEI.int_SelStep > 0 Then

                        ' Drag trace. In move mode the time is pinned to the point's own time, so
                        ' only its height follows the mouse. In time mode the height is pinned to
                        ' its data, so only its time follows the mouse.
                        intSel = g_GEI.int_SelStep
                        If g_GEI.int_Mode = enmMode.ModeMove Then
                            lngTimeG = GetGraphTime(g_GD(intKind).GDI(intSel).sngTime)
                        ElseIf g_GEI.int_Mode = enmMode.ModeTime Then
                            intDataG = GetGraphData(g_GD(intKind).GDI(intSel).sngData, CType(intKind, enmKind))
                        End If
                        If g_GEI.int_Mode = enmMode.ModeTime Then
                            NowTimeInfoDsp(Me, GetSelTime(lngTimeG, intSel - 1), intDataG, intSel)
                        Else
                            NowTimeInfoDsp(Me, GetSelTime(lngTimeG, -1), intDataG, intSel)
                        End If

                        'マウス位置に垂直の点線
                        With g_GD(intKind).GDI(intSel - 1)
                            intFromTimeG = GetGraphTime(.sngTime)
                            If intSel = 1 Then
                                If intKind = enmKind.kindTemp And g_PgmData2.DataIdxInf.lngStartInfTemp = 2 Then
                                    intFromDataG = GetGraphData(CType(Me.NUD_StartTemp.Value, Single), CType(intKind, enmKind))
                                ElseIf intKind = enmKind.kindHumi And g_PgmData2.DataIdxInf.lngStartInfHumi = 2 Then
                                    intFromDataG = GetGraphData(CType(Me.NUD_StartHumi.Value, Single), CType(intKind, enmKind))
                                ElseIf intKind = enmKind.kindPress And g_PgmData2.DataIdxInf.lngStartInfPress = 2 Then
                                    intFromDataG = GetGraphData(CType(Me.NUD_StartPress.Value, Single), CType(intKind, enmKind))
                                ElseIf intKind = enmKind.kindWallTemp And g_PgmData2.DataIdxInf.lngStartInfWallTemp = 2 Then
                                    intFromDataG = GetGraphData(CType(Me.NUD_StartWallTemp.Value, Single), CType(intKind, enmKind))
                                Else
                                    intFromDataG = intDataG
                                End If
                            Else
                                intFromDataG = IIf(.bleNot, intDataG, _
                                GetGraphData(.sngData, CType(intKind, enmKind)))
                            End If

                            ' Only time mode reaches here besides move mode. The dragged time may
                            ' not precede the previous point, and its gap from that point must
                            ' stay within the limits. Example: previous point at 100 and cursor at
                            ' 90 is rejected.
                            If g_GEI.int_Mode <> enmMode.ModeMove Then
                                sngKeep2 = sngKeep - g_GD(intKind).GDI(intSel - 1).sngTime
                                If (sngKeep < g_GD(intKind).GDI(intSel - 1).sngTime) OrElse _
                                    (g_PgmData2.HedDBInf.lngTimeMax < sngKeep2) OrElse _
                                    (g_PgmData2.HedDBInf.lngTimeMin > sngKeep2) Then
                                    ClearNowTimeInfo()
                                    Exit Sub
                                End If
                            End If
                            ' This segment uses the dragged point's own bleIncl, with the sixth
                            ' argument False.
                            If EditLIne(intFromTimeG, intFromDataG, lngTimeG, intDataG, _
                            g_GD(intKind).GDI(intSel).bleIncl, False, ptArray) Then
                                objG.DrawLines(objPen, ptArray)
                            End If

                            ' Only move mode also draws the segment from the dragged point to the
                            ' next one, and only when the dragged point is not the last.
                            If g_GEI.int_Mode = enmMode.ModeMove Then
                                'マウス位置から後の点への線
                                If g_GD(intKind).intCnt > g_GEI.int_SelStep Then
                                    With g_GD(intKind).GDI(intSel + 1)
                                        intToTimeG = GetGraphTime(.sngTime)
                                        intToDataG = GetGraphData(.sngData, CType(intKind, enmKind))
                                        If Not .bleNot Then
                                            If EditLIne(lngTimeG, intDataG, intToTimeG, intToDataG, .bleIncl, .bleNot, ptArray) Then
                                                objG.DrawLines(objPen, ptArray)
                                            End If
                                        End If
                                    End With
                                End If
                            End If
                        End With
                    End If

                Case enmMode.ModeIncl
                    ' SelLine gives the index of a segment's end point, so the segment runs from
                    ' intSel - 1 to intSel.
                    intSel = SelLine(e)
                    If intSel > 0 Then
                        ' Segments touching a bleNot point can't be toggled, so they get no
                        ' preview.
                        If g_GD(intKind).GDI(intSel).bleNot OrElse g_GD(intKind).GDI(intSel - 1).bleNot Then
                            ClearNowTimeInfo()
                            Exit Sub
                        End If
                        ' Switches to a solid line so the toggled segment stands out from the
                        ' dotted previews.
                        objPen.Width = 2
                        objPen.DashStyle = Drawing2D.DashStyle.Solid
                        '選択されたラインが包括なら点線を書き換え
                        'マウスの左横から選択の左横まで書き換え
                        With g_GD(intKind)
                            intFromTimeG = GetGraphTime(.GDI(intSel - 1).sngTime)
                            intFromDataG = GetGraphData(.GDI(intSel - 1).sngData, CType(intKind, enmKind))
                            ' Unlike the other start-point cases, there is no Else here, so
                            ' GDI(0)'s own height is kept when the flag is not 2.
                            If intSel = 1 Then
                                If intKind = enmKind.kindTemp And g_PgmData2.DataIdxInf.lngStartInfTemp = 2 Then
                                    intFromDataG = GetGraphData(CType(Me.NUD_StartTemp.Value, Single), CType(intKind, enmKind))
                                ElseIf intKind = enmKind.kindHumi And g_PgmData2.DataIdxInf.lngStartInfHumi = 2 Then
                                    intFromDataG = GetGraphData(CType(Me.NUD_StartHumi.Value, Single), CType(intKind, enmKind))
                                ElseIf intKind = enmKind.kindPress And g_PgmData2.DataIdxInf.lngStartInfPress = 2 Then
                                    intFromDataG = GetGraphData(CType(Me.NUD_StartPress.Value, Single), CType(intKind, enmKind))
                                ElseIf intKind = enmKind.kindWallTemp And g_PgmData2.DataIdxInf.lngStartInfWallTemp = 2 Then
                                    intFromDataG = GetGraphData(CType(Me.NUD_StartWallTemp.Value, Single), CType(intKind, enmKind))
                                End If
                            End If
                            intToTimeG = GetGraphTime(.GDI(intSel).sngTime)
                            intToDataG = GetGraphData(.GDI(intSel).sngData, CType(intKind, enmKind))
                            ' Draws the segment with its bleIncl inverted, showing how it would
                            ' look after a click.
                            bleIncl = Not .GDI(intSel).bleIncl
                            If EditLIne(intFromTimeG, intFromDataG, _
                            intToTimeG, intToDataG, bleIncl, False, ptArray) Then
                                objG.DrawLines(objPen, ptArray)
                            End If
                        End With
                    End If

                Case enmMode.ModeNot
                    ' Marks the hovered point, then lets MoveModeNot draw the neighbouring
                    ' segments as they would look with that point's bleNot toggled.
                    intSel = SelDot(e)
                    If intSel > 0 Then
                        'オブジェクトの上にカーソルがある場合は○を表示
                        intFromTimeG = GetGraphTime(g_GD(intKind).GDI(intSel).sngTime)
                        intFromDataG = GetGraphData(g_GD(intKind).GDI(intSel).sngData, CType(intKind, enmKind))
                        objG.DrawEllipse(objPen, intFromTimeG - 5, intFromDataG - 5, 10, 10)
                        '最寄の時間情報表示
                        NearStepTimeInfoDsp(e)
                        MoveModeNot(intSel, objG, objPen)
                    Else
                        lbl_SumTimeG.Visible = False
                        txt_SumTimeG.Visible = False
                    End If

                Case Else
                    'それ以外の場合（データが取り込まれていない）
                    ClearNowTimeInfo()
                    Exit Sub

            End Select
            ' Reached only when no branch exited early. Early exits leave the cursor label where
            ' it was.
            Pic_GE.Refresh()
            objG.Dispose()
            ' Places the cursor label at the mouse position in grb_GraphEdit coordinates, shifted
            ' by the configured lngCurInfPos_X and lngCurInfPos_Y offsets.
            Dim curp As Point = grb_GraphEdit.PointToClient(MousePosition)
            curp.X = curp.X + g_PrgInit.PrgInit.lngCurInfPos_X
            curp.Y = curp.Y + g_PrgInit.PrgInit.lngCurInfPos_Y
            Me.lblCurInf.Location = curp
            Me.lblCurInf.Visible = True
            Me.Refresh()
        Catch ex As Exception
            ' Any error is shown and swallowed, so later mouse moves keep calling this handler.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        Finally
            ' Finally runs on every exit from the Try, including each Exit Sub, so the graphics
            ' object from AutoGraphics is released on early returns too.
            If objG IsNot Nothing Then objG.Dispose()
        End Try
    End Sub

  ''' <summary>
  ''' Draws, on G with objPen, the segments around point intSel for the kind being edited, as they
  ''' would look if that point's bleNot flag were toggled.
  ''' </summary>
  Private Function MoveModeNot(ByVal intSel As Integer, ByVal G As Graphics, ByVal objPen As Pen) As Boolean

    Dim intOld As Integer
    Dim intNew As Integer
    Dim intFromDataG As Single
    Dim intToDataG As Single
    Dim intFromTimeG As Single
    Dim intToTimeG As Single
    Dim intActFrDataG As Single
    Dim intActToDataG As Single

    Dim ptArray(0) As System.Drawing.Point


    ' Every value in this function is converted on the scale of the kind being edited.
    With g_GD(g_GEI.int_Kind)

      ' intOld and intNew, as left by GetFromToBol, serve as the indices of the points the preview
      ' runs from and to.
      GetFromToBol(intSel, intOld, intNew, g_GEI.int_Kind)
      intFromTimeG = GetGraphTime(.GDI(intOld).sngTime)
      If intOld = 0 AndAlso Not .GDI(0).bleNot Then
        'グラフの始まりなら‐１０％の位置までをその色にして必ず描画
        intFromDataG = GetGraphData(0, g_GEI.int_Kind)
      Else
        intFromDataG = GetGraphData(.GDI(intOld).sngData, g_GEI.int_Kind)
      End If
      intToTimeG = GetGraphTime(.GDI(intNew).sngTime)
      ' When the end point is the last point and bleNot, the end height equals the start height,
      ' so the line is level.
      If intNew = .intCnt AndAlso .GDI(.intCnt).bleNot Then
        intToDataG = intFromDataG
      Else
        intToDataG = GetGraphData(.GDI(intNew).sngData, g_GEI.int_Kind)
        If intOld = 0 AndAlso Not .GDI(0).bleNot Then
          intFromDataG = intToDataG
        End If
      End If

      ' intActToDataG takes the selected point's graph time, the x position where the two drawn
      ' stretches meet.
      intActToDataG = GetGraphTime(.GDI(intSel).sngTime)
      ' The selected point is currently shown. The first stretch ends level with intToDataG when
      ' the end point directly follows it, and level with the start height otherwise.
      If Not .GDI(intSel).bleNot Then
        If intNew - 1 = intSel Then
          'もとまでは包括表示
          If EditLIne(intFromTimeG, intFromDataG, intActToDataG, intToDataG, .GDI(intSel).bleIncl, True, ptArray) Then
            G.DrawLines(objPen, ptArray)
          End If
        Else
          'もとへは次が温度と等しい場合はその温度で段落ちで
          If EditLIne(intFromTimeG, intFromDataG, intActToDataG, intFromDataG, .GDI(intSel).bleIncl, True, ptArray) Then
            G.DrawLines(objPen, ptArray)
          End If
        End If
        ' The second stretch is drawn only when the selected point is not the last one.
        If intSel < .intCnt Then
          '選択位置から次まで
          If intNew - 1 = intSel Then
            '次へ次が温度と等しい場合は段落ちで
            If EditLIne(intActToDataG, intToDataG, intToTimeG, intToDataG, False, False, ptArray) Then
              G.DrawLines(objPen, ptArray)
            End If
          Else
            '次へ包括
            intToTimeG = GetGraphTime(.GDI(intNew - 1).sngTime)
            ' The end time is moved back to the point just before intNew, so this stretch stops
            ' there.
            If EditLIne(intActToDataG, intFromDataG, intToTimeG, intToDataG, False, True, ptArray) Then
              G.DrawLines(objPen, ptArray)
            End If
          End If
        End If
      Else
        'もとの点がない場合は１つ前の点の縦線を消す
        intActFrDataG = GetGraphData(.GDI(intSel).sngData, g_GEI.int_Kind)
        ' The selected point is currently bleNot. The preview restores it at its own height, from
        ' the previous point's time to its own.
        intFromTimeG = GetGraphTime(.GDI(intSel - 1).sngTime)
        If Not .GDI(intSel).bleNot Then
          intFromDataG = GetGraphData(.GDI(intSel - 1).sngData, g_GEI.int_Kind)
          If EditLIne(intFromTimeG, intFromDataG, intActToDataG, intActFrDataG, .GDI(intSel).bleIncl, False, ptArray) Then
            G.DrawLines(objPen, ptArray)
          End If
        Else
          If EditLIne(intFromTimeG, intActFrDataG, intActToDataG, intActFrDataG, False, False, ptArray) Then
            G.DrawLines(objPen, ptArray)
          End If
        End If
        ' When a next point exists, the selected point's height is joined to it using the next
        ' point's bleIncl and bleNot flags.
        If intSel < .intCnt Then
          'その点に次の点の縦線を消す
          intToTimeG = GetGraphTime(.GDI(intSel + 1).sngTime)
          intToDataG = GetGraphData(.GDI(intSel + 1).sngData, g_GEI.int_Kind)
          If EditLIne(intActToDataG, intActFrDataG, intToTimeG, intToDataG, .GDI(intSel + 1).bleIncl, .GDI(intSel + 1).bleNot, ptArray) Then
            G.DrawLines(objPen, ptArray)
          End If
        End If
      End If


    End With

  End Function

End Class
End Namespace
