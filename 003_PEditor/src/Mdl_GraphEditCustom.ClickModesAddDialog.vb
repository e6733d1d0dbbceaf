' Handles the mouse-driven edits of a program graph of four series in g_GD, where the values
' paired with each index make 0 temperature, 1 humidity, 2 pressure and 3 wall temperature. Each
' series is a point array GDI whose intCnt is the index of its last point (-1 when empty), with
' point 0 as the start point. Each public function turns the click into a time and values
' (GetSelTime, GetSelData) or a hit index (SelDot, SelLine). It checks the result against g_GEI
' (edited kind, grid, mode, selected step) and the time limits in g_PgmData2.HedDBInf, then calls
' SetUndo before its first change. Adding, dialog adding, deleting and time moving change all four
' series at one index so they stay aligned, while value moving and the bleIncl and bleNot toggles
' change only the edited series. A rejected click returns False and leaves the data and undo
' history untouched.
Option Strict Off
Option Explicit On

Namespace EditCustom
Partial Module Mdl_GraphEditCustom

    '外部変数

    '-------------------------------------------------------------------------------
    '   [Sub_Mode_Add]
    '   
    '   機能
    '       モードチェック（追加）
    '   
    '   機能説明
    '   
    '   備考
    '       
    '-------------------------------------------------------------------------------
    Public Function Sub_Mode_Add(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        '-------------------------------------------------------------------------------
        'ローカル変数定義
        '-------------------------------------------------------------------------------
        Dim int_Cnt As Integer
        Dim int_kind As Integer
        Dim int_idx As Integer
        Dim sng_Data As Single
        Dim sng_Temp As Single
        Dim sng_Humi As Single
        Dim sng_Press As Single
        Dim sng_WallTemp As Single
        Dim sng_Tm As Single
        Dim sng_StartData As Single
        Dim bol_Incl As Boolean
        Dim bol_Not As Boolean
        Dim bol_ret As Boolean
        ' Holds the kind's start-info setting from DataIdxInf; only the value 2 matters below,
        ' where it makes the first segment start from the form's start value.
        Dim int_PreScData As Long


        ' int_kind is reused as the loop variable over the four series; the edited series is read
        ' from g_GEI.int_Kind wherever it matters.
        int_kind = g_GEI.int_Kind

        ' The absolute time under the click; GetSelTime gets -1 here, where Sub_Mode_Move passes
        ' the index before the selected point.
        sng_Tm = GetSelTime(e.X, -1)
        '端数の加減
        '軸分、つながらないし

        sng_Temp = GetSelData(e.Y, enmKind.kindTemp)
        ' The same Y position is converted once per kind, so every series gets its own value for
        ' this one click.
        sng_Humi = GetSelData(e.Y, enmKind.kindHumi)
        sng_Press = GetSelData(e.Y, enmKind.kindPress)

        sng_WallTemp = GetSelData(e.Y, enmKind.kindWallTemp)

        'フォーマットチェック
        sng_Temp = LimitCutSngData(sng_Temp, enmKind.kindTemp)

        sng_Humi = LimitCutSngData(sng_Humi, enmKind.kindHumi)
        sng_Press = LimitCutSngData(sng_Press, enmKind.kindPress)

        sng_WallTemp = LimitCutSngData(sng_WallTemp, enmKind.kindWallTemp)

        ' sng_Data has not been assigned yet; this result is replaced before any read, first by a
        ' time gap in the check loop and then by each kind's value.
        sng_Data = LimitCutSngData(sng_Data, int_kind)

        ' These defaults are set again for each kind inside the update loop.
        bol_Incl = True
        bol_Not = False

        ' bol_ret stays False on every Exit Function path. Only the edited series' count is
        ' compared with 99, and a click at time 0 is never added.
        bol_ret = False 'エラー
        '最大数(Grid数)を超えない場合　かつ　スタート時間以外が選択された場合
        If (g_GD(g_GEI.int_Kind).intCnt < 99) AndAlso (sng_Tm <> 0) Then
            '入力範囲内かチェック
            For int_kind = 3 To 0 Step -1

                ' Every series is checked before anything changes, so a single failing series
                ' rejects the whole add.
                If g_GD(int_kind).intCnt > -1 Then
                    ' A click before the last point means an insertion: int_idx becomes the slot
                    ' after the last point at or before the click. Example: times 0, 600, 1200 and
                    ' a click at 900 stop the search at index 1, giving int_idx 2.
                    If sng_Tm < g_GD(int_kind).GDI(g_GD(int_kind).intCnt).sngTime Then
                        ' 時間の近い方のindex取得
                        For int_Cnt = g_GD(int_kind).intCnt To 0 Step -1
                            If sng_Tm >= g_GD(int_kind).GDI(int_Cnt).sngTime Then
                                int_idx = int_Cnt + 1
                                Exit For
                            End If
                        Next

                        ' sng_Data briefly holds the gap to the preceding point. With a grid of
                        ' 60, a gap of 300 passes, while 330 leaves a remainder of 30 and rejects
                        ' the click.
                        sng_Data = sng_Tm - g_GD(int_kind).GDI(int_Cnt).sngTime
                        If ((sng_Data Mod g_GEI.GJTime.sng_Grid) > 0) Then
                            'データの間隔
                            '0.5μ間隔なら実数は合わない？
                            Exit Function
                        End If
                        '時間のチェックなんだけど
                        'チェックに掛からないならば
                        '同じものを一行入れる
                        If int_kind = g_GEI.int_Kind Then
                            ' In the edited series an insertion between two bleNot points is
                            ' refused.
                            If g_GD(int_kind).GDI(int_idx).bleNot Then
                                If g_GD(int_kind).GDI(int_idx - 1).bleNot Then
                                    Exit Function
                                End If
                            End If
                        End If
                    Else
                        'データの間隔
                        sng_Data = sng_Tm - g_GD(int_kind).GDI(g_GD(int_kind).intCnt).sngTime
                        ' Appending after the last point: the gap from that point must also be a
                        ' whole number of grid steps.
                        If ((sng_Data Mod g_GEI.GJTime.sng_Grid) > 0) Then
                            'データの間隔
                            Exit Function
                        End If
                    End If

                    '値のチェック
                    If sng_Data > g_PgmData2.HedDBInf.lngTimeMax Then
                        ' Whichever branch produced the gap, it must lie within
                        ' lngTimeMin..lngTimeMax; a gap above the maximum is rejected here and one
                        ' below the minimum by the ElseIf.
                        Exit Function
                    ElseIf sng_Data < g_PgmData2.HedDBInf.lngTimeMin Then
                        Exit Function
                    End If
                Else
                    '作り
                    If sng_Tm > g_PgmData2.HedDBInf.lngTimeMax Then
                        ' An empty series has no preceding point, so the absolute click time is
                        ' held to the same limits.
                        Exit Function
                    ElseIf sng_Tm < g_PgmData2.HedDBInf.lngTimeMin Then
                        Exit Function
                    End If
                End If
            Next
            '----更新----
            '-----------
            Call SetUndo() 'アンドゥーに値をため込む
            '温度、湿度、気圧、湿度にアレンジ
            For int_kind = 3 To 0 Step -1
                'データの種類設定
                If int_kind = 0 Then
                    ' Reached only when every series passed; each kind takes its own clicked value
                    ' and the start value shown on frmEditCustom.
                    sng_Data = sng_Temp
                    sng_StartData = frmEditCustom.NUD_StartTemp.Value
                ElseIf int_kind = 2 Then
                    sng_Data = sng_Press
                    sng_StartData = frmEditCustom.NUD_StartPress.Value
                ElseIf int_kind = 3 Then
                    sng_Data = sng_WallTemp
                    sng_StartData = frmEditCustom.NUD_StartWallTemp.Value
                Else
                    sng_Data = sng_Humi
                    sng_StartData = frmEditCustom.NUD_StartHumi.Value
                End If
                ' Each series starts from an included, not-off point, and the branches below
                ' override this.
                bol_Incl = True
                bol_Not = False
                '挿入位置決定
                If g_GD(int_kind).intCnt = -1 Then
                    If sng_Tm = 0 Then
                        '最開始から
                        bol_Not = True

                        g_GD(int_kind).intCnt = 0
                    Else
                        '最開始に作る
                        If int_kind = g_GEI.int_Kind Then
                            ' An empty series first gets start point 0 with the clicked value.
                            ' Only in the edited series is it a normal point; in the others both
                            ' it and the new point are marked bleNot.
                            g_GD(int_kind).GDI(0).sngData = sng_Data
                            g_GD(int_kind).GDI(0).bleNot = False
                        Else
                            g_GD(int_kind).GDI(0).sngData = sng_Data
                            g_GD(int_kind).GDI(0).bleNot = True
                            bol_Not = True
                        End If

                        ' intCnt 1 puts the new point at index 1, directly after the start point.
                        g_GD(int_kind).intCnt = 1

                    End If
                    int_idx = g_GD(int_kind).intCnt

                    ' New points get deviation limits of +10 and -10, formatted with the
                    ' temperature format and parsed back to Single.
                    g_GD(int_kind).GDI(int_idx).sngDevMax = CType(CLng(10).ToString(g_PgmData2.HedDBInf.strTempFormat), Single)
                    g_GD(int_kind).GDI(int_idx).sngDevMin = CType(CLng(-10).ToString(g_PgmData2.HedDBInf.strTempFormat), Single)

                Else
                    ' Insertion: the count grows first so the copy loop can move each point one
                    ' slot up, from the end down to int_idx.
                    If sng_Tm < g_GD(int_kind).GDI(g_GD(int_kind).intCnt).sngTime Then
                        '挿入
                        g_GD(int_kind).intCnt += 1
                        ' Copying from the top down means no point is overwritten before it has
                        ' moved; after the loop slot int_idx holds a copy of the preceding point
                        ' and slot int_idx + 1 the point that used to be at int_idx.
                        For int_Cnt = g_GD(int_kind).intCnt To int_idx Step -1
                            g_GD(int_kind).GDI(int_Cnt) = g_GD(int_kind).GDI(int_Cnt - 1)
                            If int_Cnt = 1 Then

                                ReDim g_GD(int_kind).GDI(int_Cnt).intTS(16)
                            End If
                        Next
                        ' Slot int_idx gets a new intTS of 17 elements (0..16) before its other
                        ' fields are written at the end of the loop.
                        ReDim g_GD(int_kind).GDI(int_idx).intTS(16)

                        ' The new point takes bleIncl from the point now after it.
                        bol_Incl = g_GD(int_kind).GDI(int_idx + 1).bleIncl

                        '温度以外だったら
                        If int_kind <> g_GEI.int_Kind Then


                            ' In the other series the value is derived rather than taken from the
                            ' mouse. Next to a bleNot neighbour, it keeps the value in slot
                            ' int_idx, which after the shift is the preceding point's value, and
                            ' is marked bleNot itself.
                            If g_GD(int_kind).GDI(int_idx - 1).bleNot Or g_GD(int_kind).GDI(int_idx + 1).bleNot Then
                                sng_Data = g_GD(int_kind).GDI(int_idx).sngData
                                bol_Not = True
                            ElseIf bol_Incl = False Then
                                'スタートデータの平均値
                                If int_kind = 0 Then
                                    int_PreScData = g_PgmData2.DataIdxInf.lngStartInfTemp
                                ElseIf int_kind = 2 Then
                                    int_PreScData = g_PgmData2.DataIdxInf.lngStartInfPress
                                ElseIf int_kind = 3 Then
                                    int_PreScData = g_PgmData2.DataIdxInf.lngStartInfWallTemp
                                Else
                                    int_PreScData = g_PgmData2.DataIdxInf.lngStartInfHumi
                                End If
                                'begin 接続が入らない
                                If int_idx = 1 And int_PreScData = 2 Then 'StartDataしらべたの
                                    ' With start-info 2 and the new point directly after the start
                                    ' point, LineTimeData gets time 0 with the form's start value
                                    ' as its first end. Otherwise both ends are the neighbouring
                                    ' points, and the value is what it returns for the click time.
                                    sng_Data = LineTimeData(0, sng_StartData, g_GD(int_kind).GDI(int_idx + 1).sngTime, g_GD(int_kind).GDI(int_idx + 1).sngData, sng_Tm)
                                Else
                                    sng_Data = LineTimeData(g_GD(int_kind).GDI(int_idx - 1).sngTime, g_GD(int_kind).GDI(int_idx - 1).sngData, _
                                              g_GD(int_kind).GDI(int_idx + 1).sngTime, g_GD(int_kind).GDI(int_idx + 1).sngData, sng_Tm)
                                End If
                                'end 接続が入らない
                            Else
                                ' When the segment's bleIncl is True, the new point copies the
                                ' next point's value.
                                sng_Data = g_GD(int_kind).GDI(int_idx + 1).sngData
                            End If


                        End If
                    Else
                        '追加 or 更新

                        '追加なら
                        g_GD(int_kind).intCnt += 1
                        ' Appending: the new point goes directly after the old last point int_Cnt.
                        int_idx = g_GD(int_kind).intCnt

                        int_Cnt = g_GD(int_kind).intCnt - 1
                        If int_Cnt > 0 Then
                            ' bleIncl comes from the old last point unless that is the start
                            ' point, in which case the default True stays.
                            bol_Incl = g_GD(int_kind).GDI(int_Cnt).bleIncl
                        End If

                        '更新
                        If int_kind <> g_GEI.int_Kind Then
                            ' The other series hold their last value and bleNot state; with only
                            ' the start point present they get 0 and are marked bleNot.
                            If int_Cnt > 0 Then
                                sng_Data = g_GD(int_kind).GDI(int_Cnt).sngData
                                bol_Not = g_GD(int_kind).GDI(int_Cnt).bleNot
                            Else
                                sng_Data = 0
                                bol_Not = True
                            End If
                        End If

                        g_GD(int_kind).GDI(int_idx).sngDevMax = CType(CLng(10).ToString(g_PgmData2.HedDBInf.strTempFormat), Single)
                        g_GD(int_kind).GDI(int_idx).sngDevMin = CType(CLng(-10).ToString(g_PgmData2.HedDBInf.strTempFormat), Single)
                    End If

                End If
                'File、Dev内容はない

                With g_GD(int_kind).GDI(int_idx)
                    ' All branches meet here: slot int_idx of this series receives the click time
                    ' and the chosen value and flags.
                    .sngTime = sng_Tm
                    .sngData = sng_Data
                    .bleIncl = bol_Incl
                    .bleNot = bol_Not
                End With

            Next

            ' Reached only after all four series were updated.
            bol_ret = True
        End If

        Return (bol_ret)
        '-------------------------------------------------------------------------------

    End Function

    '-------------------------------------------------------------------------------
    '   [Sub_Mode_Move]
    '   
    '   機能
    '       モードチェック（移動）
    '   
    '   機能説明
    '   
    '   備考
    '       
    '-------------------------------------------------------------------------------
    Public Function Sub_Mode_Move(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        '-------------------------------------------------------------------------------
        'ローカル変数定義
        '-------------------------------------------------------------------------------
        Dim int_cnt As Integer
        Dim int_kind As Integer
        Dim sng_Data As Single
        Dim sng_Temp As Single
        Dim sng_Humi As Single
        Dim sng_Press As Single
        Dim sng_WallTemp As Single
        Dim sng_Tm As Single
        Dim sng_Diff As Single
        Dim int_SelData As Integer
        Dim bol_ret As Boolean

        int_kind = g_GEI.int_Kind

        ' The index before the selected point is passed, where Sub_Mode_Add passes -1.
        sng_Tm = GetSelTime(e.X, g_GEI.int_SelStep - 1)

        sng_Temp = GetSelData(e.Y, enmKind.kindTemp)
        sng_Humi = GetSelData(e.Y, enmKind.kindHumi)
        sng_Press = GetSelData(e.Y, enmKind.kindPress)

        sng_WallTemp = GetSelData(e.Y, enmKind.kindWallTemp)

        'フォーマットチェック
        sng_Temp = LimitCutSngData(sng_Temp, enmKind.kindTemp)

        sng_Humi = LimitCutSngData(sng_Humi, enmKind.kindHumi)
        sng_Press = LimitCutSngData(sng_Press, enmKind.kindPress)

        sng_WallTemp = LimitCutSngData(sng_WallTemp, enmKind.kindWallTemp)

        ' The selection is consumed: int_SelStep is cleared to -1 whether or not the move
        ' succeeds, so a later call without a new selection fails the > 0 test.
        int_SelData = g_GEI.int_SelStep
        g_GEI.int_SelStep = -1

        ' Neither the start point 0 nor "no selection" (-1) is moved.
        bol_ret = False 'エラー
        '先頭じゃない　かつ　マーキング以外の場合
        If int_SelData > 0 Then

            ' A point marked bleNot in the edited series cannot be moved.
            With g_GD(int_kind)
                'Not点とめんどくさい
                If g_GD(int_kind).GDI(int_SelData).bleNot = True Then
                    Exit Function
                End If
            End With

            ' フォーマットチェック
            'スケール外?
            'エラーは同じ場合にだね
            If g_GEI.int_Mode = enmMode.ModeTime Then
                If int_SelData = 0 Then
                    sng_Tm = 0
                ElseIf int_SelData > 0 Then
                    With g_GD(int_kind)
                        ' Time mode checks the new time against the preceding point of the edited
                        ' series: it may not be earlier, and the gap must lie within
                        ' lngTimeMin..lngTimeMax.
                        If sng_Tm < .GDI(int_SelData - 1).sngTime Then
                            Exit Function
                        End If
                        If sng_Tm - .GDI(int_SelData - 1).sngTime > g_PgmData2.HedDBInf.lngTimeMax Then
                            Exit Function
                        End If
                        If sng_Tm - .GDI(int_SelData - 1).sngTime < g_PgmData2.HedDBInf.lngTimeMin Then
                            Exit Function
                        End If
                    End With
                End If
            End If
            '----更新----
            '-----------
            Call SetUndo() 'アンドゥーに値をため込む

            '温度、湿度などにアレンジ
            For int_kind = 3 To 0 Step -1
                With g_GD(int_kind)
                    'データの種類設定
                    If int_kind = 0 Then
                        sng_Data = sng_Temp
                    ElseIf int_kind = 2 Then
                        sng_Data = sng_Press
                    ElseIf int_kind = 1 Then
                        sng_Data = sng_Humi
                    ElseIf int_kind = 3 Then
                        sng_Data = sng_WallTemp
                    End If

                    ' sng_Diff is taken before the time is rewritten, as the distance from the
                    ' selected point's old time to its new one.
                    sng_Diff = sng_Tm - .GDI(int_SelData).sngTime
                    If g_GEI.int_Mode = enmMode.ModeMove And int_kind = g_GEI.int_Kind Then
                        ' Value mode changes only the edited series' selected value; its time
                        ' stays.
                        .GDI(int_SelData).sngData = sng_Data
                    ElseIf g_GEI.int_Mode = enmMode.ModeTime Then
                        '時間移動
                        '前までに戻されたら
                        .GDI(int_SelData).sngTime = sng_Tm

                        '先の時間をシフト。選択された時後の時間をずる。
                        For int_cnt = int_SelData + 1 To .intCnt
                            ' Later points move by the same amount and keep their gaps. Example:
                            ' points at 0, 600, 1200 with point 1 moved to 900 give sng_Diff 300
                            ' and move point 2 to 1500. Since the new time is not before the
                            ' preceding point and everything after shifts together, the time order
                            ' is kept.
                            .GDI(int_cnt).sngTime += sng_Diff
                        Next
                    End If
                End With

            Next
            bol_ret = True
        End If

        Return (bol_ret)
        '-------------------------------------------------------------------------------

    End Function

    '-------------------------------------------------------------------------------
    '   [Sub_Mode_Del]
    '   
    '   機能
    '       モードチェック（削除）
    '   
    '   機能説明
    '   
    '   備考
    '       
    '-------------------------------------------------------------------------------
    Public Function Sub_Mode_Del(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        '-------------------------------------------------------------------------------
        'ローカル変数定義
        '-------------------------------------------------------------------------------
        Dim int_Cnt As Integer
        Dim int_kind As Integer
        Dim int_idx As Integer
        Dim bol_ret As Boolean


        int_kind = g_GEI.int_Kind

        ' SelDot gives the index of the point under the click; 0 (the start point) and negative
        ' values are not deleted.
        int_idx = SelDot(e)
        bol_ret = False
        '最初は削除できない

        If (int_idx > 0) Then
            Call SetUndo() 'アンドゥーに値をため込む
            ' Each series loses the point at the same index, which keeps the series aligned point
            ' for point.
            For int_kind = 3 To 0 Step -1

                '-------------------------
                With g_GD(int_kind)
                    ' Points after int_idx move down one slot. Example: with intCnt 3, deleting 1
                    ' gives slot 1 the old 2 and slot 2 the old 3, then clears slot 3 and sets
                    ' intCnt to 2.
                    For int_Cnt = int_idx To (.intCnt - 1)
                        .GDI(int_Cnt) = .GDI(int_Cnt + 1)
                    Next
                    ' The vacated last slot is reset field by field, with a new intTS, so no old
                    ' data stays beyond intCnt.
                    With .GDI(.intCnt)
                        .sngData = 0
                        .sngTime = 0
                        .bleNot = False
                        .bleIncl = False

                        .strRef = ""
                        .intSoak = 0
                        .intSample = 0
                        .intPause = 0
                        .intWind = 0
                        .sngDevMax = 0
                        .sngDevMin = 0
                        ReDim .intTS(16)
                    End With
                    .intCnt -= 1
                End With
            Next
            bol_ret = True
        End If

        Return (bol_ret)

    End Function

    '-------------------------------------------------------------------------------
    '   [Sub_Mode_Incl]
    '   
    '   機能
    '       モードチェック（含まない）
    '   
    '   機能説明
    '   
    '   備考
    '       
    '-------------------------------------------------------------------------------
    Public Function Sub_Mode_Incl(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        '-------------------------------------------------------------------------------
        'ローカル変数定義
        '-------------------------------------------------------------------------------
        Dim int_kind As Integer
        Dim int_idx As Integer
        Dim bol_ret As Boolean


        int_kind = g_GEI.int_Kind

        '線がみつかった場合
        int_idx = SelLine(e)
        bol_ret = False
        ' The flag stored on point int_idx is toggled only when neither it nor point int_idx - 1
        ' is bleNot, so index 0 never qualifies.
        If (int_idx > 0) Then
            '選択された場合
            If g_GD(int_kind).GDI(int_idx).bleNot = False And g_GD(int_kind).GDI(int_idx - 1).bleNot = False Then
                Call SetUndo() 'アンドゥーに値をため込む
                ' Only the edited series changes; the add dialog shows bleIncl True as slope
                ' SetOFF.
                g_GD(int_kind).GDI(int_idx).bleIncl = Not g_GD(int_kind).GDI(int_idx).bleIncl
                bol_ret = True
            End If
        End If

        ' False when nothing was hit or an end of the segment was bleNot.
        Return (bol_ret)
        '-------------------------------------------------------------------------------
    End Function

    '-------------------------------------------------------------------------------
    '   [Sub_Mode_Not]
    '   
    '   機能
    '       モードチェック（含まない）
    '   
    '   機能説明
    '   
    '   備考
    '       
    '-------------------------------------------------------------------------------
    Public Function Sub_Mode_Not(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        '-------------------------------------------------------------------------------
        'ローカル変数定義
        '-------------------------------------------------------------------------------
        Dim int_cnt As Integer
        Dim int_kind As Integer
        Dim int_idx As Integer
        Dim int_fromidx As Integer
        Dim int_toidx As Integer

        Dim bol_ret As Boolean


        int_kind = g_GEI.int_Kind

        ' The point under the click; the start point 0 is never toggled.
        int_idx = SelDot(e)

        bol_ret = False
        If (int_idx > 0) Then
            Call SetUndo() 'アンドゥーに値をため込む
            'がんばる
            g_GD(int_kind).GDI(int_idx).bleNot = Not g_GD(int_kind).GDI(int_idx).bleNot

            ' Clearing bleNot ends here with True and leaves the values as they are.
            If g_GD(int_kind).GDI(int_idx).bleNot = False Then
                bol_ret = True
            Else

                '何もシカシ＾＾；
                '前とか
                'シフト
                'これはカーカイに決まっているよな
                'で、データがきまったらの
                Call GetFromToBol(int_idx, int_fromidx, int_toidx, int_kind)
                ' Setting bleNot: GetFromToBol fills int_fromidx and int_toidx for int_idx, and
                ' the values between them are rewritten.
                With g_GD(int_kind)
                    ' When int_toidx is the last point and is itself bleNot, every point after
                    ' int_fromidx up to the end takes int_fromidx's value.
                    If int_toidx = .intCnt Then
                        If .GDI(int_toidx).bleNot Then
                            For int_cnt = int_fromidx + 1 To int_toidx
                                .GDI(int_cnt).sngData = .GDI(int_fromidx).sngData
                            Next
                        End If
                    End If

                    ' Points strictly between the two take int_toidx's value, which in the case
                    ' above already equals int_fromidx's. Example: from 2 and to 5 give points 3
                    ' and 4 the value of point 5.
                    For int_cnt = int_fromidx + 1 To int_toidx - 1


                        If int_cnt = .intCnt Then
                            .GDI(int_cnt).sngData = .GDI(int_cnt - 1).sngData
                        Else
                            .GDI(int_cnt).sngData = .GDI(int_toidx).sngData
                        End If
                    Next
                End With
            End If
        End If

        ' Only the clearing path returns True.
        Return (bol_ret)
        '-------------------------------------------------------------------------------
    End Function

    '-------------------------------------------------------------------------------
    '   [Sub_Mode_Add_Scr]
    '   
    '   機能
    '       モードチェック（一覧表から追加）
    '   
    '   機能説明
    '   
    '   備考
    '       
    '-------------------------------------------------------------------------------
    Public Function Sub_Mode_Add_Scr(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        '-------------------------------------------------------------------------------
        'ローカル変数定義
        '-------------------------------------------------------------------------------
        Dim int_cnt As Integer
        Dim int_kind As Integer
        Dim int_idx As Integer
        Dim sng_Data As Single
        Dim sng_Temp As Single
        Dim sng_Humi As Single
        Dim sng_Press As Single
        Dim sng_WallTemp As Single
        Dim sng_Tm As Single
        Dim sng_LimitTm As Single
        Dim sng_StartData As Single
        Dim bol_Incl As Boolean
        Dim bol_Not As Boolean
        Dim bol_ret As Boolean
        Dim int_PreScData As Long


        int_kind = g_GEI.int_Kind
        ' Here int_idx becomes the preceding point of the edited series, not the insertion slot as
        ' in Sub_Mode_Add.
        int_idx = -1

        ' Using disposes the dialog on every way out, including each Exit Function below.
        Using frm_InputData As New frmPgmGraphDataCustom

        '一覧表が作成された最初の時間設定
        sng_Tm = GetSelTime(e.X, -1)

        sng_Temp = GetSelData(e.Y, enmKind.kindTemp)
        sng_Humi = GetSelData(e.Y, enmKind.kindHumi)
        sng_Press = GetSelData(e.Y, enmKind.kindPress)

        sng_WallTemp = GetSelData(e.Y, enmKind.kindWallTemp)

        sng_Temp = LimitCutSngData(sng_Temp, enmKind.kindTemp)

        sng_Humi = LimitCutSngData(sng_Humi, enmKind.kindHumi)
        sng_Press = LimitCutSngData(sng_Press, enmKind.kindPress)

        sng_WallTemp = LimitCutSngData(sng_WallTemp, enmKind.kindWallTemp)

        ' The temperature off box is locked when lngPress is SetOFF and the box starts unchecked.
        If g_PrgInit.PrgInit.lngPress = enmPGDATA_VALIDSET.SetOFF AndAlso frm_InputData.chk_TempOff.Checked = False Then
            frm_InputData.chk_TempOff.Enabled = False
        End If

        bol_Incl = True
        bol_Not = False
        ' A click at time 0 opens no dialog and returns False.
        If sng_Tm <> 0 Then
            'ダイアログデータ表示
            bol_ret = False 'エラー
            'アップして
            '前の時間と0とile
            frm_InputData.Text = rm.getString("ADD_S")
            ' With more than the start point, the preceding point is the last one at or before the
            ' click, and sng_Tm becomes the offset from it, which must be a whole number of grid
            ' steps.
            If g_GD(int_kind).intCnt > 0 Then
                For int_Cnt = g_GD(int_kind).intCnt To 0 Step -1
                    If sng_Tm >= g_GD(int_kind).GDI(int_Cnt).sngTime Then
                        int_idx = int_Cnt
                        Exit For
                    End If
                Next

                ' Example: points at 0 and 600 and a click at 1080 give int_idx 1 and an offset of
                ' 480, which passes a 60 grid.
                sng_Tm -= g_GD(int_kind).GDI(int_idx).sngTime

                If (sng_Tm Mod g_GEI.GJTime.sng_Grid) > 0 Then
                    Exit Function
                End If
            Else
                '最初の値と同じ
                int_idx = 0
            End If

            ' Dialog defaults follow the rules of Sub_Mode_Add, but the neighbours are int_idx and
            ' int_idx + 1, and the absolute time is GDI(int_idx).sngTime + sng_Tm.
            For int_kind = 3 To 0 Step -1
                '概要と詳細デフォルト設定
                'データの種類設定
                If int_kind = 0 Then
                    sng_Data = sng_Temp
                    sng_StartData = frmEditCustom.NUD_StartTemp.Value
                ElseIf int_kind = 2 Then
                    sng_Data = sng_Press
                    sng_StartData = frmEditCustom.NUD_StartPress.Value
                ElseIf int_kind = 1 Then
                    sng_Data = sng_Humi
                    sng_StartData = frmEditCustom.NUD_StartHumi.Value
                ElseIf int_kind = 3 Then
                    sng_Data = sng_WallTemp
                    sng_StartData = frmEditCustom.NUD_StartWallTemp.Value
                End If
                bol_Incl = True
                bol_Not = False
                '前の値なんだけど
                If g_GD(int_kind).intCnt = -1 Then
                    ' Empty series: at a nonzero time only the other series except temperature
                    ' default to off; the edited series keeps bol_Not False.
                    If sng_Tm = 0 Then
                        '最開始から
                        bol_Not = True
                    Else
                        '最開始に作る
                        If int_kind <> g_GEI.int_Kind Then
                            If int_kind = enmKind.kindTemp Then
                                bol_Not = False
                            Else
                                bol_Not = True
                            End If
                        End If
                    End If
                Else
                    ' Insertion case: bleIncl comes from the next point.
                    If g_GD(int_kind).GDI(int_idx).sngTime + sng_Tm < g_GD(int_kind).GDI(g_GD(int_kind).intCnt).sngTime Then
                        'スタートデータの平均値
                        bol_Incl = g_GD(int_kind).GDI(int_idx + 1).bleIncl

                        '温度以外だったら
                        If int_kind <> g_GEI.int_Kind Then
                            ' Next to a bleNot neighbour the preceding value is held and marked
                            ' off.
                            If g_GD(int_kind).GDI(int_idx).bleNot Or g_GD(int_kind).GDI(int_idx + 1).bleNot Then
                                sng_Data = g_GD(int_kind).GDI(int_idx).sngData
                                bol_Not = True
                            ElseIf bol_Incl = False Then

                                If int_kind = 0 Then
                                    int_PreScData = g_PgmData2.DataIdxInf.lngStartInfTemp
                                ElseIf int_kind = 2 Then
                                    int_PreScData = g_PgmData2.DataIdxInf.lngStartInfPress
                                ElseIf int_kind = 1 Then
                                    int_PreScData = g_PgmData2.DataIdxInf.lngStartInfHumi
                                ElseIf int_kind = 3 Then
                                    int_PreScData = g_PgmData2.DataIdxInf.lngStartInfWallTemp
                                End If

                                'begin 接続が入らない
                                If int_idx = 0 And int_PreScData = 2 Then 'StartDataしらべたの
                                    ' The form's start value is used as the first end when the
                                    ' preceding point is the start point and the kind's start-info
                                    ' is 2.
                                    sng_Data = LineTimeData(0, sng_StartData, g_GD(int_kind).GDI(int_idx + 1).sngTime, g_GD(int_kind).GDI(int_idx + 1).sngData, g_GD(int_kind).GDI(int_idx).sngTime + sng_Tm)
                                Else
                                    sng_Data = LineTimeData(g_GD(int_kind).GDI(int_idx).sngTime, g_GD(int_kind).GDI(int_idx).sngData, g_GD(int_kind).GDI(int_idx + 1).sngTime, g_GD(int_kind).GDI(int_idx + 1).sngData, g_GD(int_kind).GDI(int_idx).sngTime + sng_Tm)
                                End If
                                'end 接続が入らない
                            Else
                                sng_Data = g_GD(int_kind).GDI(int_idx + 1).sngData
                            End If
                        End If
                    Else
                        '追加 or 更新 最後のは

                        int_cnt = g_GD(int_kind).intCnt
                        ' Append case: the last point gives bleIncl and, for the other series, the
                        ' value and off state.
                        If int_cnt > 0 Then
                            bol_Incl = g_GD(int_kind).GDI(int_cnt).bleIncl
                        End If

                        '更新
                        If int_kind <> g_GEI.int_Kind Then
                            If int_cnt > 0 Then
                                sng_Data = g_GD(int_kind).GDI(int_cnt).sngData
                                bol_Not = g_GD(int_kind).GDI(int_cnt).bleNot
                            Else
                                sng_Data = 0
                                ' With only the start point, humidity, pressure and wall
                                ' temperature default to off at 0, while temperature keeps bol_Not
                                ' False.
                                If int_kind = enmKind.kindHumi OrElse int_kind = enmKind.kindPress OrElse int_kind = enmKind.kindWallTemp Then
                                    bol_Not = True
                                End If
                            End If
                        End If

                    End If
                End If

                If int_kind = 0 Then
                    'フォーマットチェック
                    '切り捨て
                    If frm_InputData.NUD_DataTemp.Maximum < sng_Data Then
                        frm_InputData.NUD_DataTemp.Value = frm_InputData.NUD_DataTemp.Maximum
                    ElseIf frm_InputData.NUD_DataTemp.Minimum > sng_Data Then
                        frm_InputData.NUD_DataTemp.Value = frm_InputData.NUD_DataTemp.Minimum
                    Else
                        frm_InputData.NUD_DataTemp.Value = sng_Data
                    End If
                    ' bleIncl True selects SetOFF and False selects SetON; after OK, index 1 is
                    ' read back as bleIncl False.
                    frm_InputData.cmb_SlopeTemp.SelectedIndex = IIf(bol_Incl = True, enmEditIdx.SetOFF, enmEditIdx.SetON)
                    frm_InputData.chk_TempOff.Checked = bol_Not
                ElseIf int_kind = 2 Then
                    If frm_InputData.NUD_DataPress.Maximum < sng_Data Then
                        frm_InputData.NUD_DataPress.Value = frm_InputData.NUD_DataPress.Maximum
                    ElseIf frm_InputData.NUD_DataPress.Minimum > sng_Data Then
                        frm_InputData.NUD_DataPress.Value = frm_InputData.NUD_DataPress.Minimum
                    Else
                        frm_InputData.NUD_DataPress.Value = sng_Data
                    End If
                    frm_InputData.cmb_SlopePress.SelectedIndex = IIf(bol_Incl = True, enmEditIdx.SetOFF, enmEditIdx.SetON)
                    frm_InputData.chk_PressOff.Checked = bol_Not
                ElseIf int_kind = 3 Then
                    If frm_InputData.NUD_DataWallTemp.Maximum < sng_Data Then
                        frm_InputData.NUD_DataWallTemp.Value = frm_InputData.NUD_DataWallTemp.Maximum
                    ElseIf frm_InputData.NUD_DataWallTemp.Minimum > sng_Data Then
                        frm_InputData.NUD_DataWallTemp.Value = frm_InputData.NUD_DataWallTemp.Minimum
                    Else
                        frm_InputData.NUD_DataWallTemp.Value = sng_Data
                    End If
                    frm_InputData.cmb_SlopeWallTemp.SelectedIndex = IIf(bol_Incl = True, enmEditIdx.SetOFF, enmEditIdx.SetON)
                    frm_InputData.chk_WallTempOff.Checked = bol_Not
                Else
                    If frm_InputData.NUD_DataHumi.Maximum < sng_Data Then
                        frm_InputData.NUD_DataHumi.Value = frm_InputData.NUD_DataHumi.Maximum
                    ElseIf frm_InputData.NUD_DataHumi.Minimum > sng_Data Then
                        frm_InputData.NUD_DataHumi.Value = frm_InputData.NUD_DataHumi.Minimum
                    Else
                        frm_InputData.NUD_DataHumi.Value = sng_Data
                    End If
                    frm_InputData.cmb_SlopeHumi.SelectedIndex = IIf(bol_Incl = True, enmEditIdx.SetOFF, enmEditIdx.SetON)
                    frm_InputData.chk_HumiOff.Checked = bol_Not
                End If
            Next
            ' Time limits are worked out on the edited series only.
            int_kind = g_GEI.int_Kind

            If int_idx < g_GD(int_kind).intCnt Then
                ' The offset may not reach the next point: the limit is the gap minus 1, so points
                ' at 600 and 1200 give 599. A gap under 2 leaves no room and no dialog is shown.
                sng_LimitTm = g_GD(int_kind).GDI(int_idx + 1).sngTime - g_GD(int_kind).GDI(int_idx).sngTime - 1

                If g_GD(int_kind).GDI(int_idx + 1).sngTime - g_GD(int_kind).GDI(int_idx).sngTime - 1 < 1 Then
                    Exit Function
                End If

                frm_InputData.psngLimitHour = sng_LimitTm

                ' No dialog when that limit lies outside lngTimeMin..lngTimeMax.
                If sng_LimitTm < g_PgmData2.HedDBInf.lngTimeMin Then
                    Exit Function
                ElseIf g_PgmData2.HedDBInf.lngTimeMax < sng_LimitTm Then
                    Exit Function
                End If

            Else
                ' After the last point the only bound is lngTimeMax.
                frm_InputData.psngLimitHour = g_PgmData2.HedDBInf.lngTimeMax
            End If

            ' The offset shown is clamped into lngTimeMin..lngTimeMax.
            If sng_Tm > g_PgmData2.HedDBInf.lngTimeMax Then
                sng_Tm = g_PgmData2.HedDBInf.lngTimeMax
            ElseIf sng_Tm < g_PgmData2.HedDBInf.lngTimeMin Then
                'これはみつからないの
                sng_Tm = g_PgmData2.HedDBInf.lngTimeMin
            End If

            '―――加える
            '移動の場合は追加にも使用する
            'From ToがMinMaxの場合はいれない
            frm_InputData.Tag = int_idx

            ' Tag carries the preceding index to the dialog. Hour and minute come from integer
            ' division of the offset: 3725 s shows 1 h 2 min, and the remaining 5 s go to the
            ' seconds box.
            frm_InputData.NUD_Hour.Enabled = True
            frm_InputData.NUD_Minute.Enabled = True
            frm_InputData.NUD_Hour.Value = (sng_Tm \ 3600)
            frm_InputData.NUD_Minute.Value = (sng_Tm Mod 3600) \ 60
            ' Seconds can be edited only when lngPress is SetON; otherwise the box is emptied and
            ' set to 0, so the time comes back in whole minutes.
            If g_PrgInit.PrgInit.lngPress <> enmPGDATA_VALIDSET.SetON Then
                frm_InputData.NUD_Sec.Enabled = False
                frm_InputData.NUD_Sec.Text = ""
                frm_InputData.NUD_Sec.Value = 0
            Else
                frm_InputData.NUD_Sec.Enabled = True
                frm_InputData.NUD_Sec.Value = (sng_Tm Mod 3600) Mod 60
            End If

            ' The dialog is modal and owned by frmEditCustom; nothing changes unless it closes
            ' with OK.
            frm_InputData.ShowDialog(frmEditCustom)

            If frm_InputData.DialogResult = DialogResult.OK Then
                ' The offset is rebuilt from hours, minutes and seconds and made absolute again by adding
                ' the preceding point's time. When the preceding point is point 0, the offset is
                ' used as the time itself.
                sng_Tm = frm_InputData.NUD_Hour.Value * 3600 + frm_InputData.NUD_Minute.Value * 60 + frm_InputData.NUD_Sec.Value
                If int_idx > 0 Then
                    '時間
                    sng_Tm += g_GD(int_kind).GDI(int_idx).sngTime
                End If

                '温度などのデータ
                sng_Temp = CType(GetRoundDownVal(frm_InputData.NUD_DataTemp.Value, g_PgmData2.HedDBInf.lngTempFormat).ToString(g_PgmData2.HedDBInf.strTempFormat), Single)
                ' Like temperature above, each value is rounded down to its format's digits by
                ' GetRoundDownVal, then formatted and parsed back to Single; wall temperature uses
                ' the temperature format.
                sng_Humi = CType(GetRoundDownVal(frm_InputData.NUD_DataHumi.Value, g_PgmData2.HedDBInf.lngHumiFormat).ToString(g_PgmData2.HedDBInf.strHumiFormat), Single)
                sng_Press = CType(GetRoundDownVal(frm_InputData.NUD_DataPress.Value, g_PgmData2.HedDBInf.lngPressFormat).ToString(g_PgmData2.HedDBInf.strPressFormat), Single)

                sng_WallTemp = CType(GetRoundDownVal(frm_InputData.NUD_DataWallTemp.Value, g_PgmData2.HedDBInf.lngTempFormat).ToString(g_PgmData2.HedDBInf.strTempFormat), Single)

                ' SetUndo runs only after OK, so a cancelled dialog leaves the undo history as it
                ' was.
                Call SetUndo() 'アンドゥーに値をため込む
                '温度以外だったら
                'あとorなんだけど　bleIncl
                'フォーマットチェック
                '一回したのがある山それが行であると
                For int_kind = 3 To 0 Step -1
                    '行データの設定

                    'データの種類設定
                    If int_kind = 0 Then
                        sng_Data = sng_Temp
                        ' Slope index 1 means bleIncl False and any other index means True; the
                        ' off box maps straight to bleNot.
                        If frm_InputData.cmb_SlopeTemp.SelectedIndex = 1 Then
                            bol_Incl = False
                        Else
                            bol_Incl = True
                        End If
                        bol_Not = IIf(frm_InputData.chk_TempOff.Checked = True, True, False)
                    ElseIf int_kind = 2 Then
                        sng_Data = sng_Press
                        If frm_InputData.cmb_SlopePress.SelectedIndex = 1 Then
                            bol_Incl = False
                        Else
                            bol_Incl = True
                        End If
                        bol_Not = IIf(frm_InputData.chk_PressOff.Checked = True, True, False)
                    ElseIf int_kind = 3 Then
                        sng_Data = sng_WallTemp
                        If frm_InputData.cmb_SlopeWallTemp.SelectedIndex = 1 Then
                            bol_Incl = False
                        Else
                            bol_Incl = True
                        End If
                        bol_Not = IIf(frm_InputData.chk_WallTempOff.Checked = True, True, False)
                    Else
                        sng_Data = sng_Humi
                        If frm_InputData.cmb_SlopeHumi.SelectedIndex = 1 Then
                            bol_Incl = False
                        Else
                            bol_Incl = True
                        End If
                        bol_Not = IIf(frm_InputData.chk_HumiOff.Checked = True, True, False)
                    End If

                    With g_GD(int_kind)


                        ' Empty series: the entered value goes to start point 0, and the new point
                        ' becomes index 1.
                        If .intCnt = -1 Then
                            .GDI(0).sngData = sng_Data
                            .intCnt = 1

                            int_idx = .intCnt
                            g_GD(int_kind).GDI(int_idx).sngDevMax = CType(CLng(10).ToString(g_PgmData2.HedDBInf.strTempFormat), Single)
                            g_GD(int_kind).GDI(int_idx).sngDevMin = CType(CLng(-10).ToString(g_PgmData2.HedDBInf.strTempFormat), Single)
                        Else


                            ' Insertion: int_idx is found again for each series as the slot after
                            ' the last point at or before the new time, then later points move up
                            ' one.
                            If sng_Tm < .GDI(.intCnt).sngTime Then
                                For int_cnt = .intCnt To 0 Step -1
                                    If (sng_Tm >= .GDI(int_cnt).sngTime) Then
                                        int_idx = int_cnt + 1
                                        Exit For
                                    End If
                                Next
                                '挿入
                                .intCnt += 1
                                For int_cnt = .intCnt To int_idx Step -1
                                    .GDI(int_cnt) = .GDI(int_cnt - 1)
                                Next
                                ' The new slot gets its own 17-element intTS before its fields are
                                ' written.
                                ReDim .GDI(int_idx).intTS(16)

                            Else
                                '更新
                                int_cnt = g_GD(int_kind).intCnt
                                '追加なら

                                .intCnt += 1
                                ' Append: the new point becomes the last index and gets the
                                ' default deviation limits.
                                int_idx = .intCnt
                                g_GD(int_kind).GDI(int_idx).sngDevMax = CType(CLng(10).ToString(g_PgmData2.HedDBInf.strTempFormat), Single)
                                g_GD(int_kind).GDI(int_idx).sngDevMin = CType(CLng(-10).ToString(g_PgmData2.HedDBInf.strTempFormat), Single)

                            End If
                        End If
                    End With

                    ' Each series' slot int_idx receives the absolute time and the dialog's value
                    ' and flags.
                    With g_GD(int_kind).GDI(int_idx)
                        .sngTime = sng_Tm
                        .sngData = sng_Data
                        .bleIncl = bol_Incl
                        .bleNot = bol_Not
                    End With

                Next
                ' True only after OK and the update of all four series.
                bol_ret = True


            Else
                ' Cancel or any other close returns False with no change.
                Exit Function
            End If
        End If

        End Using

        Return (bol_ret)
        '-------------------------------------------------------------------------------
    End Function

End Module
End Namespace
