Imports System.Text
Imports System.Resources
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.Serialization.Formatters.Binary

Namespace EditTri
Partial Module Mdl_GraphEditTri

    '編集用構造体
    Public Structure g_GraphEditInit
        Dim int_SelStep As Integer '選択アイテム
        Dim int_Kind As enmKind '現在選択してる種類
        Dim int_Mode As enmMode '編集モード

        Dim GJTemp As g_GraphJiku '軸
        Dim GJHumi As g_GraphJiku '軸
        Dim GJPress As g_GraphJiku '軸
        Dim GJTime As g_GraphJiku '軸

    End Structure
    '軸用構造体
    Public Structure g_GraphJiku
        Dim sng_Min As Single '設定が可能な最小値
        Dim sng_Max As Single '設定が可能な最大値

        Dim sng_Grid As Single '軸の目盛間隔
        ''' <summary>
        ''' Multiplying a distance in dots by sng_Scr gives the data amount it covers on this axis.
        ''' </summary>
        Dim sng_Scr As Single '軸のドットあたり表示変換値（データ/Dot）

        Dim int_Type As Integer '０の時は通常表示
    End Structure
    '種類区別
    Public Enum enmKind As Integer
        kindTemp = 0
        kindHumi = 1
        kindPress = 2
        ''' <summary>
        ''' kindMax is 3, one past kindPress, so it can serve as the count of kinds or a loop bound.
        ''' </summary>
        kindMax = 3 'MAX
    End Enum

    '編集モード
    Public Enum enmMode As Integer
        ModeNoSel = 0
        ModeMove = 1
        ModeTime = 2
        ModeIncl = 3
        ModeRate = 4
        ModeInfo = 5
        ModeAdd = 6
        ModeDel = 7
        ModeNot = 8
        ModoUndo = 9
        ''' <summary>
        ''' MAX is 10, one past ModoUndo, so it can serve as a bound for the mode values.
        ''' </summary>
        MAX = 10
    End Enum

    '設定区別
    Public Enum enmEditIdx As Integer
        SetNone = 0
        SetON = 1
        SetOFF = 2
        SetONCR = 3
    End Enum

    'TS設定区別
    Public Enum enmTSSet As Integer
        SetNone = 0
        SetOn = 1
        SetOff = 2
    End Enum

    '時間表示区別
    Public Enum enmDspTimeIdx As Integer
        DspDate = 0
        DspHour = 1
    End Enum
    '時間軸グリッド区別 1min,5min,10min,30min,60min
    Public Enum enmGridTimeIdx As Integer
        ''' <summary>
        ''' The values 0 to 4 follow the minute steps in the comment above in order, so Grid_30 = 3
        ''' stands for 30 minutes.
        ''' </summary>
        Grid_1 = 0
        Grid_5 = 1
        Grid_10 = 2
        Grid_30 = 3
        Grid_60 = 4
    End Enum

    '（温度、湿度）の軸グリッド区別　1.00,5.00,10.00,20.00,50.0,100
    Public Enum enmGridPressIdx As Integer
        Grid_1 = 0
        Grid_5 = 1
        Grid_10 = 2
        Grid_20 = 3
        Grid_50 = 4
        Grid_100 = 5
    End Enum

    '機器に向けた設定構造体
    Public Structure g_GraphDateItem
        Dim sngData As Single '設定値
        ''' <summary>
        ''' AskTime sets each step's time to the previous step's time plus its duration, so these
        ''' times are running totals.
        ''' </summary>
        Dim sngTime As Single '設定時間(s)
        Dim bleIncl As Integer '0以外のとき、時間計算に含む
        Dim strRef As String '参照している値

        Dim intSoak As Integer '0以外のとき、ソーク制御
        Dim intSample As Integer '0以外のとき、サンプリング制御
        Dim sngDevMax As Single '偏差上限
        Dim sngDevMin As Single '偏差下限
        Dim intPause As Integer '0以外のとき、ペイズ制御
        Dim intWind As Integer '0のとき,風量制御Low(CONST_WIND_SET_LOW=1) '1:mid 2:high
        '温度と湿度の同時制御 
        Dim intHeater As Integer '0:制御しない CONST_HEATER_ON(2)なら制御
        Dim intDehu As Integer '0:制御しない CONST_DEHU_ON(4)なら制御
        Dim intSubHu As Integer '0:制御しない CONST_SB_HU_ON(8)なら制御
        Dim intAutoDrain As Integer
    
        '10/06/25 AUTO DRAIN
        Dim intTS() As Integer 'TS制御 '0:制御しない MinusSample:C/M需要時制御 

        '値を変更する必要があるものには、Defaultで対応する値を入れとかないと、日付またぎのようなことができない。
        Dim bleNot As Boolean

        ''' <summary>
        ''' A rate of 0 means no rate is set, and AskTime then leaves the step's time unchanged.
        ''' </summary>
        Dim cngRate As Double
        Dim intPressCtrl As Integer

        '2010/09/24以降の場合 

        '07/02/01 Venstate
        'Ventを使用するなら1 

        '2010/09/24以降の場合を示す作業用パラメータ 
        Dim intVent As Integer

        ''' <summary>
        ''' (Wait only kind) Inert Mode 1=true
        ''' </summary>
        ''' <remarks></remarks>
        Public intInertCnt As Integer
        ''' <summary>
        ''' (Wait only kind) Inert Maximum
        ''' </summary>
        ''' <remarks></remarks>
        Public intInertMax As Single
        ''' <summary>
        ''' (Wait only kind) Inert Manimum
        ''' </summary>
        ''' <remarks></remarks>
        Public intInertMin As Single


    End Structure

    '各種類ごとに複数データを持つため
    '機器に向けた設定
    Public Structure g_GraphDate
        ''' <summary>
        ''' AskTime reads the entry before the step and updates entries up to and including intCnt,
        ''' so the array needs index intCnt.
        ''' </summary>
        Dim GDI() As g_GraphDateItem 'ステップ分
        Dim intCnt As Integer 'ステップ数
    End Structure

    '変化率から設定時間を求める
    Public Sub AskTime(ByVal intStep As Integer)
        ' Turns a change rate into a step time: the step's time in entries 0 and 1 becomes the
        ' previous time plus the time the rate needs, and every later step moves by the same
        ' amount.
        Try
            If 0 = g_GD(0).GDI(intStep).cngRate OrElse g_GD(0).GDI(intStep).bleIncl <> 0 Then
                Exit Sub
            End If

            ' Rates are used only when the lngCngRate setting is exactly 1; otherwise the stored
            ' rate is cleared.
            If Module1.g_PrgInit.PrgInit.lngCngRate <> 1 Then
                g_GD(0).GDI(intStep).cngRate = 0
                Exit Sub
            End If

            ' Step 1 is rejected because the calculation needs a step before it. The step is
            ' marked with bleIncl = -1 and its rate is cleared.
            If 1 = intStep Then
                MessageBox.Show(CStr(Module1.rm.getString("CHGRATE_ERROR_STEP1")), CStr(Module1.rm.getString("TAITL")), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                g_GD(0).GDI(intStep).bleIncl = -1
                g_GD(0).GDI(intStep).cngRate = 0
                Exit Sub
            End If

            If Not IsNumeric(g_GD(0).GDI(intStep).sngData) Or Not IsNumeric(g_GD(0).GDI(intStep - 1).sngData) Then
                MessageBox.Show(CStr(Module1.rm.getString("CHGRATE_ERROR_TEMP")), CStr(Module1.rm.getString("TAITL")), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                g_GD(0).GDI(intStep).bleIncl = -1
                g_GD(0).GDI(intStep).cngRate = 0
                Exit Sub
            End If

            ' For example, from 25 to 85 at a rate of 2 gives 60 / 2 = 30, then 30 * 60 = 1800.
            ' Abs makes falling values positive, and the "0" format rounds the result to a whole
            ' number.
            Dim dblTime As Double = Double.Parse(CStr(g_GD(0).GDI(intStep).sngData)) - Double.Parse(CStr(g_GD(0).GDI(intStep - 1).sngData))
            dblTime /= Double.Parse(CStr(g_GD(0).GDI(intStep).cngRate))
            dblTime *= 60
            dblTime = Math.Abs(dblTime)
            dblTime = CDbl(Format(dblTime, "0"))

            Dim objOldTime As Object = g_GD(0).GDI(intStep).sngTime
            ' Entry 1 uses its own previous time, so the two entries match only if their earlier
            ' times already matched.
            g_GD(0).GDI(intStep).sngTime = g_GD(0).GDI(intStep - 1).sngTime + CDbl(Format(dblTime, "0.0"))
            g_GD(1).GDI(intStep).sngTime = g_GD(1).GDI(intStep - 1).sngTime + CDbl(Format(dblTime, "0.0"))

            ' With an old time of 1000 and a new one of 1800, objDiff is -800. Subtracting it adds
            ' 800 to each later step and keeps its duration.
            Dim objDiff As Object = objOldTime - g_GD(0).GDI(intStep).sngTime

            For i As Integer = intStep + 1 To g_GD(0).intCnt
                g_GD(0).GDI(i).sngTime -= objDiff
                g_GD(1).GDI(i).sngTime -= objDiff
            Next

        Catch ex As Exception
            ' On an error, steps already written keep their new times.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
End Module
End Namespace
