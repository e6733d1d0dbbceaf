' Builds the editable graph model from the program step table, sets the axis scales, and converts
' a mouse X position back into a time on the graph. GraphDataInit reads each row of
' g_PgmData2.str_Data and turns it into one point in each of four series in g_GD (temperature,
' humidity, pressure, wall temperature per the comments), with times that add up step by step. Its
' Get…Index helpers turn option text into list positions. GraphEditInit fills g_GEI with axis
' ranges and grids from g_PrgInit. GetSelTime needs both to have run first, because it reads
' g_GEI.GJTime, the drawing-area constants and the point times in g_GD(0).
Namespace EditCustom
Partial Module Mdl_GraphEditCustom


#Region "内部定数"
    ''' <summary>
    ''' Each undo level takes four g_GDUndo slots, one per series, so 10 levels give 10 * 4 = 40
    ''' entries.
    ''' </summary>
    Public Const mc_intMaxUndo As Integer = 10                      'UNDOバッファ数

#End Region

#Region "外部変数"
    ''' <summary>
    ''' GraphDataInit resets the undo count and flag each time it rebuilds the graph data.
    ''' </summary>
    Public g_intUndoCount As Integer
    Public g_bleUndoFlg As Boolean


    '数字設定
    Public g_GEI As g_GraphEditInit                          '情報

    'データ
    '１００＝ステップ
    '０～１６＝種別　1～16:タイムシグナル
    Public g_GD(3) As g_GraphDate
    ''' <summary>
    ''' This declares indexes 0..40; GraphDataInit later re-creates it with 0..39.
    ''' </summary>
    Public g_GDUndo(mc_intMaxUndo * 4) As g_GraphDate
    Public g_GDNow As g_GraphDateItem
#End Region


#Region "内部定数"
    Public Const gc_intTimeH_Max = 500              '時間の最大 X桁（時間まで）

    'DrawString
    Public Const gc_intDrawStringWidth = 95         '幅

    '除湿START 2011-12-02(G)
    Public Const gc_HumiNothingSize = 10
    '除湿END   2011-12-02(G)

#End Region

