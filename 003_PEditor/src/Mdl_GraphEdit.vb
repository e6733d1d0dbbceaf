' Builds and resets the graph editor's working state from the loaded program table. GraphDataInit
' reads each row of g_PgmData1.str_Data and turns it into one point per row on three curves in
' g_GD (temperature, humidity, pressure). Each point gets a cumulative start time and the row's
' control settings, and the undo buffer is cleared afterwards. Private index helpers map a cell's
' text to its position in a list of allowed values, giving 0 for empty or unknown text.
' GraphEditInit resets the selection state in g_GEI and rebuilds the display axes from g_PrgInit,
' optionally keeping the current time axis.
Partial Module Mdl_GraphEdit
    Public Const mc_intMaxUndo As Integer = 10
    ''' <summary>
    ''' GraphDataInit resets this to 0 twice: before the curves are rebuilt and again after they are
    ''' finished.
    ''' </summary>
    Public g_intUndoCount As Integer
    Public g_bleUndoFlg As Boolean

    ''' <summary>
    ''' Top, left, height and width of the graph area; GraphDataInit also reuses the left value 50
    ''' as the upper clamp for the column 9 value.
    ''' </summary>
    Public Const gc_sngGA_Top As Single = 20
    Public Const gc_sngGA_Left As Single = 50
    Public Const gc_sngGA_Height As Single = 300
    Public Const gc_sngGA_Width As Single = 750
    Public Const gc_intTimeH_Max As Integer = 500
    Public Const gc_intDrawStringWidth As Integer = 75
    Public Const gc_intDrawStringHeigh As Integer = 13
    Public Const gc_HumiNothingSize As Integer = 10



#Region "ゲラフ情報構造体"
    'ゲラフ設定値および選択状態ワークエリア
    Public g_GEI As g_GraphEditInit '制御選択状態、（非）選択modeワークエリア
#End Region

