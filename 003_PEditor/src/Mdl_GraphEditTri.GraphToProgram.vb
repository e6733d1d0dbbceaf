' Turns three graph series into the rows of a program table. g_GD(0), g_GD(1) and g_GD(2) are read
' as temperature, humidity and pressure, and the rows are written to g_PgmData3.str_Data.
' GraphtoPrg drives the conversion: it resets g_GDNow and advances one cursor per series with
' NextStep. For each row, SetNowData loads the current temperature point's attributes into the
' shared g_GDNow, and WriteData then formats that row from g_GDNow and the three cursors.
' WriteData remembers the previous row's time between calls, so rows must be written in order
' starting at row 1. SumDataNot fills the values of points flagged bleNot with GetFromToBol's
' help, and LimitCutSngData clamps a value to the configured limits.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Namespace EditTri
Partial Module Mdl_GraphEditTri

#Region "GraphトPrg"
    ''' <summary>
    ''' データを実行データへ入れる
    ''' </summary>
    ''' <param name="typGData">ｸﾞﾗﾌﾃﾞｰﾀ</param>
    ''' <remarks></remarks>
    Private Sub SetNowData(ByVal typGData As g_GraphDateItem)
        ' WriteData reads the attributes of the next row from g_GDNow, and this method fills them
        ' in. If any step throws, a message box is shown and the fields after the failing one keep
        ' their earlier values.
        Try
            If typGData.sngTime <> g_GDNow.sngTime Then
                g_GDNow.sngTime = typGData.sngTime
            End If
            g_GDNow.cngRate = typGData.cngRate
            ' A missing reference falls back to the AUTO_F resource string, so column 22 is never
            ' written as Nothing.
            If typGData.strRef IsNot Nothing Then
                g_GDNow.strRef = typGData.strRef
            Else
                g_GDNow.strRef = rm.getString("AUTO_F")
            End If
            g_GDNow.intSoak = typGData.intSoak
            g_GDNow.intSample = typGData.intSample
            g_GDNow.sngDevMax = typGData.sngDevMax
            g_GDNow.sngDevMin = typGData.sngDevMin
            g_GDNow.intPause = typGData.intPause
            g_GDNow.intWind = typGData.intWind
            g_GDNow.intHeater = typGData.intHeater
            g_GDNow.intDehu = typGData.intDehu
            g_GDNow.intSubHu = typGData.intSubHu
            g_GDNow.intAutoDrain = typGData.intAutoDrain
            ' The source array needs at least 17 entries. A shorter one throws at the first
            ' missing index, and the pressure, vent and inert fields below are then left
            ' unchanged.
            If typGData.intTS IsNot Nothing Then
                Dim r As Integer
                For r = 0 To 16
                    g_GDNow.intTS(r) = typGData.intTS(r) '運転
                    ' Entry 0 is first copied and then cleared whenever any of entries 1 to 16 is
                    ' nonzero. WriteData writes the numbered lists only when entry 0 is 0. For
                    ' example, source {1,0,2,0,...} ends as {0,0,2,0,...}.
                    If typGData.intTS(r) <> 0 And r <> 0 Then
                        g_GDNow.intTS(0) = 0 '排他
                    End If
                Next r
            Else
                ' With no source array, the row gets a fresh array of 17 zeros, so no run or stop
                ' numbers are listed.
                ReDim g_GDNow.intTS(16)
            End If
            g_GDNow.intPressCtrl = typGData.intPressCtrl
            g_GDNow.intVent = typGData.intVent
            g_GDNow.intInertCnt = typGData.intInertCnt
            g_GDNow.intInertMax = typGData.intInertMax
            g_GDNow.intInertMin = typGData.intInertMin
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' 直線を定義する
    ''' </summary>
    ''' <param name="sngTime1">通過する時間1</param>
    ''' <param name="sngData1">通過する値1</param>
    ''' <param name="sngTime2">通過する時間2</param>
    ''' <param name="sngData2">通過する値2</param>
    ''' <param name="sngTime">求める時間</param>
    ''' <returns>求める時間の時の値</returns>
    ''' <remarks></remarks>
    Private Function LineTimeData(ByVal sngTime1 As Single, ByVal sngData1 As Single, ByVal sngTime2 As Single, ByVal sngData2 As Single, ByVal sngTime As Single) As Single
        ' Straight-line interpolation through the two points. Equal times, equal values or a
        ' request at sngTime1 return sngData1. Example: (0,10) and (100,30) at time 50 gives 10 +
        ' (-20 × (50 / -100)) = 20.
        If sngTime1 = sngTime2 Or sngData1 = sngData2 Or sngTime1 = sngTime Then
            LineTimeData = sngData1
        Else
            '変化率変化後
            LineTimeData = sngData1 + ((sngData1 - sngData2) * ((sngTime - sngTime1) / (sngTime1 - sngTime2)))
        End If
    End Function
    ''' <summary>
    ''' グラフからプログラムへ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GraphtoPrg()
        ' The number of rows written is the largest intCnt among the three series, capped at 99.
        ' If all three counts are 0, no row is written. Any exception ends the conversion with a
        ' message box.
        Try

            Dim intTSCnt As Integer = 0     'ﾁｪｯｸ用　
            Dim intHSCnt As Integer = 0     'ﾁｪｯｸ用
            Dim bleTSStep As Boolean        '終り
            Dim bleHSStep As Boolean        '終り
            Dim blePSStep As Boolean        '終り
            Dim intPSCnt As Integer = 0     'ﾁｪｯｸ用
            Dim intPgmStep As Integer = -1  'ﾌﾟﾛｸﾞﾗﾑ行

            ' Defaults for the first row. SetNowData overwrites most of these from each
            ' temperature point before its row is written.
            g_GDNow.sngData = 0 'ﾃﾞｰﾀ
            g_GDNow.sngTime = 0 '経過時間
            g_GDNow.cngRate = 0 'ｸﾞﾗﾌの変化率
            '------初期値設定用
            g_GDNow.strRef = rm.getString("AUTO_F")
            g_GDNow.intSoak = 0
            g_GDNow.intSample = 0
            g_GDNow.sngDevMax = +10
            g_GDNow.sngDevMin = -10
            g_GDNow.intPause = 0
            g_GDNow.intWind = 0
            g_GDNow.intHeater = 0
            g_GDNow.intDehu = 0
            g_GDNow.intSubHu = 0
            g_GDNow.intAutoDrain = 0
            ReDim g_GDNow.intTS(16)
            g_GDNow.intPressCtrl = 0
            g_GDNow.intVent = 0
            g_GDNow.intInertCnt = 1
            g_GDNow.intInertMax = 0
            g_GDNow.intInertMin = 0
            '------初期値設定用
            '最大行数
            intTSCnt = 0
            ' Priming moves a cursor from 0 to 1 when its series has at least one point. A series
            ' with intCnt 0 stays at index 0 and reports itself finished at once.
            bleTSStep = NextStep(g_GD(0).intCnt, intTSCnt)
            '
            intHSCnt = 0
            bleHSStep = NextStep(g_GD(1).intCnt, intHSCnt)
            '
            intPSCnt = 0
            blePSStep = NextStep(g_GD(2).intCnt, intPSCnt)

            '１行目
            ReDim g_PgmData3.str_Data(0, 28)
            ' Rows 0 to 99 and columns 0 to 28. Writing starts at row 1, and this method puts
            ' nothing in row 0.
            ReDim g_PgmData3.str_Data(99, 28)
            intPgmStep = 1
            ' The loop runs while any series still has points. A finished cursor stays at its last
            ' index, so its last point repeats in later rows. Example: counts 2, 1, 0 give rows
            ' (1,1,0) and (2,1,0).
            Do While (bleTSStep = False Or bleHSStep = False Or blePSStep = False)

                '１行追加した場合の次の値を設定　&　１行追加
                SetNowData(g_GD(0).GDI(intTSCnt))
                ' Row attributes come only from the temperature point, through SetNowData above,
                ' so that call must come before this one.
                WriteData(intTSCnt, intHSCnt, intPSCnt, intPgmStep)

                '次の行は？
                bleTSStep = NextStep(g_GD(0).intCnt, intTSCnt)
                bleHSStep = NextStep(g_GD(1).intCnt, intHSCnt)
                blePSStep = NextStep(g_GD(2).intCnt, intPSCnt)

                intPgmStep = intPgmStep + 1
                ' Points beyond row 99 are not written.
                If intPgmStep > 99 Then Exit Do
            Loop

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' 行は終了？　処理開始：1(NOT 0)
    ''' </summary>
    ''' <param name="intCnt">この行数まで処理する</param>
    ''' <param name="intStep"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function NextStep(ByVal intCnt As Integer, ByRef intStep As Integer) As Boolean
        ' Advances intStep and returns False while intStep is below intCnt. Otherwise it returns
        ' True and leaves intStep unchanged. Example: intCnt 2 moves intStep 1→2 (False), then
        ' stays at 2 (True).
        If intCnt > intStep Then
            'まだOK
            intStep = intStep + 1
            NextStep = False
        Else
            'もうだめ
            NextStep = True
        End If
    End Function
    ''' <summary>
    ''' 行を書き込む
    ''' </summary>
    ''' <param name="intTS">温度位置　１行目は0</param>
    ''' <param name="intHS">湿度位置</param>
    ''' <param name="intPS">圧力位置</param>
    ''' <param name="intStep">書き込む場所（行）</param>
    ''' <remarks></remarks>
    Private Sub WriteData(ByVal intTS As Integer, _
                          ByVal intHS As Integer, _
                          ByVal intPS As Integer, _
                          ByVal intStep As Integer)
        ' Holds the previous row's graph time between calls. Row 1 does not read it, so a value
        ' left from an earlier conversion does not affect the first row.
        Static l_WF_CMBTIME_Past As Single
        Static TSStep() As Integer
        Try
            Dim q As Integer
            Dim strTS As String = ""
            Dim strHS As String = ""
            Dim strPS As String = ""
            Dim strRec As String

            Dim strOn As String = rm.getString("ON_F")
            Dim strOff As String = rm.getString("OFF_F")
            Dim strNas As String = rm.getString("NAS")
            ' Index 0 and index 2 both give the OFF text and index 1 gives ON. A setting above 2
            ' throws and skips the rest of the row.
            Dim str_OnOff() As String = {strOff, strOn, strOff}
            Dim str_Wind() As String
            Dim str_Heater() As String
            Dim str_Dehu() As String
            Dim str_SubHu() As String

            ' Index 0 holds the maximum and indexes 1 onward count up from the minimum. Example:
            ' min 1, max 3 gives {"3","1","2","3"}, so setting 2 selects "2".
            str_Wind = {g_PgmData3.HedDBInf.lngWindMax.ToString}
            For q = g_PgmData3.HedDBInf.lngWindMin To g_PgmData3.HedDBInf.lngWindMax
                ReDim Preserve str_Wind(str_Wind.Length)
                str_Wind(str_Wind.Length - 1) = Trim(Str(q))
            Next q
            ' Index 0 repeats the minimum, and index k ≥ 1 gives min + k − 1.
            str_Heater = {g_PgmData3.HedDBInf.lngHeaterMin.ToString}
            For q = g_PgmData3.HedDBInf.lngHeaterMin To g_PgmData3.HedDBInf.lngHeaterMax
                ReDim Preserve str_Heater(str_Heater.Length)
                str_Heater(str_Heater.Length - 1) = Trim(Str(q))
            Next q
            ' Indexes 0 and 1 both give AUTO, index k ≥ 2 gives min + k − 2, and the value 0 is
            ' shown as OFF. Example: min 0, max 2 gives {AUTO, AUTO, OFF, "1", "2"}.
            str_Dehu = {rm.getString("AUTO_F"), rm.getString("AUTO_F")}
            For q = g_PgmData3.HedDBInf.lngDehuMin To g_PgmData3.HedDBInf.lngDehuMax
                ReDim Preserve str_Dehu(str_Dehu.Length)
                If q = 0 Then
                    str_Dehu(str_Dehu.Length - 1) = rm.getString("OFF_F")
                Else
                    str_Dehu(str_Dehu.Length - 1) = Trim(Str(q))
                End If
            Next q
            ' Built the same way as the dehumidifier table above.
            str_SubHu = {rm.getString("AUTO_F"), rm.getString("AUTO_F")}
            For q = g_PgmData3.HedDBInf.lngSubHuMin To g_PgmData3.HedDBInf.lngSubHuMax
                ReDim Preserve str_SubHu(str_SubHu.Length)
                If q = 0 Then
                    str_SubHu(str_SubHu.Length - 1) = rm.getString("OFF_F")
                Else
                    str_SubHu(str_SubHu.Length - 1) = Trim(Str(q))
                End If
            Next q

            strTS = ""
            strHS = ""
            'On 1 温度
            strRec = IIf(g_GD(0).GDI(intTS).bleNot = True, strNas, g_GD(0).GDI(intTS).sngData.ToString(g_PgmData3.HedDBInf.strTempFormat))
            g_PgmData3.str_Data(intStep, 1) = strRec
            'On 2 湿度
            strRec = IIf(g_GD(1).GDI(intHS).bleNot = True, strNas, g_GD(1).GDI(intHS).sngData.ToString(g_PgmData3.HedDBInf.strHumiFormat))
            g_PgmData3.str_Data(intStep, 2) = strRec
            'On 3 圧力
            strRec = IIf(g_GD(2).GDI(intPS).bleNot = True, strNas, g_GD(2).GDI(intPS).sngData.ToString(g_PgmData3.HedDBInf.strPressFormat))
            g_PgmData3.str_Data(intStep, 3) = strRec

            'ﾌﾟﾛｸﾞﾗﾑの経過時間
            If intStep = 1 Then
                ' Column 7 is the step time. Row 1 uses the absolute graph time, and later rows
                ' use the difference from the previous row. Either time is clamped to the header's
                ' limit texts when it falls outside lngTimeMin to lngTimeMax.
                If g_GDNow.sngTime > g_PgmData3.HedDBInf.lngTimeMax Then
                    g_PgmData3.str_Data(intStep, 7) = _
                        g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString & ":" & g_PgmData3.HedDBInf.lngTimeMax_Min.ToString("00") & ":" & _
                        g_PgmData3.HedDBInf.lngTimeMax_Sec.ToString("00")
                ElseIf g_GDNow.sngTime < g_PgmData3.HedDBInf.lngTimeMin Then
                    g_PgmData3.str_Data(intStep, 7) = _
                        g_PgmData3.HedDBInf.lngTimeMin_Hour.ToString(g_PgmData3.HedDBInf.strFormatMax) & ":" & g_PgmData3.HedDBInf.lngTimeMin_Min.ToString("00") & ":" & _
                        g_PgmData3.HedDBInf.lngTimeMin_Sec.ToString("00")
                Else
                    ' The result is hours:minutes, and seconds are added only when lngCngRate is
                    ' 1. Example: 3725 s gives 3725\3600 = 1 and (3725 mod 3600)\60 = 2, so the
                    ' text is "1:02", then ":05" or ":00".
                    g_PgmData3.str_Data(intStep, 7) = _
                        (CLng(g_GDNow.sngTime) \ 3600).ToString(g_PgmData3.HedDBInf.strFormatMax) & ":" & (CLng(g_GDNow.sngTime Mod 3600) \ 60).ToString("00")
                    If g_PrgInit.PrgInit.lngCngRate = 1 Then
                        g_PgmData3.str_Data(intStep, 7) = g_PgmData3.str_Data(intStep, 7) & ":" & ((g_GDNow.sngTime Mod 3600) Mod 60).ToString("00")
                    Else
                        g_PgmData3.str_Data(intStep, 7) = g_PgmData3.str_Data(intStep, 7) & ":00"
                    End If
                End If
            Else
                ' Rows after the first store the time elapsed since the previous row, not the
                ' total time.
                If g_GDNow.sngTime - l_WF_CMBTIME_Past > g_PgmData3.HedDBInf.lngTimeMax Then
                    '最大超えればどうする
                    g_PgmData3.str_Data(intStep, 7) = _
                        g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString & ":" & g_PgmData3.HedDBInf.lngTimeMax_Min.ToString("00") & ":" & _
                        g_PgmData3.HedDBInf.lngTimeMax_Sec.ToString("00")
                ElseIf g_GDNow.sngTime - l_WF_CMBTIME_Past < g_PgmData3.HedDBInf.lngTimeMin Then
                    '最小を満たさない
                    g_PgmData3.str_Data(intStep, 7) = _
                        g_PgmData3.HedDBInf.lngTimeMin_Hour.ToString(g_PgmData3.HedDBInf.strFormatMax) & ":" & g_PgmData3.HedDBInf.lngTimeMin_Min.ToString("00") & ":" & _
                        g_PgmData3.HedDBInf.lngTimeMin_Sec.ToString("00")
                Else
                    g_PgmData3.str_Data(intStep, 7) = _
                        (CLng(g_GDNow.sngTime - l_WF_CMBTIME_Past) \ 3600).ToString(g_PgmData3.HedDBInf.strFormatMax) & ":" & _
                        (CLng((g_GDNow.sngTime - l_WF_CMBTIME_Past) Mod 3600) \ 60).ToString("00")
                    If g_PrgInit.PrgInit.lngCngRate = 1 Then
                        g_PgmData3.str_Data(intStep, 7) = g_PgmData3.str_Data(intStep, 7) & ":" & _
                            (((g_GDNow.sngTime - l_WF_CMBTIME_Past) Mod 3600) Mod 60).ToString("00")
                    Else
                        g_PgmData3.str_Data(intStep, 7) = g_PgmData3.str_Data(intStep, 7) & ":00"
                    End If
                End If
            End If
            ' Saved for the next row's difference. This means rows must be written in ascending
            ' order.
            l_WF_CMBTIME_Past = g_GDNow.sngTime 'ｸﾞﾗﾌの経過時間比べ

            '運転停止
            If intTS = 0 Then
                ' A temperature cursor at 0 means no point, so the row is set to OFF and column 12
                ' is not written.
                g_PgmData3.str_Data(intStep, 11) = str_OnOff(0)
            Else
                ' A point with bleIncl set is written as OFF. Otherwise it is ON, and column 12
                ' gets the point's change rate.
                g_PgmData3.str_Data(intStep, 11) = IIf(g_GD(0).GDI(intTS).bleIncl <> 0, str_OnOff(2), str_OnOff(1))
                g_PgmData3.str_Data(intStep, 12) = g_GD(0).GDI(intTS).cngRate
                ' ON with a positive change rate becomes the ON_CR text.
                If g_PgmData3.str_Data(intStep, 11) = str_OnOff(1) Then
                    If g_GD(0).GDI(intTS).cngRate > 0 Then g_PgmData3.str_Data(intStep, 11) = rm.getString("ON_CR")
                End If
            End If
            '運転停止
            If intHS = 0 Then
                ' Humidity run state uses the same rule as temperature, written to column
                ' gc_intDrawStringHeigh.
                g_PgmData3.str_Data(intStep, gc_intDrawStringHeigh) = str_OnOff(0)
            Else
                g_PgmData3.str_Data(intStep, gc_intDrawStringHeigh) = IIf(g_GD(1).GDI(intHS).bleIncl <> 0, str_OnOff(2), str_OnOff(1))
            End If

            If intPS = 0 Then
                ' Pressure run state uses the same rule, written to column 14.
                g_PgmData3.str_Data(intStep, 14) = str_OnOff(0)
            Else
                g_PgmData3.str_Data(intStep, 14) = IIf(g_GD(2).GDI(intPS).bleIncl <> 0, str_OnOff(2), str_OnOff(1))
            End If
            '運転停止時の排他
            g_PgmData3.str_Data(intStep, 22) = g_GDNow.strRef

            ' Negative settings for soak, pause, auto-drain and vent write OFF. Otherwise the
            ' setting indexes str_OnOff.
            If g_GDNow.intSoak <= -1 Then
                g_PgmData3.str_Data(intStep, 19) = str_OnOff(0)
            Else
                g_PgmData3.str_Data(intStep, 19) = str_OnOff(g_GDNow.intSoak)
            End If

            ' When sampling is unset, the deviation columns get the defaults +10 and -10,
            ' formatted like temperatures.
            If g_GDNow.intSample <= -1 Then
                g_PgmData3.str_Data(intStep, 8) = str_OnOff(0)
                g_PgmData3.str_Data(intStep, 9) = 10.ToString(g_PgmData3.HedDBInf.strTempFormat)
                g_PgmData3.str_Data(intStep, 10) = (-10).ToString(g_PgmData3.HedDBInf.strTempFormat)
            Else
                g_PgmData3.str_Data(intStep, 8) = str_OnOff(g_GDNow.intSample)
                g_PgmData3.str_Data(intStep, 9) = g_GDNow.sngDevMax.ToString(g_PgmData3.HedDBInf.strTempFormat)
                g_PgmData3.str_Data(intStep, 10) = g_GDNow.sngDevMin.ToString(g_PgmData3.HedDBInf.strTempFormat)
            End If

            If g_GDNow.intPause <= -1 Then
                g_PgmData3.str_Data(intStep, 20) = str_OnOff(0)
            Else
                g_PgmData3.str_Data(intStep, 20) = str_OnOff(g_GDNow.intPause)
            End If

            ' A negative wind, heater, dehumidifier or sub-humidifier setting leaves its column
            ' empty.
            If g_GDNow.intWind <= -1 Then
                g_PgmData3.str_Data(intStep, 21) = ""
            Else
                g_PgmData3.str_Data(intStep, 21) = str_Wind(g_GDNow.intWind)
            End If

            If g_GDNow.intHeater <= -1 Then
                g_PgmData3.str_Data(intStep, 23) = ""
            Else
                g_PgmData3.str_Data(intStep, 23) = str_Heater(g_GDNow.intHeater)
            End If

            If g_GDNow.intDehu <= -1 Then
                g_PgmData3.str_Data(intStep, 24) = ""
            Else
                g_PgmData3.str_Data(intStep, 24) = str_Dehu(g_GDNow.intDehu)
            End If

            If g_GDNow.intSubHu <= -1 Then
                g_PgmData3.str_Data(intStep, 25) = ""
            Else
                g_PgmData3.str_Data(intStep, 25) = str_SubHu(g_GDNow.intSubHu)
            End If

            If g_GDNow.intAutoDrain <= -1 Then
                g_PgmData3.str_Data(intStep, 26) = str_OnOff(0)
            Else
                g_PgmData3.str_Data(intStep, 26) = str_OnOff(g_GDNow.intAutoDrain)
            End If
            ' Numbers 1 to 16 with value 1 go into the run list and those with value 2 go into the
            ' stop list. Both branches build the lists the same way. Example: entries 3 and 5 set
            ' to 1 and entry 7 set to 2 give "3,5" and "7".
            If g_GDNow.intTS(0) = 0 Then
                '排他 運転中,停止中
                If intStep = 1 Then
                    For q = 1 To 16
                        If g_GDNow.intTS(q) = 1 Then  '運転
                            strTS = strTS & "," & Trim(Str(q))
                        ElseIf g_GDNow.intTS(q) = 2 Then  '停止
                            strHS = strHS & "," & Trim(Str(q))
                        End If
                    Next q
                Else
                    For q = 1 To 16
                        If g_GDNow.intTS(q) = 1 Then  '運転
                            strTS = strTS & "," & Trim(Str(q))
                        ElseIf g_GDNow.intTS(q) = 2 Then  '停止
                            strHS = strHS & "," & Trim(Str(q))
                        End If
                    Next q
                End If
            End If

            ' When entry 0 is nonzero, both list columns get the NAS text instead of numbers.
            If g_GDNow.intTS(0) <> 0 Then
                g_PgmData3.str_Data(intStep, 27) = strNas
                g_PgmData3.str_Data(intStep, 28) = strNas
            Else
                ' Mid drops the leading comma added by each append. An empty list writes strPS
                ' instead.
                If strTS = "" Then
                    g_PgmData3.str_Data(intStep, 27) = strPS
                Else
                    g_PgmData3.str_Data(intStep, 27) = Mid(strTS, 2)
                End If
                If strHS = "" Then
                    g_PgmData3.str_Data(intStep, 28) = strPS
                Else
                    g_PgmData3.str_Data(intStep, 28) = Mid(strHS, 2)
                End If
            End If

            g_PgmData3.str_Data(intStep, 5) = rm.getString("USUALCTRL")
            If g_GDNow.intVent <= -1 Then
                g_PgmData3.str_Data(intStep, 6) = str_OnOff(0)
            Else
                g_PgmData3.str_Data(intStep, 6) = str_OnOff(g_GDNow.intVent)
            End If

            ' Inert count, maximum and minimum are written as numbers, with the maximum and
            ' minimum in the pressure format.
            g_PgmData3.str_Data(intStep, 16) = g_GDNow.intInertCnt.ToString("#0")
            g_PgmData3.str_Data(intStep, 17) = g_GDNow.intInertMax.ToString(g_PgmData3.HedDBInf.strPressFormat)
            g_PgmData3.str_Data(intStep, 18) = g_GDNow.intInertMin.ToString(g_PgmData3.HedDBInf.strPressFormat)

            TSStep = g_GDNow.intTS

        Catch ex As Exception
            ' A failure leaves the rest of this row as it was before the call, and the conversion
            ' goes on to the next row.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' 前の選択されているポイントから現在選択されているポイントまで全て同じ　
    ''' </summary>
    ''' <param name="intsel">現在選択されているポイント</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetFromToBol(ByVal intsel As Integer, ByRef intF As Integer, ByRef intT As Integer, ByVal intK As Integer) As Boolean
        ' intF becomes the last index from 1 to intsel−1 without bleNot, or 0 if there is none.
        ' intT becomes the first index above intsel without bleNot, or intCnt if there is none.
        ' The function always returns True. Example: flags F,T,T,F,F for indexes 1 to 5 and intsel
        ' 2 give intF 1 and intT 4.
        Dim i As Integer
        With g_GD(intK)
            intF = 0
            For i = 1 To intsel - 1
                If Not .GDI(i).bleNot Then intF = i
            Next i
            intT = .intCnt
            For i = .intCnt To intsel + 1 Step -1
                If Not .GDI(i).bleNot Then intT = i
            Next i
        End With
        Return True
    End Function
