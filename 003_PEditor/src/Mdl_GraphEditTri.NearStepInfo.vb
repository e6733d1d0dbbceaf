' Fills the step-detail labels of FrmEditTri for the graph step nearest the mouse. SelDot maps the
' mouse event to a step index. When that index is positive, the method writes the step's
' cumulative time, the time since the previous step and each enabled spec value to the form.
' Lookup tables for wind, heater, dehumidify and humidify levels are rebuilt from the g_PgmData3
' header ranges on every call, then indexed directly by the step's stored integer codes. Most
' values come from series g_GEI.int_Kind of g_GD, but the bleNot flag of series 0 decides when a
' field shows "---", and g_PrgInit flags choose which fields are enabled or blanked. No return
' value is assigned, so the Boolean result is always False.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Namespace EditTri
Partial Module Mdl_GraphEditTri

    '******************************************************************************
    '　機能：ステップ情報表示
    '
    '　返り：(エラー)
    '   引数：e:マウス
    '******************************************************************************
    Public Function NearStepTimeInfoDsp(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean

        ' Only a value above 0 updates any label; otherwise every label keeps its earlier text.
        ' Being at least 1 also makes index int_Dot - 1 valid for the interval calculation.
        Dim int_Dot As Integer      '近傍ドット
        Dim flt_Time As Single      '時間
        Dim str_Info As String      '状態
        Dim strII As String         'Info情報
        Dim i As Integer
        ' Sum of the step's time-signal flags 1 to 16. As a local it starts at 0 on each call, and
        ' it stays 0 when the step has no flag array.
        Dim lngStatus As Integer

        '--- 近傍ドットのステップを求める ---
        int_Dot = SelDot(e)

        '--- 項目名を呼び分ける ---
        strII = rm.getString("NAS")

        '--- スペック内容を変換 ---
        Dim strInert() As String = {rm.getString("OFF_F"), rm.getString("ON_F"), rm.getString("OFF_F")}                'パージ
        ' Slot 0 holds the maximum level and slots 1 onward hold lngWindMin through lngWindMax, so
        ' a stored code k above 0 shows level min + k - 1. With min 0 and max 3 the table is
        ' {"3","0","1","2","3"}. If min exceeds max, only slot 0 exists.
        Dim aryWind() As String = {g_PgmData3.HedDBInf.lngWindMax.ToString}     ' 風量（追加）
        For i = g_PgmData3.HedDBInf.lngWindMin To g_PgmData3.HedDBInf.lngWindMax
            ' ReDim Preserve grows the array by one slot per level and keeps the earlier entries;
            ' Trim removes the leading space Str puts before a non-negative number.
            ReDim Preserve aryWind(aryWind.Length)
            aryWind(aryWind.Length - 1) = Trim(Str(i))
        Next
        ' Slot 0 repeats the minimum, so with min 0 and max 2 the table is {"0","0","1","2"}, and
        ' code k of 1 or more shows min + k - 1.
        Dim aryHeater() As String = {g_PgmData3.HedDBInf.lngHeaterMin.ToString}     ' ヒーター
        For i = g_PgmData3.HedDBInf.lngHeaterMin To g_PgmData3.HedDBInf.lngHeaterMax
            ReDim Preserve aryHeater(aryHeater.Length)
            aryHeater(aryHeater.Length - 1) = Trim(Str(i))
        Next
        ' Codes 0 and 1 both read AUTO_F, and levels start at slot 2. Level 0 reads OFF_F, so min
        ' 0 and max 2 gives {AUTO, AUTO, OFF, "1", "2"}.
        Dim aryDehu() As String = {rm.getString("AUTO_F"), rm.getString("AUTO_F")}     ' 除湿
        For i = g_PgmData3.HedDBInf.lngDehuMin To g_PgmData3.HedDBInf.lngDehuMax
            ReDim Preserve aryDehu(aryDehu.Length)
            If i = 0 Then
                aryDehu(aryDehu.Length - 1) = rm.getString("OFF_F")
            Else
                aryDehu(aryDehu.Length - 1) = Trim(Str(i))
            End If
        Next
        ' Same layout as the dehumidify table, built from the lngSubHu range.
        Dim arySubHu() As String = {rm.getString("AUTO_F"), rm.getString("AUTO_F")}     ' 加湿
        For i = g_PgmData3.HedDBInf.lngSubHuMin To g_PgmData3.HedDBInf.lngSubHuMax
            ReDim Preserve arySubHu(arySubHu.Length)
            If i = 0 Then
                arySubHu(arySubHu.Length - 1) = rm.getString("OFF_F")
            Else
                arySubHu(arySubHu.Length - 1) = Trim(Str(i))
            End If
        Next

        '---  ステップ情報表示 ---
        If int_Dot > 0 Then

            '---  ステップ毎の時間を求める ---
            flt_Time = g_GD(g_GEI.int_Kind).GDI(int_Dot).sngTime


            '--- 積算時間の表示 ---
            FrmEditTri.lbl_SumTimeG.Visible = True
            FrmEditTri.txt_SumTimeG.Visible = True
            ' Whole hours plus zero-padded minutes of the cumulative time in seconds. For 3725
            ' this gives 1 hour; 3725 Mod 3600 = 125, and 125 \ 60 = 2, shown as "02".
            FrmEditTri.txt_SumTimeG.Text = CStr(CLng(flt_Time) \ 3600) & " " & rm.getString("HOUR") & " " & (CLng(flt_Time Mod 3600) \ 60).ToString("00") & " " & rm.getString("MIN")
            '２９．０３．２４　追加　ステップのＳＥＣを追加-START-
            If (g_PrgInit.PrgInit.lngCngRate = 1) Then
                ' With lngCngRate set, the leftover seconds are appended: 3725 leaves 5, shown as
                ' "05".
                FrmEditTri.txt_SumTimeG.Text += " " + ((flt_Time Mod 3600) Mod 60).ToString("00") + " " & rm.getString("SEC")
            End If
            '２９．０３．２４　追加-END-

            '--- ステップ間の時間を求める ---
            flt_Time = g_GD(g_GEI.int_Kind).GDI(int_Dot).sngTime - g_GD(g_GEI.int_Kind).GDI(int_Dot - 1).sngTime

            '--- ステップ間時間の表示 ---
            FrmEditTri.Lab_GE_Time.Text = CStr(CLng(flt_Time) \ 3600) & " " & rm.getString("HOUR") & " " & (CLng(flt_Time Mod 3600) \ 60).ToString("00") & " " & rm.getString("MIN")
            '２９．０３．２４　追加　ステップのＳＥＣを追加-START-
            If (g_PrgInit.PrgInit.lngCngRate = 1) Then
                ' Same hour/minute/second formatting as the cumulative time, applied to the
                ' difference from the previous step's cumulative time.
                FrmEditTri.Lab_GE_Time.Text += " " + ((flt_Time Mod 3600) Mod 60).ToString("00") + " " & rm.getString("SEC")
            End If
            '２９．０３．２４　追加-END-

            '--- スペック値 ---
            ' 温度
            If g_GD(0).GDI(int_Dot).bleNot = False Then FrmEditTri.Lab_GE_Temp.Text = g_GD(0).GDI(int_Dot).sngData.ToString(g_PgmData3.HedDBInf.strTempFormat) & " " & rm.getString("ONDO") _
            Else FrmEditTri.Lab_GE_Temp.Text = rm.getstring("NAS")
            ' Humidity values come from series 1, but series 0's bleNot decides the "---" case
            ' first. Only after that does series 1's own flag choose between its value and NAS.
            If g_PrgInit.PrgInit.lngHumi = 1 Then
                FrmEditTri.Lab_GE_Humi_T.Enabled = True
                If g_GD(0).GDI(int_Dot).bleNot = True Then FrmEditTri.Lab_GE_Humi.Text = "---" _
                Else If g_GD(1).GDI(int_Dot).bleNot = False Then FrmEditTri.Lab_GE_Humi.Text = g_GD(1).GDI(int_Dot).sngData.ToString(g_PgmData3.HedDBInf.strHumiFormat) & " " & rm.getString("PRH") _
                Else FrmEditTri.Lab_GE_Humi.Text = rm.getstring("NAS")
            Else
                FrmEditTri.Lab_GE_Humi_T.Enabled = False
                FrmEditTri.Lab_GE_Humi.Text = ""
            End If
            ' The pressure value labels are always disabled and blanked here, whatever lngPress
            ' holds.
            FrmEditTri.Lab_GE_Press_T.Enabled = False
            FrmEditTri.Lab_GE_Press.Text = ""
            FrmEditTri.Lab_GE_PressCtrl_T.Enabled = False
            FrmEditTri.Lab_GE_PressCtrl.Text = ""

            ' The summary reads the Text of labels already written above, so the time,
            ' temperature, humidity and pressure assignments must stay before this point. Fields
            ' set later in this method do not appear in it.
            str_Info = rm.getstring("STEP_N") + ":" + int_Dot.ToString.Trim
            str_Info = str_Info & vbNewLine & FrmEditTri.Lab_GE_TimeT.Text.Trim & FrmEditTri.Lab_GE_Time.Text.Trim
            str_Info = str_Info & vbNewLine & FrmEditTri.Lab_GE_Temp_T.Text.Trim & FrmEditTri.Lab_GE_Temp.Text.Trim
            ' With lngPress set, the pressure lines replace the humidity line. Their value parts
            ' are the empty strings written above, so only the title texts contribute.
            If g_PrgInit.PrgInit.lngPress = 1 Then
                str_Info = str_Info & vbNewLine & FrmEditTri.Lab_GE_Press_T.Text.Trim & FrmEditTri.Lab_GE_Press.Text.Trim
                str_Info = str_Info & vbNewLine & FrmEditTri.Lab_GE_PressCtrl_T.Text.Trim & FrmEditTri.Lab_GE_PressCtrl.Text.Trim
            Else
                str_Info = str_Info & vbNewLine & FrmEditTri.Lab_GE_Humi_T.Text.Trim & FrmEditTri.Lab_GE_Humi.Text.Trim
            End If

            FrmEditTri.lblCurInf.Text = str_Info

            ' Ｒefは選択していればDsp
            If g_PrgInit.PrgInit.lngRef = 1 Then
                ' A step flagged bleNot in series 0 shows "---"; an empty strRef shows AUTO_F; any
                ' other strRef is shown as stored.
                FrmEditTri.Lab_GE_Ref_T.Enabled = True
                If g_GD(0).GDI(int_Dot).bleNot = True Then
                    FrmEditTri.Lab_GE_Ref.Text = "---"
                ElseIf g_GD(g_GEI.int_Kind).GDI(int_Dot).strRef = "" Then
                    FrmEditTri.Lab_GE_Ref.Text = rm.getString("AUTO_F")
                Else : FrmEditTri.Lab_GE_Ref.Text = g_GD(g_GEI.int_Kind).GDI(int_Dot).strRef
                End If
            Else
                FrmEditTri.Lab_GE_Ref_T.Enabled = False
                FrmEditTri.Lab_GE_Ref.Text = ""
            End If

            ' strInert maps code 0 and code 2 to OFF_F and code 1 to ON_F. The "---" shortcut
            ' applies only when lngCompact is 1; otherwise soak is shown even for a step flagged
            ' bleNot.
            If g_PrgInit.PrgInit.lngCompact = 1 AndAlso g_GD(0).GDI(int_Dot).bleNot = True Then _
            FrmEditTri.Lab_GE_SOAK.Text = "---" _
            Else FrmEditTri.Lab_GE_SOAK.Text = strInert(g_GD(g_GEI.int_Kind).GDI(int_Dot).intSoak)     '２９．４．１５　追加　-SOAK-

            If g_PrgInit.PrgInit.lngSample = 1 Then
                FrmEditTri.Lab_GE_Sample_T.Enabled = True
                FrmEditTri.Lab_GE_DevMax_T.Enabled = True
                FrmEditTri.Lab_GE_DevMin_T.Enabled = True
                If g_GD(0).GDI(int_Dot).bleNot = True Then
                    FrmEditTri.Lab_GE_Sample.Text = "---"
                    FrmEditTri.Lab_GE_DevMax.Text = "---"
                    FrmEditTri.Lab_GE_DevMin.Text = "---"
                Else
                    ' The looked-up text is compared with ON_F, which only code 1 yields, so the
                    ' deviation limits appear only for that code and use the temperature format.
                    FrmEditTri.Lab_GE_Sample.Text = strInert(g_GD(g_GEI.int_Kind).GDI(int_Dot).intSample)
                    If FrmEditTri.Lab_GE_Sample.Text = rm.getString("ON_F") Then
                        FrmEditTri.Lab_GE_DevMax.Text = g_GD(g_GEI.int_Kind).GDI(int_Dot).sngDevMax.ToString(g_PgmData3.HedDBInf.strTempFormat)
                        FrmEditTri.Lab_GE_DevMin.Text = g_GD(g_GEI.int_Kind).GDI(int_Dot).sngDevMin.ToString(g_PgmData3.HedDBInf.strTempFormat)
                    Else
                        FrmEditTri.Lab_GE_DevMax.Text = "---"
                        FrmEditTri.Lab_GE_DevMin.Text = "---"
                    End If
                End If
            Else
                FrmEditTri.Lab_GE_Sample_T.Enabled = False
                FrmEditTri.Lab_GE_DevMax_T.Enabled = False
                FrmEditTri.Lab_GE_DevMin_T.Enabled = False
                FrmEditTri.Lab_GE_Sample.Text = ""
                FrmEditTri.Lab_GE_DevMax.Text = ""
                FrmEditTri.Lab_GE_DevMin.Text = ""
            End If

            ' Pause follows the same lngCompact rule and OFF/ON/OFF table as soak.
            If g_PrgInit.PrgInit.lngCompact = 1 AndAlso g_GD(0).GDI(int_Dot).bleNot = True Then _
            FrmEditTri.Lab_GE_Pause.Text = "---" _
            Else FrmEditTri.Lab_GE_Pause.Text = strInert(g_GD(g_GEI.int_Kind).GDI(int_Dot).intPause)     '２９．４．１５　追加　-PAUSE-

            '風量を追加
            If g_PrgInit.PrgInit.lngWind = 1 Then
                FrmEditTri.Lab_GE_Wind_T.Enabled = True
                ' The step's intWind code indexes the table built at the top directly, so code 0
                ' shows the maximum level.
                If g_GD(0).GDI(int_Dot).bleNot = True Then FrmEditTri.Lab_GE_Wind.Text = "---" _
                Else FrmEditTri.Lab_GE_Wind.Text = aryWind(g_GD(g_GEI.int_Kind).GDI(int_Dot).intWind)
            Else
                FrmEditTri.Lab_GE_Wind_T.Enabled = False
                FrmEditTri.Lab_GE_Wind.Text = ""
            End If
            'ヒーターを追加
            If g_PrgInit.PrgInit.lngHeater = 1 Then
                FrmEditTri.Lab_GE_Heater_T.Enabled = True
                ' The heater code indexes aryHeater directly, so code 0 shows the minimum level.
                If g_GD(0).GDI(int_Dot).bleNot = True Then FrmEditTri.Lab_GE_Heater.Text = "---" _
                Else FrmEditTri.Lab_GE_Heater.Text = aryHeater(g_GD(g_GEI.int_Kind).GDI(int_Dot).intHeater)
            Else
                FrmEditTri.Lab_GE_Heater_T.Enabled = False
                FrmEditTri.Lab_GE_Heater.Text = ""
            End If
            '除湿を追加
            If g_PrgInit.PrgInit.lngDehu = 1 Then
                FrmEditTri.Lab_GE_Dehu_T.Enabled = True
                ' Codes 0 and 1 both give AUTO_F from the dehumidify table built above.
                If g_GD(0).GDI(int_Dot).bleNot = True Then FrmEditTri.Lab_GE_Dehu.Text = "---" _
                Else FrmEditTri.Lab_GE_Dehu.Text = aryDehu(g_GD(g_GEI.int_Kind).GDI(int_Dot).intDehu)
            Else
                FrmEditTri.Lab_GE_Dehu_T.Enabled = False
                FrmEditTri.Lab_GE_Dehu.Text = ""
            End If
            '加湿を追加
            If g_PrgInit.PrgInit.lngSubHu = 1 Then
                FrmEditTri.Lab_GE_SubHu_T.Enabled = True
                ' The humidify code indexes arySubHu with the same AUTO/AUTO/levels layout.
                If g_GD(0).GDI(int_Dot).bleNot = True Then FrmEditTri.Lab_GE_SubHu.Text = "---" _
                Else FrmEditTri.Lab_GE_SubHu.Text = arySubHu(g_GD(g_GEI.int_Kind).GDI(int_Dot).intSubHu)
            Else
                FrmEditTri.Lab_GE_SubHu_T.Enabled = False
                FrmEditTri.Lab_GE_SubHu.Text = ""
            End If
            '２９．５．２０　追加　-START-
            '自動排水を追加
            If g_PrgInit.PrgInit.lngAutoDrain = 1 Then
                FrmEditTri.Lab_GE_AutoDrain_T.Enabled = True
                ' Auto-drain reuses the OFF/ON/OFF table shared with soak and pause.
                If g_GD(0).GDI(int_Dot).bleNot = True Then FrmEditTri.Lab_GE_AutoDrain.Text = "---" _
                Else FrmEditTri.Lab_GE_AutoDrain.Text = strInert(g_GD(g_GEI.int_Kind).GDI(int_Dot).intAutoDrain)
            Else
                FrmEditTri.Lab_GE_AutoDrain_T.Enabled = False
                FrmEditTri.Lab_GE_AutoDrain.Text = ""
            End If
            '２９．５．２０　追加　-END-

            '２９．３．２７　追加-START-
            If (g_PrgInit.PrgInit.lngCngRate = 1) Then
                FrmEditTri.Lab_GE_CngRate_T.Enabled = True
                ' IIf evaluates both results before choosing. A rate of exactly 0.0 shows "---";
                ' otherwise the rate is shown with one decimal and ℃/min, e.g. 2 gives "2.0℃/min".
                FrmEditTri.Lab_GE_CngRate.Text = IIf(0.0 = g_GD(g_GEI.int_Kind).GDI(int_Dot).cngRate, "---", g_GD(g_GEI.int_Kind).GDI(int_Dot).cngRate.ToString("0.0") + "℃/min")
            Else
                FrmEditTri.Lab_GE_CngRate_T.Enabled = False
                FrmEditTri.Lab_GE_CngRate.Text = ""
            End If
            '２９．３．２７　追加-END-

            If g_PrgInit.PrgInit.strTS = rm.getString("OFF_F") OrElse g_PrgInit.PrgInit.strTS = "" Then
                ' Time signals are hidden when strTS is empty or equals OFF_F.
                FrmEditTri.Lab_GE_TS_T.Enabled = False
                FrmEditTri.Lab_GE_TS.Text = ""
            ElseIf g_PrgInit.PrgInit.lngCompact = 1 AndAlso g_GD(0).GDI(int_Dot).bleNot = True Then
                FrmEditTri.Lab_GE_TS_T.Enabled = True : FrmEditTri.Lab_GE_TS.Text = "---"
            ElseIf g_GDNow.intTS(0) = 1 Then
                ' A value of 1 in slot 0 of g_GDNow.intTS shows NAS for every step, without
                ' reading the step's own flags.
                FrmEditTri.Lab_GE_TS_T.Enabled = True
                FrmEditTri.Lab_GE_TS.Text = strII
            Else
                Dim i_TimesSignalname As String = ""        '該当タイムシグナル名
                FrmEditTri.Lab_GE_TS_T.Enabled = True
                'すべてオフ或いはすべてオンを考慮して下記を採用
                If g_GD(g_GEI.int_Kind).GDI(int_Dot).intTS Is Nothing Then
                    lngStatus = 0 '2020.6.17
                Else
                    ' Slots 1 to 16 are read, so the step's intTS array needs at least 17
                    ' elements; slot 0 is not used here.
                    For i = 1 To 16
                        lngStatus = lngStatus + g_GD(g_GEI.int_Kind).GDI(int_Dot).intTS(i)
                        ' Only signals set to exactly 1 are listed, each as "n,". The sum above
                        ' still counts other values.
                        If g_GD(g_GEI.int_Kind).GDI(int_Dot).intTS(i) = 1 Then
                            i_TimesSignalname = i_TimesSignalname & Trim(Str(i)) & ","
                        End If
                    Next i
                End If
                ' A sum of 0 (no array, or all zero) shows NAS. A non-zero sum with no slot equal
                ' to 1 shows ALLOFF. Otherwise the list is shown without its trailing comma, e.g.
                ' flags at 2 and 5 build "2,5," and show "2,5".
                If lngStatus = 0 Then
                    FrmEditTri.Lab_GE_TS.Text = strII
                ElseIf i_TimesSignalname = "" Then
                    FrmEditTri.Lab_GE_TS.Text = rm.getString("ALLOFF")
                Else
                    FrmEditTri.Lab_GE_TS.Text = Left(i_TimesSignalname, i_TimesSignalname.Length - 1)
                End If
            End If

            '--- N2/CDA 2012/10/28 ---
            If g_PrgInit.PrgInit.lngPress = 1 Then
                FrmEditTri.Lab_GE_Vent_T.Enabled = True
                FrmEditTri.Lab_GE_InertCnt_T.Enabled = True
                FrmEditTri.Lab_GE_InertMax_T.Enabled = True
                FrmEditTri.Lab_GE_InertMin_T.Enabled = True
                ' Vent uses the same OFF/ON/OFF code table as soak.
                FrmEditTri.Lab_GE_Vent.Text = strInert(g_GD(g_GEI.int_Kind).GDI(int_Dot).intVent)
                If FrmEditTri.Lab_GE_PressCtrl.Text = rm.getString("INERT") Then
                    ' The test above reads Lab_GE_PressCtrl as written earlier in this call. Inert
                    ' counts format as "#0" and the limits use strPressFormat.
                    FrmEditTri.Lab_GE_InertCnt.Text = g_GD(g_GEI.int_Kind).GDI(int_Dot).intInertCnt.ToString("#0")
                    FrmEditTri.Lab_GE_InertMax.Text = g_GD(g_GEI.int_Kind).GDI(int_Dot).intInertMax.ToString(g_PgmData3.HedDBInf.strPressFormat)
                    FrmEditTri.Lab_GE_InertMin.Text = g_GD(g_GEI.int_Kind).GDI(int_Dot).intInertMin.ToString(g_PgmData3.HedDBInf.strPressFormat)
                Else
                    FrmEditTri.Lab_GE_InertCnt.Text = "---"
                    FrmEditTri.Lab_GE_InertMax.Text = "---"
                    FrmEditTri.Lab_GE_InertMin.Text = "---"
                End If
            Else
                ' With pressure off, all vent and inert fields are disabled and blanked.
                FrmEditTri.Lab_GE_Vent_T.Enabled = False
                FrmEditTri.Lab_GE_InertCnt_T.Enabled = False
                FrmEditTri.Lab_GE_InertMax_T.Enabled = False
                FrmEditTri.Lab_GE_InertMin_T.Enabled = False
                FrmEditTri.Lab_GE_Vent.Text = ""
                FrmEditTri.Lab_GE_InertCnt.Text = ""
                FrmEditTri.Lab_GE_InertMax.Text = ""
                FrmEditTri.Lab_GE_InertMin.Text = ""
            End If
            '---------------------------------------
        End If

    End Function
End Module
End Namespace
