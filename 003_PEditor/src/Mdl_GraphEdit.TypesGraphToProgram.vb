' Converts the graph editor's three point lines into rows of the program table
' g_PgmData1.str_Data, and fills in or clamps point values. The lines are g_GD(0), g_GD(1) and
' g_GD(2), for temperature, humidity and pressure. GraphtoPrg steps through all three lines
' together with NextStep. For each step it loads the temperature point's settings into the shared
' record g_GDNow through SetNowData, then has WriteData format one row from g_GDNow, the three
' current points and lookup tables. The module field q carries the previous row's time between
' WriteData calls, so each row stores a duration. GraphtoPrg, SetNowData and WriteData show any
' exception in a message box instead of rethrowing it.
Option Strict Off
Option Explicit On

Partial Module Mdl_GraphEdit

    ''' <summary>表示単位</summary>
    ''' <remarks>年月日表示を意味する表示単位</remarks>
    Public Enum enmDspTimeIdx As Integer
        DspDate = 0         '年月日
        DspHour = 1         '時
    End Enum
    ''' <summary>グリッド間隔単位</summary>
    ''' <remarks>時間単位の間隔を意味する定数</remarks>
    Public Enum enmGridTimeIdx As Integer
        ''' <summary>
        ''' The values are positions, 0 to 4, that select spacings of 1, 5, 10, 30 and 60 units; the
        ''' number is not the spacing itself.
        ''' </summary>
        Grid_1 = 0          '1単位
        Grid_5 = 1          '5単位
        Grid_10 = 2         '10単位
        Grid_30 = 3         '30単位
        Grid_60 = 4         '60単位
    End Enum
    ''' <summary>グリッド間隔単位</summary>
    ''' <remarks>湿度・圧力単位の間隔を意味する定数</remarks>
    Public Enum enmGridPressIdx As Integer
        ''' <summary>
        ''' Positions 0 to 5 select spacings of 1, 5, 10, 20, 50 and 100 units.
        ''' </summary>
        Grid_1 = 0          '1単位
        Grid_5 = 1          '5単位
        Grid_10 = 2         '10単位
        Grid_20 = 3         '20単位
        Grid_50 = 4         '50単位
        Grid_100 = 5        '100単位
    End Enum
    ''' <summary>選択されている線の種類</summary>
    ''' <remarks>温度・湿度・圧力等表示されている軸の種類の選択肢を表す定数</remarks>
    Public Enum enmKind As Integer
        ''' <summary>
        ''' These values are also the g_GD index of each line: GraphtoPrg and WriteData read
        ''' temperature, humidity and pressure at indices 0, 1 and 2, and LimitCutSngData picks its
        ''' limits by comparing against them.
        ''' </summary>
        kindTemp = 0        '温度
        kindHumi = 1        '湿度
        kindPress = 2       '圧力
        ''' <summary>
        ''' kindMax takes the next value, 3, which equals the number of kinds before it.
        ''' </summary>
        kindMax
    End Enum
    ''' <summary>現在マウスモード</summary>
    ''' <remarks>マウスによる操作のモードの選択肢を表す定数</remarks>
    Public Enum enmMode As Integer
        ModeNoSel = 0       'モード未選択
        ModeMove = 1        '移動
        ModeTime = 2        '時間移動
        ModeIncl = 3        '区間設定
        ModeInfo = 4        '区間情報
        ModeAdd = 5         '点追加
        ModeDel = 6         '点削除
        ModeNot = 7         'データ無し
        ModoUndo = 8
    End Enum
    ''' <summary>時間設定処理指示</summary>
    ''' <remarks>時間設定処理時に指定される動作区分を示す定数</remarks>
    Public Enum enmEditIdx As Integer
        SetNone = 0         '変更なし
        SetON = 1           '区間設定
        SetOFF = 2          '区間解除
    End Enum

    ''' <summary>
    ''' グラフ操作上で使用されている変数
    ''' </summary>
    ''' <remarks>グラフ操作上で使用する変数の格納用構造体</remarks>
    Public Structure g_GraphEditInit
        ''' <summary>HEAD操作分割チャートSELどの目盛か示すﾎﾟｲﾝﾀ</summary>
        Dim int_SelStep As Integer
        ''' <summary>現在選択されているデータ区分</summary>
        Dim int_Kind As enmKind
        ''' <summary>現在のモード</summary>
        Dim int_Mode As enmMode
        ''' <summary>温度軸情報</summary>
        Dim GJTemp As g_GraphJiku
        ''' <summary>湿度軸情報</summary>
        Dim GJHumi As g_GraphJiku
        ''' <summary>圧力軸情報</summary>
        Dim GJPress As g_GraphJiku
        ''' <summary>時間軸情報</summary>
        Dim GJTime As g_GraphJiku
    End Structure

    ''' <summary>温度区分の線情報</summary>
    ''' <remarks>温度区分の線を構成する点を配列で格納するための構造体</remarks>
    Public Structure g_GraphDate
        ''' <summary>線のデータ</summary>
        ''' <remarks>点の集合である線を配列で格納</remarks>
        Dim GDI() As g_GraphDateItem
        ''' <summary>線を構成する点の数(温度区分用)</summary>
        Dim intCnt As Integer
    End Structure

    ''' <summary>１点分のデータ(温度区分用)</summary>
    ''' <remarks>温度区分における１点分の情報を格納するための構造体</remarks>
    Public Structure g_GraphDateItem
        ''' <summary>温度</summary>
        Dim sngData As Single
        ''' <summary>時間</summary>
        Dim sngTime As Single
        ''' <summary>区間設定</summary>
        Dim bleIncl As Boolean
        ''' <summary>参照条件</summary>
        Dim strRef As String
        ''' <summary>参照条件-設定値待機</summary>
        Dim intSoak As Integer
        ''' <summary>参照条件-設定値サンプリング</summary>
        Dim intSample As Integer
        ''' <summary>参照条件-設定値偏差上限</summary>
        Dim sngDevMax As Single
        ''' <summary>参照条件-設定値偏差下限</summary>
        Dim sngDevMin As Single
        ''' <summary>参照条件-設定値ポーズ</summary>
        Dim intPause As Integer
        ''' <summary>参照条件-設定値回数</summary>
        Dim intWind As Integer
        ''' <summary>参照条件-設定値ヒーター</summary>
        Dim intHeater As Integer
        ''' <summary>参照条件-設定値除湿</summary>
        Dim intDehu As Integer
        ''' <summary>参照条件-設定値副除湿</summary>
        Dim intSubHu As Integer
        ''' <summary>参照条件-設定値ドレン制御</summary>
        Dim intAutoDrain As Integer
        ''' <summary>湿度区分[Ｔ/Ｓ]時間スイッチ１～１６</summary>
        Dim intTS() As Integer
        ''' <summary>温度区分時の値がない場合True</summary>
        Dim bleNot As Boolean
        ''' <summary>圧力区分使用</summary>
        ''' <remarks>圧力区分使用時の動作</remarks>
        Dim intPressCtrl As Integer
        ''' <summary>強制換気</summary>
        Dim intVent As Integer
        ''' <summary>不活性ガス充填</summary>
        Dim intInertCnt As Integer
        ''' <summary>上限</summary>
        Dim intInertMax As Single
        ''' <summary>下限</summary>
        Dim intInertMin As Single
    End Structure

    ''' <summary>時間テーブル設定</summary>
    Public Enum enmTSSet As Integer
        ''' <summary>
        ''' WriteData compares the time switches g_GDNow.intTS(1) to intTS(16) against 1 and 2, the
        ''' values of SetOn and SetOff: a 1 lists the switch in column 27 and a 2 lists it in column
        ''' 28.
        ''' </summary>
        SetNone = 0         '設定なし
        SetOn               '時間ＯＮ
        SetOff              '時間ＯＦＦ
    End Enum


    ''' <summary>
    ''' Receives g_GDNow.intTS at the end of each WriteData call that completes; arrays are
    ''' reference types, so this shares the array rather than copying its values.
    ''' </summary>
    Dim p() As Integer
    ''' <summary>
    ''' Time of the previous row written by WriteData; column 7 of each later row is the difference
    ''' from it. Row 1 does not read it, so a value left over from an earlier conversion has no
    ''' effect.
    ''' </summary>
    Dim q As Single

    ''' <summary>
    ''' Copies one point's step settings into g_GDNow, the record WriteData formats; sngData is not
    ''' copied because WriteData reads point values directly from the lines. A missing reference
    ''' string becomes the AUTO_F resource text.
    ''' </summary>
    Private Sub SetNowData(ByVal typGData As g_GraphDateItem)
        Try
            ' The comparison only guards the assignment; afterwards sngTime always equals the
            ' point's time.
            If typGData.sngTime <> g_GDNow.sngTime Then
                g_GDNow.sngTime = typGData.sngTime
            End If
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
            ' Both arrays need at least 17 elements; GraphtoPrg gives g_GDNow.intTS that size. A
            ' shorter source array raises an exception that the Catch reports, leaving g_GDNow
            ' partly updated.
            If typGData.intTS IsNot Nothing Then
                Dim i As Integer
                For i = 0 To 16
                    g_GDNow.intTS(i) = typGData.intTS(i)
                    ' Slot 0 is copied first and forced to 0 as soon as any of switches 1 to 16 is
                    ' non-zero; later iterations do not copy it again. So slot 0 stays non-zero
                    ' only when every switch is 0, and WriteData then writes the NAS text in
                    ' columns 27 and 28.
                    If typGData.intTS(i) <> 0 And i <> 0 Then
                        g_GDNow.intTS(0) = 0
                    End If
                Next i
            Else
                ' Without source switches the record gets 17 zeroed slots, so WriteData writes
                ' strDipSw in both switch columns.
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
    ''' Linear interpolation: returns the value at sngTime on the line through (sngTime1, sngData1)
    ''' and (sngTime2, sngData2). Equal times, equal values, or sngTime equal to sngTime1 return
    ''' sngData1 directly, which also avoids dividing by zero.
    ''' </summary>
    Private Function LineTimeData(ByVal sngTime1 As Single, ByVal sngData1 As Single _
                                , ByVal sngTime2 As Single, ByVal sngData2 As Single _
                                , ByVal sngTime As Single) As Single
        If sngTime1 = sngTime2 Or sngData1 = sngData2 Or sngTime1 = sngTime Then
            LineTimeData = sngData1
        Else
            ' The two sign flips cancel, so this equals sngData1 + (sngData2 - sngData1) *
            ' (sngTime - sngTime1) / (sngTime2 - sngTime1). For points (0, 10) and (100, 30) at
            ' time 50 it gives 10 + (-20) * (50 / -100) = 20.
            LineTimeData = sngData1 + (sngData1 - sngData2) * ((sngTime - sngTime1) / (sngTime1 - sngTime2))
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the program table from the three graph lines, one row per step, starting at row 1;
    ''' point 0 of each line never becomes a row of its own.
    ''' </summary>
    Public Sub GraphtoPrg()
        Dim intT_p As Integer      	'温度赤軸のPRG
        Dim intH_p As Integer      	'湿度青軸のPRG
        Dim ok_t As Boolean
        Dim ok_h As Boolean
        Dim ok_p As Boolean
        Dim intPTHk As Integer
        Dim wk_bi_tar As Integer

        Try
            intT_p = 0
            intH_p = 0
            wk_bi_tar = 0
            intPTHk = -1

            '先頭のｸﾘｱ
            g_GDNow.sngData = 0
            ' Resets g_GDNow to step defaults before the first point is loaded: deviation limits
            ' 10 and -10, inert gas count 1, and 17 zeroed time switches, which SetNowData needs
            ' as its copy target.
            g_GDNow.sngTime = 0
            g_GDNow.strRef = rm.getString("AUTO_F")
            g_GDNow.intSoak = 0
            g_GDNow.intSample = 0
            g_GDNow.sngDevMax = 10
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

            intT_p = 0
            ' NextStep moves each line from point 0 to point 1 when the line has one; a True
            ' result means the line has no further point.
            ok_t = NextStep(g_GD(0).intCnt, intT_p)
            intH_p = 0
            ok_h = NextStep(g_GD(1).intCnt, intH_p)
            wk_bi_tar = 0
            ok_p = NextStep(g_GD(2).intCnt, wk_bi_tar)

            ' The second ReDim, without Preserve, replaces the array with cleared rows 0 to 99 and
            ' columns 0 to 28, so rows from an earlier, longer conversion do not remain.
            ReDim g_PgmData1.str_Data(0, 28)
            ReDim g_PgmData1.str_Data(99, 28)
            intPTHk = 1
            ' Loops while any line still advanced. An exhausted line keeps its last index, so its
            ' last point repeats in later rows, and the row count is the largest intCnt of the
            ' three. Example: counts 3, 1 and 2 give index triples (1,1,1), (2,1,2) and (3,1,2).
            ' With all counts at 0, no row is written.
            Do While (ok_t = False Or ok_h = False Or ok_p = False)
                ' Only the temperature point supplies the step settings; the humidity and pressure
                ' lines add only their values and section flags inside WriteData.
                SetNowData(g_GD(0).GDI(intT_p))
                Call WriteData(intT_p, intH_p, wk_bi_tar, intPTHk)
                ok_t = NextStep(g_GD(0).intCnt, intT_p)
                ok_h = NextStep(g_GD(1).intCnt, intH_p)
                ok_p = NextStep(g_GD(2).intCnt, wk_bi_tar)
                intPTHk += 1
                ' Row 99 is the last row of str_Data, so the loop stops there even when points
                ' remain.
                If intPTHk > 99 Then Exit Do
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' While intStep is below intCnt, adds 1 to it and returns False; once intStep reaches intCnt,
    ''' leaves it unchanged and returns True. Example: intCnt 2 and intStep 1 give intStep 2 and
    ''' False; the next call returns True.
    ''' </summary>
    Private Function NextStep(ByVal intCnt As Integer, ByRef intStep As Integer) As Boolean
        If intCnt > intStep Then
            intStep = intStep + 1
            NextStep = False
        Else
            NextStep = True
        End If
    End Function

    ''' <summary>
    ''' Formats row intStep from the current points intTS, intHS and intPS of the three lines and
    ''' from the settings in g_GDNow. Each setting is an index into a lookup table rebuilt on every
    ''' call from the header limits; a setting of -1 or less means unset and writes a default.
    ''' </summary>
    Private Sub WriteData(ByVal intTS As Integer _
                         , ByVal intHS As Integer _
                         , ByVal intPS As Integer _
                         , ByVal intStep As Integer)
        Try
            Dim dcl_Use(2) As String
            Dim strDipSw As String
            Dim strOn As String
            Dim strOff As String
            Dim strNAS As String
            Dim strTemp As String
            Dim strUse As String
            Dim strNot As String
            Dim bit_03(2) As String
            Dim bit_04(0) As String
            Dim bit_05(0) As String
            Dim bit_06(1) As String
            Dim i As Integer

            strDipSw = ""
            strOn = rm.getString("ON_F")
            strOff = rm.getString("OFF_F")
            strNAS = rm.getString("NAS")

            ' bit_03 maps settings 0 and 2 to the OFF text and 1 to the ON text. A setting above 2
            ' raises an exception, leaving the rest of the row unwritten while the Catch shows the
            ' message.
            bit_03(0) = strOff
            bit_03(1) = strOn
            bit_03(2) = strOff

            ReDim bit_04(0)
            ' Slot 0 holds the maximum and slots from 1 hold lngWindMin upwards, so index k of 1
            ' or more shows lngWindMin + k - 1; limits 1 and 5 give 5, 1, 2, 3, 4, 5. Trim removes
            ' the leading space that Str gives non-negative numbers.
            bit_04(0) = g_PgmData1.HedDBInf.lngWindMax.ToString()
            For i = g_PgmData1.HedDBInf.lngWindMin To g_PgmData1.HedDBInf.lngWindMax
                ReDim Preserve bit_04(bit_04.Length)
                bit_04(bit_04.Length - 1) = Trim(Str(i))
            Next i

            ReDim bit_05(0)
            ' Same layout with the minimum in slot 0: limits 0 and 3 give 0, 0, 1, 2, 3.
            bit_05(0) = g_PgmData1.HedDBInf.lngHeaterMin.ToString()
            For i = g_PgmData1.HedDBInf.lngHeaterMin To g_PgmData1.HedDBInf.lngHeaterMax
                ReDim Preserve bit_05(bit_05.Length)
                bit_05(bit_05.Length - 1) = Trim(Str(i))
            Next i

            ReDim bit_06(1)
            ' Slots 0 and 1 hold the AUTO text, and slots from 2 start at lngDehuMin, with 0 shown
            ' as the OFF text; limits 0 and 2 give AUTO, AUTO, OFF, 1, 2.
            bit_06(0) = rm.getString("AUTO_F")
            bit_06(1) = rm.getString("AUTO_F")
            For i = g_PgmData1.HedDBInf.lngDehuMin To g_PgmData1.HedDBInf.lngDehuMax
                ReDim Preserve bit_06(bit_06.Length)
                If i = 0 Then
                    bit_06(bit_06.Length - 1) = rm.getString("OFF_F")
                Else
                    bit_06(bit_06.Length - 1) = Trim(Str(i))
                End If
            Next i

            ReDim dcl_Use(1)
            ' Auxiliary dehumidification uses the same layout as bit_06, built from the lngSubHu
            ' limits.
            dcl_Use(0) = rm.getString("AUTO_F")
            dcl_Use(1) = rm.getString("AUTO_F")
            For i = g_PgmData1.HedDBInf.lngSubHuMin To g_PgmData1.HedDBInf.lngSubHuMax
                ReDim Preserve dcl_Use(dcl_Use.Length)
                If i = 0 Then
                    dcl_Use(dcl_Use.Length - 1) = rm.getString("OFF_F")
                Else
                    dcl_Use(dcl_Use.Length - 1) = Trim(Str(i))
                End If
            Next i

            ' Pressure control texts indexed by g_GDNow.intPressCtrl; indices 0 and 1 both give
            ' the usual-control text, and only 0 to 5 are valid.
            Dim strPressCtrl(5) As String
            strPressCtrl(0) = rm.getString("USUALCTRL")
            strPressCtrl(1) = rm.getString("USUALCTRL")
            strPressCtrl(2) = rm.getString("VACUUMING")
            strPressCtrl(3) = rm.getString("AIREXPOSURE")
            strPressCtrl(4) = rm.getString("INERT")
            strPressCtrl(5) = rm.getString("OFF_F")

            strUse = ""
            strNot = ""

            ' Columns 1 to 3 hold the three point values, each in its kind's format string, or the
            ' NAS text when the point is flagged as having no data.
            strTemp = CStr(IIf(g_GD(0).GDI(intTS).bleNot, strNAS, g_GD(0).GDI(intTS).sngData.ToString(g_PgmData1.HedDBInf.strTempFormat)))
            g_PgmData1.str_Data(intStep, 1) = strTemp
            strTemp = CStr(IIf(g_GD(1).GDI(intHS).bleNot, strNAS, g_GD(1).GDI(intHS).sngData.ToString(g_PgmData1.HedDBInf.strHumiFormat)))
            g_PgmData1.str_Data(intStep, 2) = strTemp
            strTemp = CStr(IIf(g_GD(2).GDI(intPS).bleNot, strNAS, g_GD(2).GDI(intPS).sngData.ToString(g_PgmData1.HedDBInf.strPressFormat)))
            g_PgmData1.str_Data(intStep, 3) = strTemp
            ' Column 7 holds the step duration: row 1 uses its own time, and later rows use the
            ' difference from q. A duration above lngTimeMax or below lngTimeMin is replaced by
            ' that limit's stored hour, minute and second parts.
            If intStep = 1 Then
                If g_GDNow.sngTime > g_PgmData1.HedDBInf.lngTimeMax Then
                    g_PgmData1.str_Data(intStep, 7) = g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString() & ":" & CStr(g_PgmData1.HedDBInf.lngTimeMax_Min.ToString("00")) & ":" & CStr(g_PgmData1.HedDBInf.lngTimeMax_Sec.ToString("00"))
                ElseIf g_GDNow.sngTime < g_PgmData1.HedDBInf.lngTimeMin Then
                    g_PgmData1.str_Data(intStep, 7) = g_PgmData1.HedDBInf.lngTimeMin_Hour.ToString(g_PgmData1.HedDBInf.strFormatMax) & ":" & CStr(g_PgmData1.HedDBInf.lngTimeMin_Min.ToString("00")) & ":" & CStr(g_PgmData1.HedDBInf.lngTimeMin_Sec.ToString("00"))
                Else
                    ' Hours are whole seconds divided by 3600, and minutes are the remainder
                    ' divided by 60. For 3725 this gives hour 1 and minute 02. With lngPress = 1
                    ' the seconds part 05 is appended; otherwise :00 is appended.
                    g_PgmData1.str_Data(intStep, 7) = (CLng(g_GDNow.sngTime) \ 3600).ToString(g_PgmData1.HedDBInf.strFormatMax) & ":" & (CLng(g_GDNow.sngTime Mod 3600) \ 60).ToString("00")
                    If g_PrgInit.PrgInit.lngPress = 1 Then
                        g_PgmData1.str_Data(intStep, 7) = g_PgmData1.str_Data(intStep, 7) & ":" & CStr((g_GDNow.sngTime Mod 3600 Mod 60).ToString("00"))
                    Else
                        g_PgmData1.str_Data(intStep, 7) = g_PgmData1.str_Data(intStep, 7) & ":00"
                    End If
                End If
            Else
                If g_GDNow.sngTime - q > g_PgmData1.HedDBInf.lngTimeMax Then
                    g_PgmData1.str_Data(intStep, 7) = g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString() & ":" & CStr(g_PgmData1.HedDBInf.lngTimeMax_Min.ToString("00")) & ":" & CStr(g_PgmData1.HedDBInf.lngTimeMax_Sec.ToString("00"))
                ElseIf g_GDNow.sngTime - q < g_PgmData1.HedDBInf.lngTimeMin Then
                    g_PgmData1.str_Data(intStep, 7) = g_PgmData1.HedDBInf.lngTimeMin_Hour.ToString(g_PgmData1.HedDBInf.strFormatMax) & ":" & CStr(g_PgmData1.HedDBInf.lngTimeMin_Min.ToString("00")) & ":" & CStr(g_PgmData1.HedDBInf.lngTimeMin_Sec.ToString("00"))
                Else
                    ' Same formatting applied to the difference: with q at 3600 and a time of 5400
                    ' the row shows 0 hours and 30 minutes.
                    g_PgmData1.str_Data(intStep, 7) = (CLng(g_GDNow.sngTime - q) \ 3600).ToString(g_PgmData1.HedDBInf.strFormatMax) & ":" & (CLng((g_GDNow.sngTime - q) Mod 3600) \ 60).ToString("00")
                    If g_PrgInit.PrgInit.lngPress = 1 Then
                        g_PgmData1.str_Data(intStep, 7) = g_PgmData1.str_Data(intStep, 7) & ":" & CStr(((g_GDNow.sngTime - q) Mod 3600 Mod 60).ToString("00"))
                    Else
                        g_PgmData1.str_Data(intStep, 7) = g_PgmData1.str_Data(intStep, 7) & ":00"
                    End If
                End If
            End If
            ' Stored only after formatting, so the next row measures its duration from this point.
            q = g_GDNow.sngTime

            ' Section columns 11, gc_intDrawStringHeigh and 14 follow one rule: point index 0
            ' gives the OFF text; otherwise a point with bleIncl set gives OFF and one without it
            ' gives ON.
            If intTS = 0 Then
                g_PgmData1.str_Data(intStep, 11) = strOff
            Else
                g_PgmData1.str_Data(intStep, 11) = CStr(IIf(g_GD(0).GDI(intTS).bleIncl, strOff, strOn))
            End If

            If intHS = 0 Then
                g_PgmData1.str_Data(intStep, gc_intDrawStringHeigh) = strOff
            Else
                g_PgmData1.str_Data(intStep, gc_intDrawStringHeigh) = CStr(IIf(g_GD(1).GDI(intHS).bleIncl, strOff, strOn))
            End If

            If intPS = 0 Then
                g_PgmData1.str_Data(intStep, 14) = strOff
            Else
                g_PgmData1.str_Data(intStep, 14) = CStr(IIf(g_GD(2).GDI(intPS).bleIncl, strOff, strOn))
            End If

            g_PgmData1.str_Data(intStep, 22) = g_GDNow.strRef
            ' Soak, sampling, pause, auto drain and vent all map through bit_03, and -1 or less
            ' writes the OFF text.
            If g_GDNow.intSoak <= -1 Then
                g_PgmData1.str_Data(intStep, 19) = strOff
            Else
                g_PgmData1.str_Data(intStep, 19) = bit_03(g_GDNow.intSoak)
            End If
            If g_GDNow.intSample <= -1 Then
                g_PgmData1.str_Data(intStep, 8) = strOff
                ' With sampling unset, deviation columns 9 and 10 get 10 and -10 in the
                ' temperature format instead of the stored limits.
                g_PgmData1.str_Data(intStep, 9) = CLng(10).ToString(g_PgmData1.HedDBInf.strTempFormat)
                g_PgmData1.str_Data(intStep, 10) = CLng(-10).ToString(g_PgmData1.HedDBInf.strTempFormat)

            Else
                g_PgmData1.str_Data(intStep, 8) = bit_03(g_GDNow.intSample)
                g_PgmData1.str_Data(intStep, 9) = g_GDNow.sngDevMax.ToString(g_PgmData1.HedDBInf.strTempFormat)
                g_PgmData1.str_Data(intStep, 10) = g_GDNow.sngDevMin.ToString(g_PgmData1.HedDBInf.strTempFormat)
            End If
            If g_GDNow.intPause <= -1 Then
                g_PgmData1.str_Data(intStep, 20) = strOff
            Else
                g_PgmData1.str_Data(intStep, 20) = bit_03(g_GDNow.intPause)
            End If

            ' Wind, heater, dehumidification and auxiliary dehumidification leave their column
            ' blank when unset; otherwise they take the table entry at the setting's index.
            If g_GDNow.intWind <= -1 Then
                g_PgmData1.str_Data(intStep, 21) = ""
            Else
                g_PgmData1.str_Data(intStep, 21) = bit_04(g_GDNow.intWind)
            End If

            If g_GDNow.intHeater <= -1 Then
                g_PgmData1.str_Data(intStep, 23) = ""
            Else
                g_PgmData1.str_Data(intStep, 23) = bit_05(g_GDNow.intHeater)
            End If

            If g_GDNow.intDehu <= -1 Then
                g_PgmData1.str_Data(intStep, 24) = ""
            Else
                g_PgmData1.str_Data(intStep, 24) = bit_06(g_GDNow.intDehu)
            End If

            If g_GDNow.intSubHu <= -1 Then
                g_PgmData1.str_Data(intStep, 25) = ""
            Else
                g_PgmData1.str_Data(intStep, 25) = dcl_Use(g_GDNow.intSubHu)

            End If

            If g_GDNow.intAutoDrain <= -1 Then
                g_PgmData1.str_Data(intStep, 26) = strOff
            Else
                g_PgmData1.str_Data(intStep, 26) = bit_03(g_GDNow.intAutoDrain)
            End If

            ' With slot 0 at 0, switches set to 1 are gathered for column 27 and switches set to 2
            ' for column 28, each with a leading comma; the row-1 branch and the later-row branch
            ' do the same work. Example: switches 3 and 7 at 1 and switch 5 at 2 give ,3,7 and ,5.
            If g_GDNow.intTS(0) = 0 Then
                If intStep = 1 Then
                    For i = 1 To 16
                        If g_GDNow.intTS(i) = 1 Then
                            strUse = strUse & "," & Trim(Str(i))
                        ElseIf g_GDNow.intTS(i) = 2 Then
                            strNot = strNot & "," & Trim(Str(i))
                        End If
                    Next i
                Else
                    For i = 1 To 16
                        If g_GDNow.intTS(i) = 1 Then
                            strUse = strUse & "," & Trim(Str(i))
                        ElseIf g_GDNow.intTS(i) = 2 Then
                            strNot = strNot & "," & Trim(Str(i))
                        End If
                    Next i
                End If
            End If

            ' Mid from position 2 drops the leading comma, so the example writes 3,7 and 5, and a
            ' list with no switches writes strDipSw. A non-zero slot 0 writes the NAS text in both
            ' columns instead.
            If g_GDNow.intTS(0) <> 0 Then
                g_PgmData1.str_Data(intStep, 27) = strNAS
                g_PgmData1.str_Data(intStep, 28) = strNAS
            Else
                '使用している時間tblが１つでも有るなら
                If strUse = "" Then
                    g_PgmData1.str_Data(intStep, 27) = strDipSw
                Else
                    g_PgmData1.str_Data(intStep, 27) = Mid(strUse, 2)
                End If
                If strNot = "" Then
                    g_PgmData1.str_Data(intStep, 28) = strDipSw
                Else
                    g_PgmData1.str_Data(intStep, 28) = Mid(strNot, 2)
                End If
            End If

            ' An unset pressure control falls back to the usual-control text.
            If g_GDNow.intPressCtrl <= -1 Then
                g_PgmData1.str_Data(intStep, 5) = rm.getString("USUALCTRL")
            Else
                g_PgmData1.str_Data(intStep, 5) = strPressCtrl(g_GDNow.intPressCtrl)
            End If

            If g_GDNow.intVent <= -1 Then
                g_PgmData1.str_Data(intStep, 6) = strOff
            Else
                g_PgmData1.str_Data(intStep, 6) = bit_03(g_GDNow.intVent)
            End If

            ' Inert gas count, upper limit and lower limit are written as stored; both limits use
            ' the pressure format.
            g_PgmData1.str_Data(intStep, 16) = CStr(g_GDNow.intInertCnt.ToString("#0"))      ''不活性ガスｶｳﾝﾄ
            g_PgmData1.str_Data(intStep, 17) = CStr(g_GDNow.intInertMax.ToString(g_PgmData1.HedDBInf.strPressFormat))      ''不活性ガス上限
            g_PgmData1.str_Data(intStep, 18) = CStr(g_GDNow.intInertMin.ToString(g_PgmData1.HedDBInf.strPressFormat))      '' 不活性ガス下限

            ' Reached only when the whole row was written without an exception.
            p = g_GDNow.intTS
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' 選択されて点の移動可能範囲の指定じから最大・最小を検索する
    ''' </summary>
    ''' <param name="intsel">選択している点の配列インデックス</param>
    ''' <param name="intF">区間始点</param>
    ''' <param name="intT">区間終点</param>
    ''' <param name="intK">データを表示されている区分温度・湿度・圧力</param>
    ''' <remarks>
    ''' 区間を形成する区間始点と区間終点により構成される区間において区間終点から選択されている点の後ろにある
    ''' データ無し部分を飛ばして中身が有る点を検索し、区間始点より選択されている点の前にある
    ''' データ無し部分を飛ばして中身が有る点を検索を検索し検索結果を返す
    ''' </remarks>
    Public Function GetFromToBol(ByVal intsel As Integer, ByRef intF As Integer, ByRef intT As Integer, ByVal intK As Integer) As Boolean

        Dim i As Integer
        Dim g_GD_Now As g_GraphDate
        g_GD_Now = g_GD(intK)

        ' intF becomes the last point before intsel that has data, scanning from point 1; with
        ' none it stays 0, and point 0 itself is never checked.
        intF = 0
        For i = 1 To intsel - 1
            If Not g_GD_Now.GDI(i).bleNot Then
                intF = i
            End If
        Next

        ' The downward scan overwrites intT at every point with data, so it ends at the first such
        ' point after intsel, or at intCnt when there is none. Example: intCnt 7, intsel 4, no
        ' data at points 2, 3 and 5: intF is 1 and intT is 6.
        intT = g_GD_Now.intCnt
        For i = g_GD_Now.intCnt To intsel + 1 Step -1
            If Not g_GD_Now.GDI(i).bleNot Then
                intT = i
            End If
        Next

        ' The result is always True; callers read the bounds through the ByRef arguments.
        Return True
    End Function

    ''' <summary>データ無し部分の数値化</summary>
    ''' <remarks>
    ''' データ無し部分にデータを複写し解析処理しやすいように補充する処理
    ''' 処理の内容は下記の通り
    ''' 温度区分と湿度区分の画面上での境界であるインデックス０未満の先頭部分に
    ''' 何かデータがある場合は　先頭部分のデータにインデックス０のデータを複写
    ''' 温度区分データの終端部分で連続してデータが無い部分のデータを全てインデックス０と同じにする。
    ''' 湿度区分データの0インデックスであれば、同値をそのコピーとする
    ''' </remarks>
    Public Sub SumDataNot()
        ' Handles lines k = 0, 1 and 2 in turn, filling sngData of points without data while
        ' leaving their bleNot flags set.
        Dim i, k, j As Integer
        Dim h_cnt As Integer = 0
        k = 0
        Do
            h_cnt = 0
            ' Scans backwards; h_cnt stays 0 until the last point with data is found, and then
            ' holds its index.
            For j = g_GD(k).intCnt To 1 Step -1
                With g_GD(k).GDI(j)
                    If h_cnt = 0 AndAlso Not .bleNot Then
                        '分割位置から前のデータの値がある
                        For i = j + 1 To g_GD(k).intCnt
                            ' Every point after the last point with data takes that point's value,
                            ' overwriting anything the no-data branch wrote there earlier in the
                            ' scan.
                            g_GD(k).GDI(i).sngData = .sngData
                        Next i
                        h_cnt = j
                    ' A no-data point takes the value of the next point with data when it sits
                    ' right before it; otherwise it takes the value of the previous point with
                    ' data, or of point 0 when none precedes it. Example: 10, none, none, 40 at
                    ' points 1 to 4 become 10, 10, 40, 40.
                    ElseIf .bleNot Then
                        Dim intstr As Integer
                        Dim intend As Integer
                        GetFromToBol(j, intstr, intend, k)
                        If j + 1 = intend Then
                            '分割位置から後のデータの値

                            .sngData = g_GD(k).GDI(intend).sngData
                        Else
                            '分割位置から前のデータの値
                            .sngData = g_GD(k).GDI(intstr).sngData
                        End If
                    End If
                End With
            Next j

            ' A line with no data in points 1 to intCnt is zeroed, point 0 included; otherwise
            ' point 0, if it has data, takes point 1's value.
            If h_cnt = 0 Then
                For i = 0 To g_GD(k).intCnt
                    g_GD(k).GDI(i).sngData = 0
                Next i
            ElseIf g_GD(k).GDI(0).bleNot = False Then
                g_GD(k).GDI(0).sngData = g_GD(k).GDI(1).sngData
            End If
            k += 1
        Loop Until k > 2
    End Sub

    '''<summary>データの値を上下限値で制限する</summary>
    '''<param name="vsngOrgData">制限対象のデータの値</param>
    '''<param name="vintKind">温度・湿度・圧力を示す指定</param>
    '''<returns>上下限値制限処理結果</returns>
    '''<remarks>データの処理区分に応じて上下限値をもっているプログラムの規約内の上下限で
    '''データを制限する。上下限より外の値だった場合上下限値で返す</remarks>
    Public Function LimitCutSngData(ByVal vsngOrgData As Single, ByVal vintKind As Integer) As Single

        ' Returns the value unchanged when it lies inside the kind's range from g_PrgInit. Outside
        ' that range it returns the crossed limit passed through GetRoundDownVal with the kind's
        ' format setting. The lower test runs second, so its result wins when both tests apply.
        LimitCutSngData = vsngOrgData
        '温度
        If vintKind = enmKind.kindTemp Then
            If vsngOrgData > g_PrgInit.PrgInit.lngTempMax Then
                ' Example: with lngTempMax 100, a value of 120 returns GetRoundDownVal(100,
                ' lngTempFormat), while 100 itself passes through because the test is strictly
                ' greater.
                LimitCutSngData = GetRoundDownVal(g_PrgInit.PrgInit.lngTempMax, g_PgmData1.HedDBInf.lngTempFormat)
            End If
            If vsngOrgData < g_PrgInit.PrgInit.lngTempMin Then
                LimitCutSngData = GetRoundDownVal(g_PrgInit.PrgInit.lngTempMin, g_PgmData1.HedDBInf.lngTempFormat)
            End If
        ElseIf vintKind = enmKind.kindPress Then
            '圧力
            If vsngOrgData > g_PrgInit.PrgInit.lngPressMax Then
                LimitCutSngData = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData1.HedDBInf.lngPressFormat)
            End If
            If vsngOrgData < g_PrgInit.PrgInit.lngPressMin Then
                LimitCutSngData = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData1.HedDBInf.lngPressFormat)
            End If
        Else
            '湿度
            If vsngOrgData > g_PrgInit.PrgInit.lngHumiMax Then
                ' This branch serves every kind other than kindTemp and kindPress, not only
                ' kindHumi.
                LimitCutSngData = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMax, g_PgmData1.HedDBInf.lngHumiFormat)
            End If
            If vsngOrgData < g_PrgInit.PrgInit.lngHumiMin Then
                LimitCutSngData = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMin, g_PgmData1.HedDBInf.lngHumiFormat)
            End If
        End If

    End Function


End Module