#End Region

    ''' <summary>
    ''' 未制御のｸﾞﾗﾌデーターの除外
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SumDataNot()
        ' Each series is scanned downward from intCnt to 1. Points after the last controlled point
        ' take its value. A flagged point right before a controlled point takes that point's
        ' value, and other flagged points take the preceding controlled value. Example: flags
        ' F,T,T,F,T with values 10,?,?,40,? give 10,10,40,40,40.
        Dim k As Integer
        Dim j As Integer
        Dim i As Integer
        Dim intStart As Integer = 0
        Dim ckStart As Integer = 0
        Dim ckEnd As Integer = 0

        For j = 0 To 2  '温湿度圧力ごとに
            intStart = 0
            For i = g_GD(j).intCnt To 1 Step -1
                With g_GD(j).GDI(i)
                    ' The first point found without bleNot, from the top, is the last controlled
                    ' point. Every later index is overwritten with its value, which replaces
                    ' anything the trailing flagged points set earlier.
                    If intStart = 0 AndAlso Not .bleNot Then
                        For k = i + 1 To g_GD(j).intCnt
                            g_GD(j).GDI(k).sngData = .sngData
                        Next k
                        intStart = i
                    Else
                        If .bleNot Then
                            GetFromToBol(i, ckStart, ckEnd, j)
                            ' ckEnd equals i+1 when the next point is controlled, and that point
                            ' was already processed in the downward scan. ckStart falls back to
                            ' index 0 when nothing before index i is controlled.
                            If i + 1 = ckEnd Then
                                '最後
                                .sngData = g_GD(j).GDI(ckEnd).sngData
                            Else
                                .sngData = g_GD(j).GDI(ckStart).sngData
                            End If
                        End If
                    End If
                End With
            Next i
            ' With no controlled point from 1 to intCnt, every value, including index 0, is set to
            ' 0.
            If intStart = 0 Then
                For i = 0 To g_GD(j).intCnt
                    g_GD(j).GDI(i).sngData = 0
                Next i
            Else
                ' Index 0 is outside the scan. When it is controlled, it copies index 1.
                If Not g_GD(j).GDI(0).bleNot Then
                    g_GD(j).GDI(0).sngData = g_GD(j).GDI(1).sngData
                End If
            End If
        Next j
    End Sub
    ''' <summary>
    ''' 値のリミットカット用
    ''' </summary>
    ''' <param name="vsngOrgData">カット前の値</param>
    ''' <param name="vintKind">種類　温度・湿度・圧力</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LimitCutSngData(ByVal vsngOrgData As Single, ByVal vintKind As Integer) As Single
        ' Returns the input unchanged when it is within range. Otherwise it returns the exceeded
        ' PrgInit limit, passed through Module1.GetRoundDownVal with the header's format setting.
        LimitCutSngData = vsngOrgData
        ' Kind 0 means temperature and kind 2 means pressure. Every other kind, including
        ' out-of-range values, is treated as humidity.
        If vintKind = 0 Then
            '温度
            If vsngOrgData > g_PrgInit.PrgInit.lngTempMax Then
                LimitCutSngData = CType(Module1.GetRoundDownVal(g_PrgInit.PrgInit.lngTempMax, g_PgmData3.HedDBInf.lngTempFormat), Single)
            End If
            If vsngOrgData < g_PrgInit.PrgInit.lngTempMin Then
                LimitCutSngData = CType(Module1.GetRoundDownVal(g_PrgInit.PrgInit.lngTempMin, g_PgmData3.HedDBInf.lngTempFormat), Single)
            End If

        ElseIf vintKind = 2 Then
            '圧力
            If vsngOrgData > g_PrgInit.PrgInit.lngPressMax Then
                LimitCutSngData = CType(Module1.GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData3.HedDBInf.lngPressFormat), Single)
            End If
            If vsngOrgData < g_PrgInit.PrgInit.lngPressMin Then
                LimitCutSngData = CType(Module1.GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData3.HedDBInf.lngPressFormat), Single)
            End If
        Else
            '湿度
            If vsngOrgData > g_PrgInit.PrgInit.lngHumiMax Then
                LimitCutSngData = CType(Module1.GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMax, g_PgmData3.HedDBInf.lngHumiFormat), Single)
            End If
            If vsngOrgData < g_PrgInit.PrgInit.lngHumiMin Then
                LimitCutSngData = CType(Module1.GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMin, g_PgmData3.HedDBInf.lngHumiFormat), Single)
            End If
        End If

    End Function

End Module
End Namespace