#Region "グラフデータ（各100行分/温度、湿度、気圧）"
    'グラフデータワークエリア（各100行分）
    ''' <summary>
    ''' Index 0 is temperature, 1 humidity and 2 pressure. Column i + 1 of each program row feeds
    ''' curve i.
    ''' </summary>
    Public g_GD(2) As g_GraphDate
    ''' <summary>
    ''' GraphDataInit re-dimensions this to 30 entries (0 to 29) and discards whatever it held.
    ''' </summary>
    Public g_GDUndo(30) As g_GraphDate
#End Region

#Region "グラフ呼出し内容（1行分）"
    'グラフデータ（１行内容）
#End Region

#Region "処理中グラフデータ"
    Public g_GDNow As g_GraphDateItem    '処理中グラフデータ（１行内容）

    ''' <summary>
    ''' Rebuilds g_GD from g_PgmData1: program row n becomes entry n of each curve, entry 0 is a
    ''' start point at time 0, and each intCnt ends equal to the last non-empty row number. On an
    ''' empty program every intCnt stays -1. Any exception is shown in a message box and can leave
    ''' the curves partly built.
    ''' </summary>
    Public Sub GraphDataInit()
        Dim i As Integer, c As Integer, n As Integer
        Dim intMaxDataNo As Integer = 0
        Dim strTEMPS As String
        Dim sngTime As Single
        Dim strTimeSets() As String
        Dim strPressCtrl As String
        Dim intSoak As Integer
        Dim intIncl As Integer
        Dim intPause As Integer
        Dim intWind As Integer
        Dim intHeater As Integer
        Dim intDehu As Integer
        Dim intSubHu As Integer
        Dim intAutoDrain As Integer
        Dim intPressCtrl As Integer
        Dim intVent As Integer
        Dim intTS(16) As Integer
        ' Set when any curve entry ends up marked as not controlled, so that SumDataNot is called
        ' only in that case.
        Dim bln_not_flag As Boolean = False
        Try
            '温度、湿度、気圧データ初期化
            g_GD(0).intCnt = -1
            g_GD(1).intCnt = -1
            g_GD(2).intCnt = -1
            ' 100 entries, 0 to 99: entry 0 is the start point, and entries 1 to 99 match program
            ' rows.
            ReDim g_GD(0).GDI(99)
            ReDim g_GD(1).GDI(99)
            ReDim g_GD(2).GDI(99)
            ' Only entries 1 to 99 get a 17-slot array (indexes 0 to 16), pre-filled with 2 for
            ' each number from 1 to 16 listed in the comma-separated strTS; e.g. "3,5" sets slots
            ' 3 and 5. For rows that hold data, the loop below overwrites all these slots.
            For i = 1 To 99
                ReDim g_GD(0).GDI(i).intTS(16)
                ReDim g_GD(1).GDI(i).intTS(16)
                ReDim g_GD(2).GDI(i).intTS(16)
                strTimeSets = g_PrgInit.PrgInit.strTS.Split(",") 'マイコンと合わすため
                For c = 0 To strTimeSets.Length - 1
                    If IsNumeric(strTimeSets(c)) AndAlso
                        CType(strTimeSets(c), Double) >= 1 AndAlso
                        CType(strTimeSets(c), Double) <= 16 Then
                        g_GD(0).GDI(i).intTS(CInt(strTimeSets(c))) = 2
                        g_GD(1).GDI(i).intTS(CInt(strTimeSets(c))) = 2
                        g_GD(2).GDI(i).intTS(CInt(strTimeSets(c))) = 2
                    End If
                Next c
            Next

            'Undoカウント初期化
            g_intUndoCount = 0

            g_bleUndoFlg = False
            'データ個数取得
            For i = 99 To 1 Step -1
                ' The last row with a non-empty column 1 sets the row count; empty rows before it
                ' are still processed and get points.
                If g_PgmData1.str_Data(i, 1) <> "" Then
                    intMaxDataNo = i
                    Exit For
                End If
            Next
            If intMaxDataNo < 1 Then
                Exit Sub
            End If
            'データ（0）に１番を複写
            g_GD(0).intCnt = 0
            g_GD(1).intCnt = 0
            g_GD(2).intCnt = 0
            For n = 1 To intMaxDataNo
                ' The work array is cleared for every row, so slot values from one row never carry
                ' into the next.
                For c = 0 To intTS.Length - 1
                    intTS(c) = 0
                Next
                strTEMPS = g_PgmData1.str_Data(n, 7)
                '気圧のみの場合制御時間０設定
                If g_PrgInit.PrgInit.lngPress = 1 AndAlso
                    g_PgmData1.str_Data(n, 5) = rm.getString("INERT") Then
                    sngTime = 0
                Else
                    ' Column 7 holds the step duration as hours:mm:ss, where the hour field is as
                    ' wide as the digits of lngTimeMax_Hour. For example, with a limit of 999 the
                    ' text "012:30:15" gives 12*3600 + 30*60 + 15 = 45015 seconds. Empty text or
                    ' any of the listed all-zero forms gives 0.
                    If strTEMPS <> "" And strTEMPS <> "0:00:00" And strTEMPS <> "00:00:00" And strTEMPS <> "000:00:00" And strTEMPS <> "0000:00:00" Then
                        sngTime = CType(strTEMPS.Substring(0, g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length), Double) * 3600 +
                            CType(strTEMPS.Substring(g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2), Double) * 60 +
                            CType(strTEMPS.Substring(g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2), Double)
                    Else
                        sngTime = 0
                    End If
                End If
                ' An empty column 22 is treated as AUTO_F, which becomes the strRef of all three
                ' curve entries for this row.
                If g_PgmData1.str_Data(n, 22) = "" Then
                    strPressCtrl = rm.getString("AUTO_F")  'マイコンがAuto自動なしのため
                Else
                    strPressCtrl = g_PgmData1.str_Data(n, 22)
                End If
                ' Each helper turns a text cell into its list position, giving 0 when the cell is
                ' empty or unrecognized.
                intSoak = GetOnOffIndex(g_PgmData1.str_Data(n, 19))
                intIncl = GetOnOffIndex(g_PgmData1.str_Data(n, 8))
                intPause = GetOnOffIndex(g_PgmData1.str_Data(n, 20))
                intWind = GetWindIndex(g_PgmData1.str_Data(n, 21))
                intHeater = GetHeaterIndex(g_PgmData1.str_Data(n, 23))
                intDehu = GetAutoIndex(g_PgmData1.str_Data(n, 24), g_PgmData1.HedDBInf.lngDehuMin, g_PgmData1.HedDBInf.lngDehuMax)
                intSubHu = GetAutoIndex(g_PgmData1.str_Data(n, 25), g_PgmData1.HedDBInf.lngSubHuMin, g_PgmData1.HedDBInf.lngSubHuMax)
                intAutoDrain = GetOnOffIndex(g_PgmData1.str_Data(n, 26))
                ' Column 27 lists slots to mark with 1. The first non-numeric item marks slot 0
                ' instead and stops reading the list, keeping any marks made before it.
                If g_PgmData1.str_Data(n, 27) <> "" Then
                    strTimeSets = g_PgmData1.str_Data(n, 27).Split(",") 'マイコンと合わすため
                    For c = 0 To strTimeSets.Length - 1
                        If Not IsNumeric(strTimeSets(c)) Then
                            intTS(0) = 1
                            Exit For
                        Else
                            intTS(CInt(strTimeSets(c))) = 1
                        End If
                    Next c
                End If
                ' Column 28 lists slots to mark with 2 and is applied after column 27, so a slot
                ' named in both ends as 2; non-numeric items are skipped.
                If g_PgmData1.str_Data(n, 28) <> "" Then
                    strTimeSets = g_PgmData1.str_Data(n, 28).Split(",") 'マイコンと合わすため
                    For c = 0 To strTimeSets.Length - 1
                        If IsNumeric(strTimeSets(c)) Then
                            intTS(CInt(strTimeSets(c))) = 2
                        End If
                    Next c
                End If
                ' The default strTS applies only when the row names no slots in either column, and
                ' only if strTS is neither empty nor OFF_F. Here slot 0 is accepted too, unlike
                ' the pre-fill above, which takes only 1 to 16.
                If g_PgmData1.str_Data(n, 27) = "" AndAlso
                    g_PgmData1.str_Data(n, 28) = "" AndAlso
                    g_PrgInit.PrgInit.strTS <> "" AndAlso
                    g_PrgInit.PrgInit.strTS <> rm.getString("OFF_F") Then
                    strTimeSets = g_PrgInit.PrgInit.strTS.Split(",") 'マイコンと合わすため
                    For c = 0 To strTimeSets.Length - 1
                        If IsNumeric(strTimeSets(c)) AndAlso
                            CType(strTimeSets(c), Double) >= 0 AndAlso
                            CType(strTimeSets(c), Double) <= 16 Then
                            intTS(CInt(strTimeSets(c))) = 2
                        End If
                    Next c
                End If
                intPressCtrl = GetPressCtrlIndex(g_PgmData1.str_Data(n, 5))
                intVent = GetOnOffIndex(g_PgmData1.str_Data(n, 6))
                ' Each curve advances its own counter once per row, so the three counters stay
                ' equal and entry n of every curve describes row n.
                For i = 0 To 2
                    g_GD(i).intCnt += 1
                    With g_GD(i).GDI(g_GD(i).intCnt)
                        ' Column i + 1 holds the set value; non-numeric text plots as 0.
                        If IsNumeric(g_PgmData1.str_Data(n, i + 1)) Then
                            .sngData = CType(g_PgmData1.str_Data(n, i + 1), Single)  '設定温度値
                        Else
                            .sngData = 0
                        End If
                        ' Start times accumulate: each entry's time is the previous entry's time
                        ' plus this row's duration. For example, durations of 3600 and 1800 give
                        ' times 3600 and 5400, with entry 0 left at 0 by the ReDim.
                        .sngTime = sngTime + g_GD(i).GDI(g_GD(i).intCnt - 1).sngTime   '開始制御時間
                        ' With pressure control on, the pressure curve treats OFF_F, AIREXPOSURE,
                        ' VACUUMING or INERT in column 5 as no control. It then jumps past the
                        ' include and no-control logic below.
                        If i = 2 AndAlso g_PrgInit.PrgInit.lngPress = 1 Then
                            If g_PgmData1.str_Data(n, 5) = rm.getString("OFF_F") OrElse
                                g_PgmData1.str_Data(n, 5) = rm.getString("AIREXPOSURE") OrElse
                                g_PgmData1.str_Data(n, 5) = rm.getString("VACUUMING") OrElse
                                g_PgmData1.str_Data(n, 5) = rm.getString("INERT") Then
                                'OFF/AIREXPOSURE/VACUUMING/INERTは制御なし扱い
                                .bleIncl = True  '前設定制御範囲を含む
                                .bleNot = True      '制御なし
                                GoTo cunti1
                            End If
                        End If
                        ' Relies on this row's temperature entry being filled first, since i = 0
                        ' runs before i = 1. With humidity control on, an uncontrolled temperature
                        ' forces humidity to no control, whatever column 2 holds.
                        If i = 1 AndAlso g_PrgInit.PrgInit.lngHumi = 1 AndAlso
                            g_GD(0).GDI(g_GD(0).intCnt).bleNot = True Then
                            '温度が制御なしの場合は湿度も制御なし
                            .bleIncl = Not (g_PgmData1.str_Data(n, If(i = 0, 11, i + 12)) = rm.getString("ON_F"))  '前設定制御範囲を含む
                            .bleNot = True      '制御なし
                        Else
                            ' Column 11, 13 or 14 is the include flag for this curve. ON clears bleIncl,
                            ' and any other text, including empty, sets it.
                            .bleIncl = Not (g_PgmData1.str_Data(n, If(i = 0, 11, i + 12)) = rm.getString("ON_F"))  '前設定制御範囲を含む
                            ' No control when the set value is NAS or empty.
                            .bleNot = (g_PgmData1.str_Data(n, i + 1) = rm.getstring("NAS") Or
                                        g_PgmData1.str_Data(n, i + 1) = "")      '制御なし
                        End If
cunti1:
                        If .bleNot = True And bln_not_flag = False Then bln_not_flag = True
                        .strRef = strPressCtrl    '制御基準
                        .intSoak = intSoak                 '保湿制御(0:OFF 1:ON)
                        .intSample = intIncl                '除湿外調サンプリング時間
                        ' Column 9 is clamped to 0 .. gc_sngGA_Left (50), with 10 used when it is
                        ' not numeric; e.g. 75 becomes 50 and -3 becomes 0.
                        If IsNumeric(g_PgmData1.str_Data(n, 9)) Then
                            If CType(g_PgmData1.str_Data(n, 9), Single) > gc_sngGA_Left Then
                                .sngDevMax = gc_sngGA_Left
                            ElseIf CType(g_PgmData1.str_Data(n, 9), Single) < 0 Then
                                .sngDevMax = 0
                            Else
                                .sngDevMax = CType(g_PgmData1.str_Data(n, 9), Single)
                            End If
                        Else
                            .sngDevMax = 10                     '除湿外調および除霜指令値範囲MAX
                        End If
                        ' Column 10 is clamped to -50 .. 0, with -10 used when it is not numeric;
                        ' e.g. 5 becomes 0 and -80 becomes -50.
                        If IsNumeric(g_PgmData1.str_Data(n, 10)) Then
                            If CType(g_PgmData1.str_Data(n, 10), Single) > 0 Then
                                .sngDevMin = 0
                            ElseIf CType(g_PgmData1.str_Data(n, 10), Single) < -50 Then
                                .sngDevMin = -50
                            Else
                                .sngDevMin = CType(g_PgmData1.str_Data(n, 10), Single)
                            End If
                        Else
                            .sngDevMin = -10                    '除湿外調および除霜指令値範囲MIN
                        End If
                        .intPause = intPause          '自動停止制御(0:OFF 1:ON)
                        .intWind = intWind                  '風量
                        .intHeater = intHeater            '外調機再加熱制御
                        .intDehu = intDehu                  '除湿器出力規定値制御
                        .intSubHu = intSubHu              '外調機出力規定値制御
                        .intAutoDrain = intAutoDrain      '自動ドレン排出制御
                        ' Values are copied one by one into the entry's own array, so later rows
                        ' reusing intTS do not change this entry.
                        For c = 0 To 16
                            .intTS(c) = intTS(c)                '温度制限(0:設定なし、1:曲線無効、2:曲線有効)
                        Next
                        .intPressCtrl = intPressCtrl      '気圧制御
                        '換気(0:OFF 1:ON)
                        .intVent = intVent
                        ' Column 16 is clamped to 1 .. 99, with 10 used when it is not numeric.
                        If IsNumeric(g_PgmData1.str_Data(n, 16)) Then
                            If CType(g_PgmData1.str_Data(n, 16), Integer) > 99 Then
                                .intInertCnt = 99
                            ElseIf CType(g_PgmData1.str_Data(n, 16), Integer) < 1 Then
                                .intInertCnt = 1
                            Else
                                .intInertCnt = CType(g_PgmData1.str_Data(n, 16), Integer)
                            End If
                        Else
                            .intInertCnt = 10
                        End If
                        ' Column 17 is clamped to the configured pressure range. When it is not
                        ' numeric it defaults to 1013 if that lies in the range, otherwise to
                        ' lngPressMax.
                        If IsNumeric(g_PgmData1.str_Data(n, 17)) Then
                            If CType(g_PgmData1.str_Data(n, 17), Single) > g_PrgInit.PrgInit.lngPressMax Then
                                .intInertMax = g_PrgInit.PrgInit.lngPressMax
                            ElseIf CType(g_PgmData1.str_Data(n, 17), Single) < g_PrgInit.PrgInit.lngPressMin Then
                                .intInertMax = g_PrgInit.PrgInit.lngPressMin
                            Else
                                .intInertMax = CType(g_PgmData1.str_Data(n, 17), Single)
                            End If
                        ElseIf g_PrgInit.PrgInit.lngPressMin <= 1013 AndAlso 1013 <= g_PrgInit.PrgInit.lngPressMax Then
                            .intInertMax = 1013
                        Else
                            .intInertMax = g_PrgInit.PrgInit.lngPressMax
                        End If
                        ' Column 18 is clamped the same way, defaulting to 3 if that lies in the
                        ' range, otherwise to lngPressMin.
                        If IsNumeric(g_PgmData1.str_Data(n, 18)) Then
                            If CType(g_PgmData1.str_Data(n, 18), Single) > g_PrgInit.PrgInit.lngPressMax Then
                                .intInertMin = g_PrgInit.PrgInit.lngPressMax
                            ElseIf CType(g_PgmData1.str_Data(n, 18), Single) < g_PrgInit.PrgInit.lngPressMin Then
                                .intInertMin = g_PrgInit.PrgInit.lngPressMin
                            Else
                                .intInertMin = CType(g_PgmData1.str_Data(n, 18), Single)
                            End If
                        ElseIf g_PrgInit.PrgInit.lngPressMin <= 3 AndAlso 3 <= g_PrgInit.PrgInit.lngPressMax Then
                            .intInertMin = 3
                        Else
                            .intInertMin = g_PrgInit.PrgInit.lngPressMin
                        End If
                    End With
                Next
            Next
            ' Each start point takes the first row's value and is never marked uncontrolled, so
            ' every curve begins at time 0 at the first step's value.
            g_GD(0).GDI(0).sngData = g_GD(0).GDI(1).sngData
            g_GD(0).GDI(0).bleNot = False
            g_GD(1).GDI(0).sngData = g_GD(1).GDI(1).sngData
            g_GD(1).GDI(0).bleNot = False
            g_GD(2).GDI(0).sngData = g_GD(2).GDI(1).sngData
            g_GD(2).GDI(0).bleNot = False

            ' SumDataNot is called only when some entry was marked not controlled, and it runs on
            ' the finished curves, start points included.
            If bln_not_flag Then SumDataNot()
            g_intUndoCount = 0
            ' Discards any undo history, leaving 30 empty slots (0 to 29).
            ReDim g_GDUndo(29)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End Region

#Region "スピンボタンインデクスクラス"
    'スピンボタンインデクス
    Private Function GetOnOffIndex(ByVal strSelect As String) As Integer
        Dim i As Long
        Dim arrData() As String = {"", rm.getString("ON_F"), rm.getString("OFF_F")}
        GetOnOffIndex = 0
        For i = 0 To arrData.Length - 1
            If strSelect = arrData(i) Then
                GetOnOffIndex = i
                Exit For
            End If
        Next
    End Function

    'スピンボタンインデクス
    Private Function GetWindIndex(ByVal strSelect As String) As Integer
        Dim i As Integer
        Dim j As Long
        Dim arrData() As String = {""}
        For i = g_PgmData1.HedDBInf.lngWindMin To g_PgmData1.HedDBInf.lngWindMax
            ' The list grows by one slot per value, keeping the earlier entries.
            ReDim Preserve arrData(arrData.Length)
            arrData(arrData.Length - 1) = Trim(Str(i))
        Next
        GetWindIndex = 0
        For j = 0 To arrData.Length - 1
            If strSelect = arrData(j) Then
                GetWindIndex = j
                Exit For
            End If
        Next
    End Function

    'スピンボタンインデクス
    Private Function GetHeaterIndex(ByVal strSelect As String) As Integer
        Dim i As Integer
        Dim j As Long
        Dim arrData() As String = {""}
        For i = g_PgmData1.HedDBInf.lngHeaterMin To g_PgmData1.HedDBInf.lngHeaterMax
            ReDim Preserve arrData(arrData.Length)
            arrData(arrData.Length - 1) = Trim(Str(i))
        Next
        GetHeaterIndex = 0
        For j = 0 To arrData.Length - 1
            If strSelect = arrData(j) Then
                GetHeaterIndex = j
                Exit For
            End If
        Next
    End Function

    'スピンボタンインデクス
    Private Function GetAutoIndex(ByVal strSelect As String,
                                  ByVal intDataMin As Integer, ByVal intDataMax As Integer) _
                                  As Integer
        Dim i As Integer
        Dim j As Long
        Dim arrData() As String = {"", rm.getString("AUTO_F")}
        For i = intDataMin To intDataMax
            ReDim Preserve arrData(arrData.Length)
            If i = 0 Then
                arrData(arrData.Length - 1) = rm.getString("OFF_F")
            Else
                arrData(arrData.Length - 1) = Trim(Str(i))
            End If
        Next
        GetAutoIndex = 0
        For j = 0 To arrData.Length - 1
            If strSelect = arrData(j) Then
                GetAutoIndex = j
                Exit For
            End If
        Next
    End Function
    'スピンボタンインデクス
    Private Function GetPressCtrlIndex(ByVal strSelect As String) As Integer
        Dim i As Long
        Dim arrData() As String = {"", rm.getString("USUALCTRL"),
                rm.getString("VACUUMING"), rm.getString("AIREXPOSURE"),
                rm.getString("INERT"), rm.getString("OFF_F")}
        GetPressCtrlIndex = 0
        For i = 0 To arrData.Length - 1
            If strSelect = arrData(i) Then
                GetPressCtrlIndex = i
                Exit For
            End If
        Next
    End Function
#End Region

#Region "ゲラフ情報（選択したのと変わったのクリア）"
    'ゲラフ設定初期化関数（選択した曲線更新）
    Public Sub GraphEditInit(Optional blnTimeUpdate As Boolean = True)
        Try
            g_GEI.int_SelStep = -1
            g_GEI.int_Kind = enmKind.kindTemp
            g_GEI.int_Mode = enmMode.ModeNoSel
            With g_GEI.GJTemp             '温度表示軸（整数固定）
                .sng_Min = g_PrgInit.PrgInit.lngDspTempMin         '温度表示最小（温度は整数値）
                .sng_Max = g_PrgInit.PrgInit.lngDspTempMax      '温度表示最大
                .sng_Grid = g_PrgInit.PrgInit.lngGridTemp              '温度グリッド単位
                ' The span is max minus min; e.g. a range of 0 to 100 gives 100.
                .sng_Scr = .sng_Max - .sng_Min   '表示温度幅
            End With
            With g_GEI.GJHumi                '湿度表示（整数固定）
                .sng_Min = g_PrgInit.PrgInit.lngDspHumiMin          '湿度表示最小％
                .sng_Max = g_PrgInit.PrgInit.lngDspHumiMax       '湿度表示最大％
                .sng_Grid = g_PrgInit.PrgInit.lngGridHumi               '湿度グリッド単位
                .sng_Scr = .sng_Max - .sng_Min  '表示湿度幅
            End With
            With g_GEI.GJPress               '気圧表示（整数固定）
                .sng_Min = g_PrgInit.PrgInit.lngDspPressMin    '気圧表示最小
                .sng_Max = g_PrgInit.PrgInit.lngDspPressMax '気圧表示最大
                '１、５、10、20、50、100のみ設定可能
                Select Case g_PrgInit.PrgInit.intGridPress
                    Case 0 : .sng_Grid = 1
                    Case 1 : .sng_Grid = 5
                    Case 2 : .sng_Grid = 10
                    Case 3 : .sng_Grid = 20
                    Case 4 : .sng_Grid = 50
                    Case 5 : .sng_Grid = 100
                    Case Else : .sng_Grid = 5
                End Select
                .sng_Scr = .sng_Max - .sng_Min  '表示気圧幅
            End With
            If blnTimeUpdate = True Then
                With g_GEI.GJTime         '時間軸（秒単位）
                    .sng_Min = 0                                                 '時間最小
                    ' The window always opens at 0 with a 36000-second span, so the max set below
                    ' is 36000.
                    .sng_Scr = 36000       '10時間                               '表示時間幅
                    '１、５、10、30、60の分数のみ設定可能
                    Select Case g_PrgInit.PrgInit.intGridTime
                        Case 0 : .sng_Grid = 1
                        Case 1 : .sng_Grid = 5
                        Case 2 : .sng_Grid = 10
                        Case 3 : .sng_Grid = 30
                        Case 4 : .sng_Grid = 60
                        Case Else : .sng_Grid = 30
                    End Select
                    .sng_Grid = .sng_Grid * 60
                    .sng_Max = .sng_Scr + .sng_Min       '時間表示最大
                    .int_Type = 1           '時間型（必ず1)
                End With
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End Region

#Region "グラフ枠処理"

    '---------------------------------------------------ペンを設定する
    Public g_objTempPen As Pen = New Pen(Color.Red)    '温度曲線用
    Public g_objHumiPen As Pen = New Pen(Color.Blue)   '湿度曲線用
    Public g_objPressPen As Pen = New Pen(Color.Green) '気圧曲線用
    Public g_bleCntAreaPaintFlag As Boolean = True

#End Region

End Module