#Region "グラフカーソル色設定"
    '２４暫定
    Public g_objTempPen As New Pen(Color.Red)
    ''' <summary>
    ''' Cursor pens: one colour each for the four series.
    ''' </summary>
    Public g_objHumiPen As New Pen(Color.Blue)
    Public g_objPressPen As New Pen(Color.LimeGreen)
    Public g_objWallTempPen As New Pen(Color.Chocolate)
#End Region

Public gc_sngGA_Top As Single = 20                       '描画エリアTop（PictureBoxの原点１X座標+ｵﾌｾｯﾄ（暫定））
''' <summary>
''' GetSelTime treats pixel X = gc_sngGA_Left as the time-axis minimum and Left + Width as minimum
''' plus span, so changing these shifts or stretches the click-to-time mapping.
''' </summary>
Public gc_sngGA_Left As Single = 50                      '描画エリアX=Top_２５（暫定）
Public gc_sngGA_Height As Single = 300                   '描画エリア高さ２６０
Public gc_sngGA_Width As Single = 730                    '描画エリア幅７２０

'Ver1.5.2.5 START 2020/08/07
Public g_bleCntAreaPaintFlag As Boolean = True
'Ver1.5.2.5 END 2020/08/07


#Region "グラフ描画データ作成"
    '======================================================================
    '
    '[機能]  データをペイント部にわたすデータを作成・グラフデータ初期化
    '
    '[引数]  なし
    '
    '[戻値]  なし
    '
    '[機能説明]
    '
    '[備考]
    '
    '======================================================================
    Public Sub GraphDataInit()
        Dim i As Integer            'カウンタ_____________________________________
        Dim j As Integer            'カウンタ_____________________________________

        Dim intDataCount As Integer 'データ数_________________________________
        Dim sngNowTime As Single    '現在の時間_________________________________

        Dim lngWork() As String
        Dim strTimeWork As String
        Dim sngTimeWork As Single
        Dim strWork() As String
        Dim strRef As String
        Dim bleNot As Boolean       'コメントあるか_________________________________
        Dim intSoak As Integer       '加湿ON_OFF_________________________________
        Dim intKeep As Integer       'キープタイム_________________________________
        Dim intSample As Integer    'サンプリング_________________________________
        Dim intPause As Integer     'ポーズ_________________________________
        Dim intWind As Integer      '風量_________________________________
        Dim intTS(16) As Integer    'タイムシグナルデータ___________________________
        Dim bleNotDataFlag As Boolean

        'Ver1.1.7.0 START 2016/06/23
        Dim lngFanWork As Integer
        'Ver1.1.7.0 END 2016/06/23

        bleNotDataFlag = False
        Try
            lngFanWork = g_PrgInit.PrgInit.lngType

            '初期化
            g_GD(0).intCnt = -1      '温度データ数
            ' A count of -1 marks a series with no points. It stays -1 when the step table is
            ' empty, because the sub exits before setting it to 0.
            g_GD(1).intCnt = -1      '湿度データ数
            g_GD(2).intCnt = -1     '気圧データ数
            g_GD(3).intCnt = -1  '壁温度データ数

            'データを設定する前にデータ数を設定しておく
            g_GD(0).GDI = New g_GraphDateItem(99) {}
            ' Entries 0..99: entry 0 is the time-zero start point and 1..99 hold one point per
            ' step.
            g_GD(1).GDI = New g_GraphDateItem(99) {}
            g_GD(2).GDI = New g_GraphDateItem(99) {}
            g_GD(3).GDI = New g_GraphDateItem(99) {}

            ' The loop starts at 1, so entry 0 gets no time-signal array here. Each listed number
            ' in strTS from 1 to 16 is pre-marked as 2 in all four series.
            For i = 1 To 99
                g_GD(0).GDI(i).intTS = New Integer(16) {}
                g_GD(1).GDI(i).intTS = New Integer(16) {}
                g_GD(2).GDI(i).intTS = New Integer(16) {}
                g_GD(3).GDI(i).intTS = New Integer(16) {}

                lngWork = g_PrgInit.PrgInit.strTS.Split(",")
                For j = 0 To lngWork.Length - 1
                    If IsNumeric(lngWork(j)) Then
                        ' The text items are converted implicitly for the comparison and for use
                        ' as an array index.
                        If lngWork(j) >= 1 AndAlso lngWork(j) <= 16 Then
                            g_GD(0).GDI(i).intTS(lngWork(j)) = 2
                            g_GD(1).GDI(i).intTS(lngWork(j)) = 2
                            g_GD(2).GDI(i).intTS(lngWork(j)) = 2
                            g_GD(3).GDI(i).intTS(lngWork(j)) = 2
                        End If
                    End If
                Next j
            Next i

            'アンドゥ初期化
            g_intUndoCount = 0
            ' Together with the count above, this discards undo state from any earlier data.
            g_bleUndoFlg = False

            intDataCount = 0
            ' Scans down from row 99 to the last row with a non-empty column 1. Blank rows before
            ' it are still processed. Example: rows 1..5 filled and 6..99 blank give intDataCount
            ' = 5.
            For i = 99 To 1 Step -1                     '99 -> 1
                If g_PgmData2.str_Data(i, 1) <> "" Then
                    intDataCount = i
                    Exit For
                End If
            Next i

            ' An empty table leaves the counts at -1, and the undo buffer is not re-created.
            If intDataCount < 1 Then Exit Sub

            '各データ数設定
            g_GD(0).intCnt = 0   '温度データ数
            g_GD(1).intCnt = 0   '湿度データ数
            g_GD(2).intCnt = 0  '気圧データ数
            g_GD(3).intCnt = 0  '壁温度データ数

            '初期データ設定
            For j = 1 To intDataCount
                '全てのタイムシグナルのOFF
                For i = 0 To intTS.Length - 1
                    ' intTS is reused for every row, so it is cleared before that row's signals
                    ' are read.
                    intTS(i) = 0
                Next i

                '鉛直盤データ設定
                strTimeWork = g_PgmData2.str_Data(j, 7)
                ' sngTimeWork is the step duration in seconds. It is 0 when pressure is enabled
                ' and column 5 is INERT. Otherwise column 7 is read as hours:MM:SS, where the hour
                ' field has as many digits as lngTimeMax_Hour. Example: with a 3-digit maximum,
                ' "012:30:15" gives 12*3600 + 30*60 + 15 = 45015.
                If g_PrgInit.PrgInit.lngPress = 1 AndAlso g_PgmData2.str_Data(j, 5) = rm.GetString("INERT") Then
                    sngTimeWork = 0
                Else
                    'Ver1.5.4.2 START 2020/09/01
                    If strTimeWork <> "" And strTimeWork <> "0:00:00" And _
                        strTimeWork <> "00:00:00" And strTimeWork <> "000:00:00" And _
                        strTimeWork <> "0000:00:00" Then
                        'Ver1.5.2.4 START 2020/07/10
                        sngTimeWork = CSng( _
                         CDbl(strTimeWork.Substring(0, g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString.Length)) * 3600 + _
                         CDbl(strTimeWork.Substring(g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2)) * 60 + _
                         CDbl(strTimeWork.Substring(g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2)))
                        'Ver1.5.2.4 END 2020/07/10
                    Else
                        ' A blank or all-zero time gives a zero duration, so the point sits at the
                        ' same time as the previous one.
                        sngTimeWork = 0
                    End If
                    'Ver1.5.4.2 END 2020/09/01
                End If
                '雰囲気
                If g_PgmData2.str_Data(j, 22) = "" Then
                    ' An empty atmosphere cell defaults to the AUTO_F text.
                    strRef = rm.GetString("AUTO_F")
                Else
                    strRef = g_PgmData2.str_Data(j, 22)
                End If
                '加湿

                'Ver1.5.6.0 START 2021/02/08
                intSoak = GetSoakOnOffIndex(g_PgmData2.str_Data(j, 19))
                'Ver1.5.6.0 END 2021/02/08

                'サンプリング
                intSample = GetOnOffIndex(g_PgmData2.str_Data(j, 8))
                'ポーズ
                intPause = GetOnOffIndex(g_PgmData2.str_Data(j, 20))
                '風量
                intWind = GetWindIndex(g_PgmData2.str_Data(j, 21))

                'タイムシグナル設定
                'ON
                If g_PgmData2.str_Data(j, 27) <> "" Then
                    ' Column 27 is a comma list of ON signals: each numeric item sets that index
                    ' to 1. The first non-numeric item instead sets index 0 to 1 and stops the
                    ' scan. Example: "3,5" sets indexes 3 and 5.
                    strWork = g_PgmData2.str_Data(j, 27).Split(",")
                    For i = 0 To strWork.Length - 1
                        If IsNumeric(strWork(i)) = False Then
                            intTS(0) = 1
                            Exit For
                        End If
                        intTS(strWork(i)) = 1
                    Next i
                End If

                'Sample
                If g_PgmData2.str_Data(j, 28) <> "" Then
                    ' Sample signals from column 28 are written after ON, so an index listed in
                    ' both columns ends as 2.
                    strWork = g_PgmData2.str_Data(j, 28).Split(",")
                    For i = 0 To strWork.Length - 1
                        If IsNumeric(strWork(i)) Then
                            intTS(strWork(i)) = 2
                        End If
                    Next i
                End If

                'キープタイム
                If g_PgmData2.str_Data(j, 27) = "" AndAlso _
                    g_PgmData2.str_Data(j, 28) = "" AndAlso _
                    g_PrgInit.PrgInit.strTS <> "" AndAlso g_PrgInit.PrgInit.strTS <> rm.GetString("OFF_F") Then
                    ' The default strTS signals apply only when the row has no ON or Sample
                    ' entries and strTS is neither empty nor OFF_F. Here index 0 is also accepted.
                    strWork = g_PrgInit.PrgInit.strTS.Split(",")
                    For i = 0 To strWork.Length - 1
                        If IsNumeric(strWork(i)) AndAlso CDbl(strWork(i)) >= 0 AndAlso CDbl(strWork(i)) <= 16 Then
                            intTS(strWork(i)) = 2
                        End If
                    Next i
                End If
                ' Every row adds one point to each of the four series, so their counts stay equal.
                For i = 0 To 3      '温度・湿度・気圧・壁温度データ
                    '温度データ
                    g_GD(i).intCnt = g_GD(i).intCnt + 1

                    ' The point's time is the previous point's time plus this row's duration.
                    ' Example: durations 600 and 1200 give times 600 and 1800.
                    With g_GD(i).GDI(g_GD(i).intCnt)
                        ' Columns 1..4 hold the values of the four series in order. Non-numeric
                        ' text becomes 0.
                        If IsNumeric(g_PgmData2.str_Data(j, i + 1)) Then    '鉛直盤データ
                            .sngData = CSng(g_PgmData2.str_Data(j, i + 1))
                        Else
                            '数値でない
                            .sngData = CSng(0)
                        End If

                        '前データ＋今データ
                        .sngTime = sngTimeWork + g_GD(i).GDI(g_GD(i).intCnt - 1).sngTime

                        'コメントエンド
                        'Ver1.5.0.2 START 2018/10/26
                        If i = 1 AndAlso g_PrgInit.PrgInit.lngHumi = 1 AndAlso g_GD(1).GDI(g_GD(1).intCnt).bleNot Then   '前データが☆
                            'Ver1.5.0.2 END 2018/10/26
                            .bleIncl = Not (g_PgmData2.str_Data(j, i + gc_intDrawStringHeigh) = rm.GetString("ON_F"))
                            .bleNot = True

                            'Ver2.0.0.0_001 START 2023/08/22 For 下枠センサ
                        ElseIf i = 2 AndAlso g_PrgInit.PrgInit.lngPress = 1 AndAlso g_GD(2).GDI(g_GD(2).intCnt).bleNot Then   '前データが☆

                            ' Pressure reads its inclusion flag from column 16 (2 + 14) and wall
                            ' temperature from column 17. The normal branch uses column 11 for
                            ' temperature and i + 12 for the others (13, 14, 15). bleIncl is True
                            ' whenever that cell is not ON_F.
                            .bleIncl = Not (g_PgmData2.str_Data(j, i + 14) = rm.GetString("ON_F"))
                            .bleNot = True
                            'Ver2.0.0.0_001 END 2023/08/22

                            'Ver1.5.6.0 START 2021/02/05

                        ElseIf i = 3 AndAlso g_PrgInit.PrgInit.lngWallTemp = 1 AndAlso g_GD(3).GDI(g_GD(3).intCnt).bleNot Then   '前データが☆

                            .bleIncl = Not (g_PgmData2.str_Data(j, i + 14) = rm.GetString("ON_F"))
                            .bleNot = True
                            'Ver1.5.6.0 END 2021/02/05
                        Else
                            '通常
                            .bleIncl = Not (g_PgmData2.str_Data(j, If(i = 0, 11, i + 12)) = rm.GetString("ON_F"))

                            'Ver1.5.3.1 START 2020/08/20
                            .bleNot = (g_PgmData2.str_Data(j, i + 1) = rm.getstring("NAS")) Or (g_PgmData2.str_Data(j, i + 1) = "")
                            'Ver1.5.3.1 END 2020/08/20
                        End If

                        ' The normal branch marks a point bleNot when its value is NAS or blank.
                        ' Any such point makes SumDataNot run once after all rows are built.
                        If .bleNot And bleNotDataFlag = False Then
                            bleNotDataFlag = True
                        End If

                        ' These row-level settings are copied unchanged into each of the four
                        ' series.
                        .strRef = strRef        '雰囲気
                        .intSoak = intSoak      '加湿
                        .intSample = intSample  'サンプリング

                        'Ver1.5.8.0 START 2022/01/19
                        If IsNumeric(g_PgmData2.str_Data(j, 9)) = True Then
                            ' Upper deviation from column 9 is clamped to 0..50, and non-numeric
                            ' text gives 10. Example: 75 becomes 50, and -3 becomes 0.
                            If CSng(g_PgmData2.str_Data(j, 9)) > 50 Then
                                .sngDevMax = 50
                            Else
                                If CSng(g_PgmData2.str_Data(j, 9)) < 0 Then
                                    .sngDevMax = 0
                                Else
                                    .sngDevMax = CSng(g_PgmData2.str_Data(j, 9))    '上偏差
                                End If
                            End If
                        Else
                            .sngDevMax = 10  '上偏差
                        End If

                        'Ver1.5.8.0 END 2022/01/19
                        '下偏差
                        'Ver1.5.8.0 START 2022/01/19
                        If IsNumeric(g_PgmData2.str_Data(j, 10)) Then
                            ' Lower deviation from column 10 is clamped to -50..0, and non-numeric
                            ' text gives -10. Example: 5 becomes 0, and -80 becomes -50.
                            If (CSng(g_PgmData2.str_Data(j, 10))) > 0 Then
                                .sngDevMin = 0
                            Else
                                If CSng(g_PgmData2.str_Data(j, 10)) < -50 Then
                                    .sngDevMin = -50
                                Else
                                    .sngDevMin = CSng(g_PgmData2.str_Data(j, 10))
                                End If
                            End If
                            'Ver1.5.8.0 END 2022/01/19
                        Else
                            .sngDevMin = -10
                        End If

                        .intPause = intPause    'ポーズ
                        .intWind = intWind      '風量

                        ' Copies element by element into the point's own array, so later changes
                        ' to the shared intTS do not reach stored points.
                        For k As Integer = 0 To 16
                            .intTS(k) = intTS(k)    'タイムシグナル
                        Next
                    End With
                Next
            Next

            '３##追加（0)    ２月２２日
            '温度時間０は1と同じ
            g_GD(0).GDI(0).sngData = g_GD(0).GDI(1).sngData
            ' Each series' time-zero point takes the value of its first step and is marked as
            ' having data, so the line starts level from time 0.
            g_GD(0).GDI(0).bleNot = False

            '湿度時間０は1と同じ
            g_GD(1).GDI(0).sngData = g_GD(1).GDI(1).sngData
            g_GD(1).GDI(0).bleNot = False
            '気圧時間０は1と同じ
            g_GD(2).GDI(0).sngData = g_GD(2).GDI(1).sngData
            g_GD(2).GDI(0).bleNot = False


            '壁温度時間０は1と同じ
            g_GD(3).GDI(0).sngData = g_GD(3).GDI(1).sngData
            g_GD(3).GDI(0).bleNot = False

            'Ver1.5.6.1 Start
            If bleNotDataFlag = True Then
                Call SumDataNot()
            End If
            'Ver1.5.6.1 End

            g_intUndoCount = 0
            ' Re-creating the undo buffer with 40 empty entries (0..39) drops every stored undo
            ' level.
            ReDim g_GDUndo(mc_intMaxUndo * 4 - 1)
        Catch ex As Exception
            ' On any exception the error text is shown, and g_GD may be left partly filled.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the position of the text in {"", ON_F, OFF_F}: blank gives 0, ON_F gives 1, OFF_F
    ''' gives 2. Any other text also gives 0.
    ''' </summary>
    Private Function GetOnOffIndex(ByVal strSelect As String) As Integer
        Dim lngSelectIndex As Integer
        Dim strArray() = New String() {"", rm.GetString("ON_F"), rm.GetString("OFF_F")}

        GetOnOffIndex = 0
        lngSelectIndex = 0
        For Idx As Long = 0 To strArray.Length - 1
            If strSelect = strArray(Idx) Then
                lngSelectIndex = Idx
                Exit For
            End If
        Next
        GetOnOffIndex = lngSelectIndex
    End Function
    'Ver1.5.6.0 START 2021/02/08
    Private Function GetSoakOnOffIndex(ByVal strSelect As String) As Integer
        Dim lngSelectIndex As Integer
        '2022/04/08 Ver1.5.8.0 START

        If g_PrgInit.PrgInit.lngPrgDataType = 1 OrElse g_PrgInit.PrgInit.lngProdTempMon = 0 Then
            ' When lngPrgDataType is 1 or lngProdTempMon is 0, the plain on/off list is used,
            ' where OFF_F maps to 2. Otherwise the four-entry list below applies: ON_AIR 1,
            ' ON_SAMPLE 2, OFF_F 3.
            GetSoakOnOffIndex = GetOnOffIndex(strSelect)

        Else

            Dim strArray() = New String() {"", rm.GetString("ON_AIR"), rm.GetString("ON_SAMPLE"), rm.GetString("OFF_F")}

            GetSoakOnOffIndex = 0
            lngSelectIndex = 0
            For Idx As Long = 0 To strArray.Length - 1
                If strSelect = strArray(Idx) Then
                    lngSelectIndex = Idx
                    Exit For
                End If
            Next
            GetSoakOnOffIndex = lngSelectIndex

        End If

    End Function
    'Ver1.5.6.0 END 2021/02/08
    'Ver1.5.8.0 END 2022/14/08
    Private Function GetWindIndex(ByVal strSelect As String) As Integer
        ' The list is blank followed by the numbers lngWindMin..lngWindMax as text, and it grows
        ' by one slot per value. Trim removes the leading space Str adds. Example: min 0, max 10
        ' gives "3" index 4. Text outside the range gives 0.
        Dim lngSelectIndex As Integer
        Dim strArray() = New String() {""}
        For intPcnt As Integer = g_PgmData2.HedDBInf.lngWindMin To g_PgmData2.HedDBInf.lngWindMax
            ReDim Preserve strArray(strArray.Length)
            strArray(strArray.Length - 1) = Trim(Str(intPcnt))
        Next

        GetWindIndex = 0
        lngSelectIndex = 0
        For Idx As Long = 0 To strArray.Length - 1
            If strSelect = strArray(Idx) Then
                lngSelectIndex = Idx
                Exit For
            End If
        Next
        GetWindIndex = lngSelectIndex
    End Function
    Private Function GetHeaterIndex(ByVal strSelect As String) As Integer
        ' Same scheme as the wind lookup, using the heater bounds: blank is 0 and each number from
        ' the minimum upward follows in order.
        Dim lngSelectIndex As Integer
        Dim strArray() = New String() {""}
        For intPcnt As Integer = g_PgmData2.HedDBInf.lngHeaterMin To g_PgmData2.HedDBInf.lngHeaterMax
            ReDim Preserve strArray(strArray.Length)
            strArray(strArray.Length - 1) = Trim(Str(intPcnt))
        Next

        GetHeaterIndex = 0
        lngSelectIndex = 0
        For Idx As Long = 0 To strArray.Length - 1
            If strSelect = strArray(Idx) Then
                lngSelectIndex = Idx
                Exit For
            End If
        Next
        GetHeaterIndex = lngSelectIndex
    End Function
    Private Function GetAutoIndex(ByVal strSelect As String, ByVal intDataMin As Integer, ByVal intDataMax As Integer) As Integer
        ' The list is blank, then AUTO_F, then the numbers intDataMin..intDataMax, with 0 shown as
        ' OFF_F. Example: min 0, max 3 gives AUTO_F 1, OFF_F 2, "1" 3, "3" 5. Unknown text gives
        ' 0.
        Dim lngSelectIndex As Integer
        Dim strArray() = New String() {"", rm.GetString("AUTO_F")}
        For intPcnt As Integer = intDataMin To intDataMax
            ReDim Preserve strArray(strArray.Length)
            If intPcnt = 0 Then
                strArray(strArray.Length - 1) = rm.GetString("OFF_F")
            Else
                strArray(strArray.Length - 1) = Trim(Str(intPcnt))
            End If
        Next

        GetAutoIndex = 0
        lngSelectIndex = 0
        For Idx As Long = 0 To strArray.Length - 1
            If strSelect = strArray(Idx) Then
                lngSelectIndex = Idx
                Exit For
            End If
        Next
        GetAutoIndex = lngSelectIndex
    End Function
    Private Function GetPressCtrlIndex(ByVal strSelect As String) As Integer
        ' Positions are blank 0, USUALCTRL 1, VACUUMING 2, AIREXPOSURE 3, INERT 4, OFF_F 5.
        ' Unmatched text gives 0.
        Dim lngSelectIndex As Integer
        Dim strArray() = New String() {"", rm.GetString("USUALCTRL"), rm.GetString("VACUUMING"), rm.GetString("AIREXPOSURE"), rm.GetString("INERT"), rm.GetString("OFF_F")}

        GetPressCtrlIndex = 0
        lngSelectIndex = 0
        For Idx As Long = 0 To strArray.Length - 1
            If strSelect = strArray(Idx) Then
                lngSelectIndex = Idx
                Exit For
            End If
        Next
        GetPressCtrlIndex = lngSelectIndex
    End Function
#End Region

    '======================================================================
    '
    '[機能]  グラフの設定初期化
    '
    '[引数]  blnTimeUpdate
    '
    '[戻値]  なし
    '
    '[機能説明]
    '
    '[備考]
    '
    '======================================================================
    Public Sub GraphEditInit(Optional ByVal blnTimeUpdate As Boolean = True)
        Try
            ' Starts with no step selected, temperature as the edited series, and no edit mode.
            g_GEI.int_SelStep = -1                  '選択ステップ
            g_GEI.int_Kind = enmKind.kindTemp       '編集中種別
            g_GEI.int_Mode = enmMode.ModeNoSel      '編集モード
            '温度
            With g_GEI.GJTemp
                .sng_Min = g_PrgInit.PrgInit.lngDspTempMin
                .sng_Max = g_PrgInit.PrgInit.lngDspTempMax
                .sng_Grid = g_PrgInit.PrgInit.lngGridTemp
                ' sng_Scr is the visible span of the axis, Max minus Min.
                .sng_Scr = .sng_Max - .sng_Min
            End With
            '湿度
            With g_GEI.GJHumi
                .sng_Min = g_PrgInit.PrgInit.lngDspHumiMin
                .sng_Max = g_PrgInit.PrgInit.lngDspHumiMax
                .sng_Grid = g_PrgInit.PrgInit.lngGridHumi
                .sng_Scr = .sng_Max - .sng_Min
            End With
            '気圧
            With g_GEI.GJPress
                ' The pressure bounds are widened to whole numbers. Example: 0.4 and 101.3 become
                ' 0 and 102, giving a span of 102.
                .sng_Min = Math.Floor(g_PrgInit.PrgInit.lngDspPressMin)
                .sng_Max = Math.Ceiling(g_PrgInit.PrgInit.lngDspPressMax)

                Select Case g_PrgInit.PrgInit.intGridPress
                    Case 1 To 10
                        ' Grid values from 1 to 10 are kept; anything else falls back to 5.
                        .sng_Grid = g_PrgInit.PrgInit.intGridPress
                    Case Else
                        .sng_Grid = 5
                End Select

                .sng_Scr = .sng_Max - .sng_Min
            End With
            '時間
            If blnTimeUpdate Then
                ' Passing False leaves the whole time axis as it was.
                With g_GEI.GJTime
                    .sng_Min = 0
                    ' The span is fixed at 36000 seconds, which is ten hours.
                    .sng_Scr = 36000    '時間は固定

                    ' Codes 0..4 select 1, 5, 10, 30 or 60 minutes, and any other code selects 30.
                    ' The result is then converted to seconds. Example: code 2 gives 600.
                    Select Case g_PrgInit.PrgInit.intGridTime
                        Case 0
                            .sng_Grid = 1
                        Case 1
                            .sng_Grid = 5
                        Case 2
                            .sng_Grid = 10
                        Case 3
                            .sng_Grid = 30
                        Case 4                  '2020.02.06 add Start
                            .sng_Grid = 60
                        Case Else
                            .sng_Grid = 30
                    End Select
                    .sng_Grid = .sng_Grid * 60
                    ' Max is derived from Min plus the span, so it is 36000 when Min is 0.
                    .sng_Max = .sng_Scr + .sng_Min
                    .int_Type = 1

                End With
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    '======================================================================
    '
    '[機能]  X座標からの時間設定取得
    '
    '[引数]  intX As Long
    '
    '[戻値]  Single
    '
    '[機能説明]
    '
    '[備考]
    '
    '======================================================================
    Public Function GetSelTime(ByVal intX As Long, Optional ByVal lngStep_Prev As Long = -1) As Single
        Dim wDbl As Single
        Dim wBase As Single
        Dim lngCnt As Long

        GetSelTime = 0
        wBase = 0
        ' Maps pixel X linearly onto the time axis. Example: Min 0, span 36000, x = 415 gives (415
        ' - 50) / 730 * 36000 = 18000 seconds.
        wDbl = g_GEI.GJTime.sng_Min + ((intX - gc_sngGA_Left) / gc_sngGA_Width * g_GEI.GJTime.sng_Scr)


        ' Only runs when there is at least one step. It scans back to the last point whose time is
        ' at or before the raw time. If none is found, lngCnt ends at -1.
        If g_GD(0).intCnt > 0 Then
            For lngCnt = g_GD(0).intCnt To 0 Step -1
                If wDbl >= g_GD(0).GDI(lngCnt).sngTime Then
                    Exit For   '2021/06/24V1.5.5.6
                End If
            Next

            '１つ前のステップデータカーソルが指している場所より前nはそこ＞＞１００点
            If lngStep_Prev >= 0 Then
                ' A caller-supplied previous step overrides the point found by the scan as the
                ' snapping base.
                lngCnt = lngStep_Prev
            End If

            '0は取らない
            If lngCnt > 0 Then
                ' Index 0 or -1 leaves the base at 0, so snapping is then measured from time zero.
                wBase = g_GD(0).GDI(lngCnt).sngTime
            End If

        End If
        wDbl = wDbl - wBase

        'グリッド設定
        If g_GEI.GJTime.sng_Grid > 0 Then
            ' Rounds to the nearest grid step measured from the base rather than from zero.
            ' Example: grid 600, base 1000, raw 2350 gives offset 1350, rounded to 1200, result
            ' 2200. A grid of 0 or less skips snapping.
            wDbl = Int((wDbl + (g_GEI.GJTime.sng_Grid / 2)) / g_GEI.GJTime.sng_Grid) * g_GEI.GJTime.sng_Grid
        End If

        wDbl = wDbl + wBase

        GetSelTime = wDbl
    End Function

End Module
End Namespace
