' Fills the step information labels of the graph editor form for one point of the graph: a clicked
' time and Y position, or, when intMove is positive, one given step. It first builds lookup tables
' that turn stored setting codes into label text. It then resets the shared g_GDNow record and
' walks the entries of g_GD(0) to find the step in effect at sngTime, handing one entry to
' SetNowData. For a click, label values come from g_GDNow or GetSelData; for a step, they come
' from the g_GD entry at index intMove. Items such as humidity, pressure, wind and the heaters are
' shown only when their g_PrgInit.PrgInit flag equals 1; otherwise their caption is disabled and
' their text cleared.
Option Strict Off

Imports System.Windows.Forms

Partial Module Mdl_GraphEdit

    '************************************************************************************************
    '　機能：現在進行中ステップの温度、湿度、設定/実測の基礎情報を表示するコマンドです。

    '　引数：objFrm　：　フォームオブジェクトの呼出元
    '　　　：sngTime　：　グラフのX座標（時刻）
    '　　　：sngY　：　グラフのY座標
    '　　　：intMove：　０の時、グラフをクリックした時の処理
    '　　　　　　　　　　０でない時、第何ステップの基礎情報を表示するかを示す

    '************************************************************************************************
    Sub NowTimeInfoDsp(ByVal objFrm As FrmEdit, ByVal sngTime As Single, ByVal sngY As Single, Optional ByRef intMove As Integer = 0) 'ｵﾌﾘﾅｼ対応

        ' Index into g_GD(0).GDI during the search; it starts at 0 on every call.
        Dim intTarget As Integer                    'データのレコードポインタ
        Dim blnEND As Boolean                       '終了フラグ
        ' Holds the last entry whose time is not after sngTime; it stays 0 if no entry qualifies,
        ' so the elapsed time is then measured from entry 0.
        Dim intStepNo As Integer                    '選択されたステップの終端ポインタ
        ' These two start empty and zero only once, which is enough because each call runs at most
        ' one of the two time signal listing loops.
        Dim strTS2 As String = ""                   'タイムシグナル(2)
        Dim intTSCnt As Integer = 0                 'タイムシグナル個数
        Dim intCnt As Integer
        Dim sngTime_Disp As Single

        '▼アクセスビット対応 2010/12/09●---------------------------START
        Dim strNAS As String
        '▲アクセスビット対応 2010/12/09~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~END

        Dim strSoak() As String
        ' The option tables below are String arrays despite their prefix. Each label later indexes
        ' one with a stored code, so a code outside the bounds raises an exception and ends the
        ' update in the Catch block.
        Dim intWind() As String
        Dim intHeater() As String
        Dim intDehu() As String
        Dim intSubHu() As String
        Dim strPressCtrl() As String

        Dim strTemp As String

        Try

            'ポインタの初期化
            intTarget = 0
            blnEND = False

            '▼アクセスビット対応 2010/12/09●---------------------------START
            strNAS = rm.getString("NAS")
            '▲アクセスビット対応 2010/12/09~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~END

            'インターフェース
            ReDim strSoak(2)
            ' Shared On/Off table for soak, sample, pause, auto drain and vent: code 1 gives ON_F,
            ' while codes 0 and 2 give OFF_F.
            strSoak(0) = rm.getString("OFF_F")
            strSoak(1) = rm.getString("ON_F")
            strSoak(2) = rm.getString("OFF_F")

            '風速
            ReDim intWind(0)
            ' Index 0 holds the maximum wind value as text, and index k from 1 holds lngWindMin +
            ' k - 1. A range 1..3 gives {"3","1","2","3"}. If min exceeds max, the loop adds
            ' nothing.
            intWind(0) = g_PgmData1.HedDBInf.lngWindMax.ToString
            For intCnt = g_PgmData1.HedDBInf.lngWindMin To g_PgmData1.HedDBInf.lngWindMax
                ReDim Preserve intWind(UBound(intWind) + 1)
                intWind(UBound(intWind)) = Trim$(Str(intCnt))
            Next

            '補助ヒータ
            ReDim intHeater(0)
            ' Same layout as the wind table, except that index 0 repeats the minimum: a range 0..2
            ' gives {"0","0","1","2"}.
            intHeater(0) = g_PgmData1.HedDBInf.lngHeaterMin.ToString
            For intCnt = g_PgmData1.HedDBInf.lngHeaterMin To g_PgmData1.HedDBInf.lngHeaterMax
                ReDim Preserve intHeater(UBound(intHeater) + 1)
                intHeater(UBound(intHeater)) = Trim$(Str(intCnt))
            Next

            '除湿
            ReDim intDehu(1)
            ' Codes 0 and 1 both show AUTO_F, and index k from 2 holds lngDehuMin + k - 2, with
            ' the value 0 shown as OFF_F. A range 0..3 gives {AUTO, AUTO, OFF, "1", "2", "3"}.
            intDehu(0) = rm.getString("AUTO_F")
            intDehu(1) = rm.getString("AUTO_F")
            For intCnt = g_PgmData1.HedDBInf.lngDehuMin To g_PgmData1.HedDBInf.lngDehuMax
                ReDim Preserve intDehu(UBound(intDehu) + 1)
                If intCnt = 0 Then
                    intDehu(UBound(intDehu)) = rm.getString("OFF_F")
                Else
                    intDehu(UBound(intDehu)) = Trim$(Str(intCnt))
                End If
            Next

            '補湿ヒータ
            ReDim intSubHu(1)
            ' Built the same way as the dehumidify table: a range 0..1 gives {AUTO, AUTO, OFF,
            ' "1"}.
            intSubHu(0) = rm.getString("AUTO_F")
            intSubHu(1) = rm.getString("AUTO_F")
            For intCnt = g_PgmData1.HedDBInf.lngSubHuMin To g_PgmData1.HedDBInf.lngSubHuMax
                ReDim Preserve intSubHu(UBound(intSubHu) + 1)
                If intCnt = 0 Then
                    intSubHu(UBound(intSubHu)) = rm.getString("OFF_F")
                Else
                    intSubHu(UBound(intSubHu)) = Trim$(Str(intCnt))
                End If
            Next

            ' Pressure control codes 0 and 1 both read as usual control, and codes 2 to 5 map to
            ' vacuuming, air exposure, inert gas and OFF_F. The inert gas text is compared again
            ' further down to decide whether the inert fields are filled.
            ReDim strPressCtrl(5)
            strPressCtrl(0) = rm.getString("USUALCTRL")        '通常制御
            strPressCtrl(1) = rm.getString("USUALCTRL")
            strPressCtrl(2) = rm.getString("VACUUMING")
            strPressCtrl(3) = rm.getString("AIREXPOSURE")      '外気導入
            strPressCtrl(4) = rm.getString("INERT")            '不活性ガス
            strPressCtrl(5) = rm.getString("OFF_F")            'なし

            'データの初期化
            g_GDNow.sngData = 0
            g_GDNow.sngTime = 0
            g_GDNow.strRef = rm.getString("AUTO_F")
            g_GDNow.intSoak = 0
            ' Gives intTS the indices 0 to 16, all zero. Index 0 is tested as a separate flag, and
            ' indices 1 to 16 are the signal numbers listed below.
            ReDim g_GDNow.intTS(16)

            ' Scans the entries from the start. Each entry not after sngTime updates intStepNo and
            ' passes one entry to SetNowData, and the loop runs until NextStep returns True for
            ' the entry count and the current pointer.
            Do Until blnEND = True
                With g_GD(0).GDI(intTarget)
                    If .sngTime <= sngTime Then
                        intStepNo = intTarget
                        ' At or past the entry count, or on an exact time match, the entry itself
                        ' is used; otherwise the following entry is used. If entries at 0, 3600
                        ' and 7200 are visited in turn and the click is at 5000, intStepNo ends at
                        ' the 3600 entry and the data come from the 7200 entry.
                        If g_GD(0).intCnt <= intTarget Then
                            SetNowData(g_GD(0).GDI(intTarget))
                        Else
                            If g_GD(0).GDI(intTarget).sngTime = sngTime Then
                                SetNowData(g_GD(0).GDI(intTarget))
                            Else
                                SetNowData(g_GD(0).GDI(intTarget + 1))
                            End If
                        End If
                    Else
                        blnEND = True
                    End If
                    ' The NextStep result replaces the flag set just above, so NextStep alone
                    ' decides when the loop stops.
                    blnEND = NextStep(g_GD(0).intCnt, intTarget)
                End With
            Loop
            ' Elapsed time within the step. For a click, it is measured from the start of
            ' intStepNo. For a step number in time mode, it runs from the previous entry's time to
            ' sngTime. Otherwise it is the whole step length between entries intMove - 1 and
            ' intMove; intMove is positive here, so intMove - 1 is at least 0.
            If intMove <= 0 Then
                sngTime_Disp = sngTime - g_GD(0).GDI(intStepNo).sngTime
            Else
                If g_GEI.int_Mode = enmMode.ModeTime Then
                    sngTime_Disp = sngTime - g_GD(0).GDI(intMove - 1).sngTime
                Else
                    sngTime_Disp = g_GD(0).GDI(intMove).sngTime - g_GD(0).GDI(intMove - 1).sngTime
                End If
            End If
            ' Hours and minutes come from whole seconds: 5000 - 3600 = 1400 gives 0 hours and 1400
            ' \ 60 = 23 minutes. CLng rounds the Single rather than truncating it.
            objFrm.Lab_GE_Time.Text = CStr(CLng(sngTime_Disp) \ 3600) & " " & rm.getString("HOUR") & " " & _
                                      (CLng(sngTime_Disp Mod 3600) \ 60).ToString("00") & " " & rm.getString("MIN")
            ' Seconds are appended only when pressure is enabled: 1400 Mod 3600 Mod 60 = 20.
            If g_PrgInit.PrgInit.lngPress = 1 Then
                objFrm.Lab_GE_Time.Text += " " & (sngTime_Disp Mod 3600 Mod 60).ToString("00") & " " & rm.getString("SEC")
            End If

            ' For a click, temperature, humidity and pressure come from GetSelData with the Y
            ' coordinate rounded by CInt, and the pressure control text comes from g_GDNow.
            If intMove <= 0 Then
                objFrm.Lab_GE_Temp.Text = GetSelData(CInt(sngY), enmKind.kindTemp).ToString(g_PgmData1.HedDBInf.strTempFormat) & " " & _
                                          rm.getString("ONDO")
                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    objFrm.Lab_GE_Humi_T.Enabled = True
                    objFrm.Lab_GE_Humi.Text = GetSelData(CInt(sngY), enmKind.kindHumi).ToString(g_PgmData1.HedDBInf.strHumiFormat) & " " & _
                                              rm.getString("PRH")
                Else
                    objFrm.Lab_GE_Humi_T.Enabled = False
                    objFrm.Lab_GE_Humi.Text = ""
                End If
                If g_PrgInit.PrgInit.lngPress = 1 Then
                    objFrm.Lab_GE_Press_T.Enabled = True
                    objFrm.Lab_GE_Press.Text = GetSelData(CInt(sngY), enmKind.kindPress).ToString(g_PgmData1.HedDBInf.strPressFormat) & " " & _
                                                rm.getString("HPA")

                    'パッシブ制御の追加
                    objFrm.Lab_GE_PressCtrl_T.Enabled = True
                    ' The code must be 0 to 5 to index strPressCtrl.
                    objFrm.Lab_GE_PressCtrl.Text = strPressCtrl(g_GDNow.intPressCtrl)

                Else
                    objFrm.Lab_GE_Press_T.Enabled = False
                    objFrm.Lab_GE_Press.Text = ""

                    'パッシブ制御の追加
                    objFrm.Lab_GE_PressCtrl_T.Enabled = False
                    objFrm.Lab_GE_PressCtrl.Text = ""

                End If
            Else
                ' For a step number in time mode, values are read from the entry itself, using
                ' g_GD(0), g_GD(1) and g_GD(2) for temperature, humidity and pressure. In other
                ' modes GetSelData is used, as for a click.
                If g_GEI.int_Mode = enmMode.ModeTime Then
                    objFrm.Lab_GE_Temp.Text = g_GD(0).GDI(intMove).sngData.ToString(g_PgmData1.HedDBInf.strTempFormat) & " " & _
                                              rm.getString("ONDO")
                Else
                    objFrm.Lab_GE_Temp.Text = GetSelData(CInt(sngY), enmKind.kindTemp).ToString(g_PgmData1.HedDBInf.strTempFormat) & " " & _
                                              rm.getString("ONDO")
                End If
                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    objFrm.Lab_GE_Humi_T.Enabled = True
                    If g_GEI.int_Mode = enmMode.ModeTime Then
                        objFrm.Lab_GE_Humi.Text = g_GD(1).GDI(intMove).sngData.ToString(g_PgmData1.HedDBInf.strHumiFormat) & " " & _
                                                  rm.getString("PRH")
                    Else
                        objFrm.Lab_GE_Humi.Text = GetSelData(CInt(sngY), enmKind.kindHumi).ToString(g_PgmData1.HedDBInf.strHumiFormat) & " " & _
                                                  rm.getString("PRH")
                    End If
                Else
                    objFrm.Lab_GE_Humi_T.Enabled = False
                    objFrm.Lab_GE_Humi.Text = ""
                End If
                If g_PrgInit.PrgInit.lngPress = 1 Then
                    objFrm.Lab_GE_Press_T.Enabled = True
                    objFrm.Lab_GE_PressCtrl_T.Enabled = True
                    If g_GEI.int_Mode = enmMode.ModeTime Then
                        objFrm.Lab_GE_Press.Text = g_GD(2).GDI(intMove).sngData.ToString(g_PgmData1.HedDBInf.strPressFormat) & " " & _
                                                   rm.getString("HPA")
                    Else
                        objFrm.Lab_GE_Press.Text = GetSelData(CInt(sngY), enmKind.kindPress).ToString(g_PgmData1.HedDBInf.strPressFormat) & " " & _
                                                   rm.getString("HPA")
                    End If

                    ' Setting values for a step number are read from g_GD(g_GEI.int_Kind), not
                    ' from g_GD(0).
                    objFrm.Lab_GE_PressCtrl.Text = strPressCtrl(g_GD(g_GEI.int_Kind).GDI(intMove).intPressCtrl)

                Else
                    objFrm.Lab_GE_Press_T.Enabled = False
                    objFrm.Lab_GE_Press.Text = ""
                    objFrm.Lab_GE_PressCtrl_T.Enabled = False
                    objFrm.Lab_GE_PressCtrl.Text = ""
                End If
            End If

            ' Builds a caption-plus-value summary for lblCurInf: time, temperature, then pressure
            ' and pressure control when pressure is enabled, or humidity otherwise. It reads the
            ' label texts set above, so it must stay after them.
            strTemp = objFrm.Lab_GE_TimeT.Text.Trim & objFrm.Lab_GE_Time.Text.Trim
            strTemp = strTemp & vbCrLf & objFrm.Lab_GE_Temp_T.Text.Trim & objFrm.Lab_GE_Temp.Text.Trim
            If g_PrgInit.PrgInit.lngPress = 1 Then
                strTemp = strTemp & vbCrLf & objFrm.Lab_GE_Press_T.Text.Trim & objFrm.Lab_GE_Press.Text.Trim
                strTemp = strTemp & vbCrLf & objFrm.Lab_GE_PressCtrl_T.Text.Trim & objFrm.Lab_GE_PressCtrl.Text.Trim
            Else
                'このメソッドの上の方に、Lab_GE_Humi_T.Enabledのことも書いてある
                strTemp = strTemp & vbCrLf & objFrm.Lab_GE_Humi_T.Text.Trim & objFrm.Lab_GE_Humi.Text.Trim
            End If
            objFrm.lblCurInf.Text = strTemp


            '参照/設定の表示処理
            If g_PrgInit.PrgInit.lngRef = 1 Then
                objFrm.Lab_GE_Ref_T.Enabled = True
                If intMove <= 0 Then
                    objFrm.Lab_GE_Ref.Text = g_GDNow.strRef
                Else
                    objFrm.Lab_GE_Ref.Text = g_GD(g_GEI.int_Kind).GDI(intMove).strRef
                End If
            Else
                objFrm.Lab_GE_Ref_T.Enabled = False
                objFrm.Lab_GE_Ref.Text = ""
            End If

            'ソーク制御の追加
            'ｵﾌﾘﾅｼ対応
            If intMove <= 0 Then
                ' Soak is shown without a feature flag and uses the On/Off table, so codes 0 and 2
                ' both read as OFF.
                objFrm.Lab_GE_SOAK.Text = strSoak(g_GDNow.intSoak)
            Else
                objFrm.Lab_GE_SOAK.Text = strSoak(g_GD(g_GEI.int_Kind).GDI(intMove).intSoak)
            End If

            'サンプル制御の追加
            If g_PrgInit.PrgInit.lngSample = 1 Then
                objFrm.Lab_GE_Sample_T.Enabled = True
                objFrm.Lab_GE_DevMax_T.Enabled = True
                objFrm.Lab_GE_DevMin_T.Enabled = True
                If intMove <= 0 Then
                    objFrm.Lab_GE_Sample.Text = strSoak(g_GDNow.intSample)
                Else
                    objFrm.Lab_GE_Sample.Text = strSoak(g_GD(g_GEI.int_Kind).GDI(intMove).intSample)
                End If
                ' Deviation limits are filled only when the sample label just set reads ON_F,
                ' which is code 1; they use the temperature format.
                If objFrm.Lab_GE_Sample.Text = rm.getString("ON_F") Then
                    If intMove <= 0 Then
                        objFrm.Lab_GE_DevMax.Text = g_GDNow.sngDevMax.ToString(g_PgmData1.HedDBInf.strTempFormat)
                        objFrm.Lab_GE_DevMin.Text = g_GDNow.sngDevMin.ToString(g_PgmData1.HedDBInf.strTempFormat)
                    Else
                        objFrm.Lab_GE_DevMax.Text = g_GD(g_GEI.int_Kind).GDI(intMove).sngDevMax.ToString(g_PgmData1.HedDBInf.strTempFormat)
                        objFrm.Lab_GE_DevMin.Text = g_GD(g_GEI.int_Kind).GDI(intMove).sngDevMin.ToString(g_PgmData1.HedDBInf.strTempFormat)
                    End If
                Else
                    objFrm.Lab_GE_DevMax.Text = "---"
                    objFrm.Lab_GE_DevMin.Text = "---"
                End If
            Else
                objFrm.Lab_GE_Sample_T.Enabled = False
                objFrm.Lab_GE_DevMax_T.Enabled = False
                objFrm.Lab_GE_DevMin_T.Enabled = False
                objFrm.Lab_GE_Sample.Text = ""
                objFrm.Lab_GE_DevMax.Text = ""
                objFrm.Lab_GE_DevMin.Text = ""
            End If

            'ポーズ制御の追加
            If intMove <= 0 Then
                ' Like soak, pause has no feature flag.
                objFrm.Lab_GE_Pause.Text = strSoak(g_GDNow.intPause)
            Else
                objFrm.Lab_GE_Pause.Text = strSoak(g_GD(g_GEI.int_Kind).GDI(intMove).intPause)
            End If

            '風速
            If g_PrgInit.PrgInit.lngWind = 1 Then
                objFrm.Lab_GE_Wind_T.Enabled = True
                If intMove <= 0 Then
                    ' The stored wind code is an index into intWind, not the wind value itself:
                    ' with a range 1..3, code 2 shows "2" and code 0 shows "3".
                    objFrm.Lab_GE_Wind.Text = intWind(g_GDNow.intWind)
                Else
                    objFrm.Lab_GE_Wind.Text = intWind(g_GD(g_GEI.int_Kind).GDI(intMove).intWind)
                End If
            Else
                objFrm.Lab_GE_Wind_T.Enabled = False
                objFrm.Lab_GE_Wind.Text = ""
            End If

            '補助ヒータ
            If g_PrgInit.PrgInit.lngHeater = 1 Then
                objFrm.Lab_GE_Heater_T.Enabled = True
                If intMove <= 0 Then
                    ' The heater code indexes intHeater the same way: with a range 0..2, code 1
                    ' shows "0".
                    objFrm.Lab_GE_Heater.Text = intHeater(g_GDNow.intHeater)
                Else
                    objFrm.Lab_GE_Heater.Text = intHeater(g_GD(g_GEI.int_Kind).GDI(intMove).intHeater)
                End If
            Else
                objFrm.Lab_GE_Heater_T.Enabled = False
                objFrm.Lab_GE_Heater.Text = ""
            End If

            '除湿
            If g_PrgInit.PrgInit.lngDehu = 1 Then
                objFrm.Lab_GE_Dehu_T.Enabled = True
                If intMove <= 0 Then
                    ' Dehumidify codes 0 and 1 show AUTO_F; with a range 0..3, code 2 shows OFF_F
                    ' and code 5 shows "3".
                    objFrm.Lab_GE_Dehu.Text = intDehu(g_GDNow.intDehu)
                Else
                    objFrm.Lab_GE_Dehu.Text = intDehu(g_GD(g_GEI.int_Kind).GDI(intMove).intDehu)
                End If
            Else
                objFrm.Lab_GE_Dehu_T.Enabled = False
                objFrm.Lab_GE_Dehu.Text = ""
            End If

            '補湿ヒータ
            If g_PrgInit.PrgInit.lngSubHu = 1 Then
                objFrm.Lab_GE_SubHu_T.Enabled = True
                If intMove <= 0 Then
                    objFrm.Lab_GE_SubHu.Text = intSubHu(g_GDNow.intSubHu)
                Else
                    objFrm.Lab_GE_SubHu.Text = intSubHu(g_GD(g_GEI.int_Kind).GDI(intMove).intSubHu)
                End If
            Else
                objFrm.Lab_GE_SubHu_T.Enabled = False
                objFrm.Lab_GE_SubHu.Text = ""
            End If

            'Auto Drainの追加
            If g_PrgInit.PrgInit.lngAutoDrain = 1 Then
                objFrm.Lab_GE_AutoDrain_T.Enabled = True
                If intMove <= 0 Then
                    ' Auto drain uses the On/Off table, so only code 1 shows ON_F.
                    objFrm.Lab_GE_AutoDrain.Text = strSoak(g_GDNow.intAutoDrain)
                Else
                    objFrm.Lab_GE_AutoDrain.Text = strSoak(g_GD(g_GEI.int_Kind).GDI(intMove).intAutoDrain)
                End If
            Else
                objFrm.Lab_GE_AutoDrain_T.Enabled = False
                objFrm.Lab_GE_AutoDrain.Text = ""
            End If

            'タイムシグナル表示処理
            '何もしないを選択したら、グレーアウト
            If g_PrgInit.PrgInit.strTS = rm.getString("OFF_F") _
               OrElse g_PrgInit.PrgInit.strTS = "" Then
                ' The time signal is greyed out when the setting text equals OFF_F or is empty.
                objFrm.Lab_GE_TS_T.Enabled = False
                objFrm.Lab_GE_TS.Text = ""
                'タイムシグナル表示がONなら、ON位置をリストアップ
            Else
                If intMove <= 0 Then
                    ' If index 0 is 1, strNAS is shown with no listing. Otherwise signals 1 to 16
                    ' are summed and those equal to 1 are listed: intTS(3) = 1 and intTS(7) = 1
                    ' give "3,7,", and Left$ then drops the trailing comma to give "3,7".
                    If g_GDNow.intTS(0) = 1 Then
                        objFrm.Lab_GE_TS_T.Enabled = True
                        objFrm.Lab_GE_TS.Text = strNAS
                    Else
                        objFrm.Lab_GE_TS_T.Enabled = True
                        For intCnt = 1 To 16
                            intTSCnt = intTSCnt + g_GDNow.intTS(intCnt)
                            If g_GDNow.intTS(intCnt) = 1 Then
                                strTS2 = strTS2 & Trim$(Str$(intCnt)) & ","
                            End If
                        Next intCnt
                        ' A zero sum also shows strNAS. ALLOFF appears only when the sum is
                        ' non-zero but no element equals 1, such as when an element holds 2.
                        If intTSCnt = 0 Then
                            objFrm.Lab_GE_TS.Text = strNAS
                        Else
                            If strTS2 = "" Then
                                objFrm.Lab_GE_TS.Text = rm.getString("ALLOFF")
                            Else
                                objFrm.Lab_GE_TS.Text = Left$(strTS2, strTS2.Length - 1)
                            End If
                        End If
                    End If
                Else
                    ' Same listing for a step number, read from the step entry's intTS, which must
                    ' reach index 16.
                    If g_GD(g_GEI.int_Kind).GDI(intMove).intTS(0) = 1 Then
                        objFrm.Lab_GE_TS_T.Enabled = True
                        objFrm.Lab_GE_TS.Text = strNAS
                    Else
                        objFrm.Lab_GE_TS_T.Enabled = True
                        For intCnt = 1 To 16
                            intTSCnt = intTSCnt + g_GD(g_GEI.int_Kind).GDI(intMove).intTS(intCnt)
                            If g_GD(g_GEI.int_Kind).GDI(intMove).intTS(intCnt) = 1 Then
                                strTS2 = strTS2 & Trim$(Str$(intCnt)) & ","
                            End If
                        Next intCnt
                        If intTSCnt = 0 Then
                            objFrm.Lab_GE_TS.Text = strNAS
                        Else
                            If strTS2 = "" Then
                                objFrm.Lab_GE_TS.Text = rm.getString("ALLOFF")
                            Else
                                objFrm.Lab_GE_TS.Text = Left$(strTS2, strTS2.Length - 1)
                            End If
                        End If
                    End If
                End If
            End If

            '真空ベントONの除湿
            If g_PrgInit.PrgInit.lngPress = 1 Then
                ' Vent and inert fields follow the pressure flag. The inert count and limits are
                ' filled only when the pressure control label set earlier in this call reads the
                ' inert gas text, so that label must be assigned first.
                objFrm.Lab_GE_Vent_T.Enabled = True
                objFrm.Lab_GE_InertCnt_T.Enabled = True
                objFrm.Lab_GE_InertMax_T.Enabled = True                '20170123
                objFrm.Lab_GE_InertMin_T.Enabled = True                '20170123
                If intMove <= 0 Then
                    objFrm.Lab_GE_Vent.Text = strSoak(g_GDNow.intVent)

                    If objFrm.Lab_GE_PressCtrl.Text = rm.getString("INERT") Then
                        ' The count uses "#0", so zero shows as "0"; the limits use the pressure
                        ' format.
                        objFrm.Lab_GE_InertCnt.Text = g_GDNow.intInertCnt.ToString("#0")
                        '-----------------------20170123-------------------------------
                        objFrm.Lab_GE_InertMax.Text = g_GDNow.intInertMax.ToString(g_PgmData1.HedDBInf.strPressFormat)
                        objFrm.Lab_GE_InertMin.Text = g_GDNow.intInertMin.ToString(g_PgmData1.HedDBInf.strPressFormat)
                        '--------------------------------------------------------------
                    Else
                        objFrm.Lab_GE_InertCnt.Text = "---"
                        '-----------------------20170123-------------------------------
                        objFrm.Lab_GE_InertMax.Text = "---"
                        objFrm.Lab_GE_InertMin.Text = "---"
                        '--------------------------------------------------------------
                    End If
                Else
                    ' For a step number, the vent code and inert values come from the step entry
                    ' of g_GD(g_GEI.int_Kind).
                    objFrm.Lab_GE_Vent.Text = strSoak(g_GD(g_GEI.int_Kind).GDI(intMove).intVent)

                    If objFrm.Lab_GE_PressCtrl.Text = rm.getString("INERT") Then
                        objFrm.Lab_GE_InertCnt.Text = g_GD(g_GEI.int_Kind).GDI(intMove).intInertCnt.ToString("#0")
                        '-----------------------20170123-------------------------------
                        objFrm.Lab_GE_InertMax.Text = g_GD(g_GEI.int_Kind).GDI(intMove).intInertMax.ToString(g_PgmData1.HedDBInf.strPressFormat)
                        objFrm.Lab_GE_InertMin.Text = g_GD(g_GEI.int_Kind).GDI(intMove).intInertMin.ToString(g_PgmData1.HedDBInf.strPressFormat)
                        '--------------------------------------------------------------
                    Else
                        objFrm.Lab_GE_InertCnt.Text = "---"
                        '-----------------------20170123-------------------------------
                        objFrm.Lab_GE_InertMax.Text = "---"
                        objFrm.Lab_GE_InertMin.Text = "---"
                        '--------------------------------------------------------------
                    End If
                End If
            Else
                objFrm.Lab_GE_Vent_T.Enabled = False
                objFrm.Lab_GE_InertCnt_T.Enabled = False
                objFrm.Lab_GE_InertMax_T.Enabled = False                '20170123
                objFrm.Lab_GE_InertMin_T.Enabled = False                '20170123
                objFrm.Lab_GE_Vent.Text = ""
                objFrm.Lab_GE_InertCnt.Text = ""
                objFrm.Lab_GE_InertMax.Text = ""                        '20170123
                objFrm.Lab_GE_InertMin.Text = ""                        '20170123
            End If

        Catch ex As Exception
            ' Any failure, such as a code outside its table, shows the exception message; labels
            ' not yet reached keep their previous text.
            MessageBox.Show(ex.Message, _
                            "ERROR", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
        End Try

    End Sub

End Module
