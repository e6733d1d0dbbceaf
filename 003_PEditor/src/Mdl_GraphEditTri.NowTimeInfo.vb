' Fills the graph editor's information panel for one position on the chart: elapsed time, measured
' values and every control setting, written into the labels of the form passed in. It first turns
' configured ranges and resource strings into lookup tables, resets the shared g_GDNow record, and
' scans the first series g_GD(0) for the row covering sngTime, passing that row to SetNowData.
' When intMove is 0 or less, settings are read from g_GDNow and values come from sngY through
' GetSelData. When intMove is positive, they come from row intMove of the series chosen by
' g_GEI.int_Kind, or, in time mode, straight from series 0, 1 and 2. Each optional item is shown
' only when its g_PrgInit.PrgInit flag equals 1; otherwise its caption is disabled and its value
' blanked.
Option Strict Off
Option Explicit On

Namespace EditTri
Partial Module Mdl_GraphEditTri
    '次の行の時刻とデータ値
    Public Sub NowTimeInfoDsp(ByVal objFrm As FrmEditTri, ByVal sngTime As Single, _
        ByVal sngY As Single, Optional ByRef intMove As Integer = 0)
        ' Row index into g_GD(0).GDI during the search; nothing inside the loop changes it, so it
        ' is advanced only through the NextStep call.
        Dim i As Integer
        Dim w_end As Boolean
        ' Index of the last row whose time is at or before sngTime; it keeps its default 0 if no
        ' row qualifies, so the elapsed time is then measured from row 0.
        Dim w_NowS As Integer
        Dim key As Integer
        ' The channel total and the list below are set once before any branch, which is enough
        ' because only one of the two channel-listing blocks runs per call.
        Dim sum As Integer
        Dim w_stp As String
        Dim w_Nas As String
        Dim w_tm As Single
        Dim w_Sample() As String
        Dim w_wind() As String
        Dim w_heat() As String
        Dim w_dehu() As String
        Dim w_subhu() As String
        Dim w_pctrl() As String
        Dim w_OBJ As String

        Try
            i = 0
            w_end = False
            w_stp = ""
            sum = 0
            w_Nas = rm.getString("NAS")
            ' Maps a stored switch value to text: 0 and 2 give OFF_F, 1 gives ON_F. Soak, sample,
            ' pause, auto drain and vent all index this table.
            w_Sample = {rm.getString("OFF_F"), rm.getString("ON_F"), rm.getString("OFF_F")}
            ' Element 0 holds the maximum, then one entry per value from min to max, so a stored
            ' index n of 1 or more shows min + n - 1; with min 1 and max 3 the table is 3, 1, 2,
            ' 3.
            w_wind = {g_PgmData3.HedDBInf.lngWindMax.ToString}
            For key = g_PgmData3.HedDBInf.lngWindMin To g_PgmData3.HedDBInf.lngWindMax
                ReDim Preserve w_wind(w_wind.Length)
                w_wind(w_wind.Length - 1) = Trim(Str(key))
            Next
            ' Same layout as the wind table, except element 0 holds the minimum; with min 0 and
            ' max 2 the table is 0, 0, 1, 2.
            w_heat = {g_PgmData3.HedDBInf.lngHeaterMin.ToString}
            For key = g_PgmData3.HedDBInf.lngHeaterMin To g_PgmData3.HedDBInf.lngHeaterMax
                ReDim Preserve w_heat(w_heat.Length)
                w_heat(w_heat.Length - 1) = Trim(Str(key))
            Next
            ' Indexes 0 and 1 both give AUTO_F, and range values start at index 2, with 0 shown as
            ' OFF_F; with min 0 and max 3 the table is AUTO, AUTO, OFF, 1, 2, 3, so a stored 3
            ' shows 1.
            w_dehu = {rm.getString("AUTO_F"), rm.getString("AUTO_F")}
            For key = g_PgmData3.HedDBInf.lngDehuMin To g_PgmData3.HedDBInf.lngDehuMax
                ReDim Preserve w_dehu(w_dehu.Length)
                If key = 0 Then
                    w_dehu(w_dehu.Length - 1) = rm.getString("OFF_F")
                Else
                    w_dehu(w_dehu.Length - 1) = Trim(Str(key))
                End If
            Next
            ' Built exactly like the dehumidifier table, so a stored value maps the same way.
            w_subhu = {rm.getString("AUTO_F"), rm.getString("AUTO_F")}
            For key = g_PgmData3.HedDBInf.lngSubHuMin To g_PgmData3.HedDBInf.lngSubHuMax
                ReDim Preserve w_subhu(w_subhu.Length)
                If key = 0 Then
                    w_subhu(w_subhu.Length - 1) = rm.getString("OFF_F")
                Else
                    w_subhu(w_subhu.Length - 1) = Trim(Str(key))
                End If
            Next
            ' Pressure-control modes by stored index: 0 and 1 usual control, 2 vacuuming, 3 air
            ' exposure, 4 inert, 5 off.
            w_pctrl = {rm.getString("USUALCTRL"), rm.getString("USUALCTRL"), rm.getString("VACUUMING"), rm.getString("AIREXPOSURE"), rm.getString("INERT"), rm.getString("OFF_F")}
            '初期設定
            g_GDNow.sngData = 0
            ' g_GDNow is reset before the search, so fields not filled from a row keep these
            ' defaults, such as the AUTO_F reference text.
            g_GDNow.sngTime = 0
            g_GDNow.strRef = rm.getString("AUTO_F")
            g_GDNow.intSoak = 0
            ' Gives 17 zeroed entries: index 0 is the all-channels flag, 1 to 16 are the channels
            ' listed near the end.
            ReDim g_GDNow.intTS(16)

            '一致時刻のデータ検索
            Do Until w_end = True
                ' A row at or before the cursor time becomes the current row; the first later row
                ' leaves the search.
                If g_GD(0).GDI(i).sngTime <= sngTime Then
                    w_NowS = i
                    ' For a row at 600 with sngTime 900, the time is past that row but not equal,
                    ' so the next row i + 1 is loaded; with sngTime 600, or at the last counted
                    ' row, row i itself is loaded.
                    If (g_GD(0).intCnt <= i) OrElse (g_GD(0).GDI(i).sngTime = sngTime) Then
                        '行き過ぎとの一致
                        SetNowData(g_GD(0).GDI(i))
                    Else
                        '行き過ぎ
                        SetNowData(g_GD(0).GDI(i + 1))
                    End If
                Else
                    w_end = True
                End If
                ' The exit flag is taken from NextStep on every pass, replacing the value set in
                ' the Else branch above.
                w_end = NextStep(g_GD(0).intCnt, i)
            Loop
            ' Not moving: the time shown is how far the cursor lies past the start of its row.
            If intMove <= 0 Then
                w_tm = sngTime - g_GD(0).GDI(w_NowS).sngTime
            Else
                '移動してるとき
                If g_GEI.int_Mode = enmMode.ModeTime Then
                    ' Moving in time mode: measured from the point before the moved one, so
                    ' intMove must be at least 1 here.
                    w_tm = sngTime - g_GD(0).GDI(intMove - 1).sngTime
                Else
                    ' Other modes show the length of the moved segment, the time between points
                    ' intMove - 1 and intMove.
                    w_tm = g_GD(0).GDI(intMove).sngTime - g_GD(0).GDI(intMove - 1).sngTime
                End If
            End If
            'Time表示
            objFrm.Lab_GE_Time.Text = (w_tm \ 3600) & " " & rm.getString("HOUR") & _
                " " & ((w_tm Mod 3600) \ 60).ToString("00") & " " & rm.getString("MIN")
            ' The \ operator rounds w_tm to a whole number before dividing: for 3725, 3725 \ 3600
            ' = 1 hour and 125 \ 60 = 2 minutes, giving 1 and 02; the seconds part, 125 Mod 60 = 5
            ' shown as 05, is added only when lngCngRate is 1.
            If g_PrgInit.PrgInit.lngCngRate = 1 Then
                objFrm.Lab_GE_Time.Text += " " & ((w_tm Mod 3600) Mod 60).ToString("00") & " " & rm.getString("SEC")
            End If
            '現在値表示
            If intMove <= 0 Then
                ' Not moving: temperature is read from the Y position through GetSelData rather
                ' than from a stored row.
                objFrm.Lab_GE_Temp.Text = GetSelData(sngY, enmKind.kindTemp).ToString(g_PgmData3.HedDBInf.strTempFormat) & " " & rm.getString("ONDO")
                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    objFrm.Lab_GE_Humi_T.Enabled = True
                    objFrm.Lab_GE_Humi.Text = GetSelData(sngY, enmKind.kindHumi).ToString(g_PgmData3.HedDBInf.strHumiFormat) & " " & rm.getString("PRH")
                Else
                    objFrm.Lab_GE_Humi_T.Enabled = False
                    objFrm.Lab_GE_Humi.Text = ""
                End If
                ' Pressure value and its control text are cleared on this path whatever lngPress
                ' says.
                objFrm.Lab_GE_Press_T.Enabled = False
                objFrm.Lab_GE_Press.Text = ""
                objFrm.Lab_GE_PressCtrl_T.Enabled = False
                objFrm.Lab_GE_PressCtrl.Text = ""
            Else
                ' In time mode the values are read from the moved row: series 0 for temperature, 1
                ' for humidity, 2 for pressure.
                If g_GEI.int_Mode = enmMode.ModeTime Then
                    objFrm.Lab_GE_Temp.Text = g_GD(0).GDI(intMove).sngData.ToString(g_PgmData3.HedDBInf.strTempFormat) & " " & rm.getString("ONDO")
                Else
                    objFrm.Lab_GE_Temp.Text = GetSelData(sngY, enmKind.kindTemp).ToString(g_PgmData3.HedDBInf.strTempFormat) & " " & rm.getString("ONDO")
                End If
                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    objFrm.Lab_GE_Humi_T.Enabled = True
                    If g_GEI.int_Mode = enmMode.ModeTime Then
                        objFrm.Lab_GE_Humi.Text = g_GD(1).GDI(intMove).sngData.ToString(g_PgmData3.HedDBInf.strHumiFormat) & " " & rm.getString("PRH")
                    Else
                        objFrm.Lab_GE_Humi.Text = GetSelData(sngY, enmKind.kindHumi).ToString(g_PgmData3.HedDBInf.strHumiFormat) & " " & rm.getString("PRH")
                    End If
                Else
                    objFrm.Lab_GE_Humi_T.Enabled = False
                    objFrm.Lab_GE_Humi.Text = ""
                End If
                If g_PrgInit.PrgInit.lngPress = 1 Then
                    objFrm.Lab_GE_Press_T.Enabled = True
                    objFrm.Lab_GE_PressCtrl_T.Enabled = True
                    If g_GEI.int_Mode = enmMode.ModeTime Then
                        objFrm.Lab_GE_Press.Text = g_GD(2).GDI(intMove).sngData.ToString(g_PgmData3.HedDBInf.strPressFormat) & " " & rm.getString("HPA")
                    Else
                        objFrm.Lab_GE_Press.Text = GetSelData(sngY, enmKind.kindPress).ToString(g_PgmData3.HedDBInf.strPressFormat) & " " & rm.getString("HPA")
                    End If
                    ' The stored control mode indexes w_pctrl, so it must lie between 0 and 5.
                    objFrm.Lab_GE_PressCtrl.Text = w_pctrl(g_GD(g_GEI.int_Kind).GDI(intMove).intPressCtrl)
                Else
                    objFrm.Lab_GE_Press_T.Enabled = False
                    objFrm.Lab_GE_Press.Text = ""
                    objFrm.Lab_GE_PressCtrl_T.Enabled = False
                    objFrm.Lab_GE_PressCtrl.Text = ""
                End If
            End If
            '情報表示用
            w_OBJ = objFrm.Lab_GE_TimeT.Text.Trim & objFrm.Lab_GE_Time.Text.Trim
            ' Summary text joins caption and value for time, temperature and humidity on separate
            ' lines; the humidity caption text is included even when its label was disabled.
            w_OBJ &= vbNewLine & objFrm.Lab_GE_Temp_T.Text.Trim & objFrm.Lab_GE_Temp.Text.Trim
            w_OBJ &= vbNewLine & objFrm.Lab_GE_Humi_T.Text.Trim & objFrm.Lab_GE_Humi.Text.Trim
            objFrm.lblCurInf.Text = w_OBJ

            ' Reference text comes from g_GDNow when not moving, else from the moved row of the
            ' selected series.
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

            If intMove <= 0 Then
                ' Soak is shown for every configuration, with no option flag checked.
                objFrm.Lab_GE_SOAK.Text = w_Sample(g_GDNow.intSoak)
            Else
                objFrm.Lab_GE_SOAK.Text = w_Sample(g_GD(g_GEI.int_Kind).GDI(intMove).intSoak)
            End If

            If g_PrgInit.PrgInit.lngSample = 1 Then
                objFrm.Lab_GE_Sample_T.Enabled = True
                objFrm.Lab_GE_DevMax_T.Enabled = True
                objFrm.Lab_GE_DevMin_T.Enabled = True
                If intMove <= 0 Then
                    objFrm.Lab_GE_Sample.Text = w_Sample(g_GDNow.intSample)
                Else
                    objFrm.Lab_GE_Sample.Text = w_Sample(g_GD(g_GEI.int_Kind).GDI(intMove).intSample)
                End If
                ' Deviation limits are shown only when the sample label reads ON_F; otherwise they
                ' show ---.
                If (objFrm.Lab_GE_Sample.Text = rm.getString("ON_F")) Then
                    If intMove <= 0 Then
                        objFrm.Lab_GE_DevMax.Text = g_GDNow.sngDevMax.ToString(g_PgmData3.HedDBInf.strTempFormat)
                        objFrm.Lab_GE_DevMin.Text = g_GDNow.sngDevMin.ToString(g_PgmData3.HedDBInf.strTempFormat)
                    Else
                        objFrm.Lab_GE_DevMax.Text = g_GD(g_GEI.int_Kind).GDI(intMove).sngDevMax.ToString(g_PgmData3.HedDBInf.strTempFormat)
                        objFrm.Lab_GE_DevMin.Text = g_GD(g_GEI.int_Kind).GDI(intMove).sngDevMin.ToString(g_PgmData3.HedDBInf.strTempFormat)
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

            If intMove <= 0 Then
                ' Pause, like soak, is always shown through the on/off table.
                objFrm.Lab_GE_Pause.Text = w_Sample(g_GDNow.intPause)
            Else
                objFrm.Lab_GE_Pause.Text = w_Sample(g_GD(g_GEI.int_Kind).GDI(intMove).intPause)
            End If

            If g_PrgInit.PrgInit.lngWind = 1 Then
                objFrm.Lab_GE_Wind_T.Enabled = True
                If intMove <= 0 Then
                    ' The stored wind value is an index into w_wind, with its offset layout, not
                    ' the wind level itself.
                    objFrm.Lab_GE_Wind.Text = w_wind(g_GDNow.intWind)
                Else
                    objFrm.Lab_GE_Wind.Text = w_wind(g_GD(g_GEI.int_Kind).GDI(intMove).intWind)
                End If
            Else
                objFrm.Lab_GE_Wind_T.Enabled = False
                objFrm.Lab_GE_Wind.Text = ""
            End If

            If g_PrgInit.PrgInit.lngHeater = 1 Then
                objFrm.Lab_GE_Heater_T.Enabled = True
                If intMove <= 0 Then
                    ' The stored heater value indexes w_heat, whose element 0 repeats the minimum.
                    objFrm.Lab_GE_Heater.Text = w_heat(g_GDNow.intHeater)
                Else
                    objFrm.Lab_GE_Heater.Text = w_heat(g_GD(g_GEI.int_Kind).GDI(intMove).intHeater)
                End If
            Else
                objFrm.Lab_GE_Heater_T.Enabled = False
                objFrm.Lab_GE_Heater.Text = ""
            End If

            If g_PrgInit.PrgInit.lngDehu = 1 Then
                objFrm.Lab_GE_Dehu_T.Enabled = True
                If intMove <= 0 Then
                    ' The stored dehumidifier value indexes w_dehu, where 0 and 1 read as AUTO_F.
                    objFrm.Lab_GE_Dehu.Text = w_dehu(g_GDNow.intDehu)
                Else
                    objFrm.Lab_GE_Dehu.Text = w_dehu(g_GD(g_GEI.int_Kind).GDI(intMove).intDehu)
                End If
            Else
                objFrm.Lab_GE_Dehu_T.Enabled = False
                objFrm.Lab_GE_Dehu.Text = ""
            End If

            If g_PrgInit.PrgInit.lngSubHu = 1 Then
                objFrm.Lab_GE_SubHu_T.Enabled = True
                If intMove <= 0 Then
                    ' Sub humidifier uses the same indexing as the dehumidifier.
                    objFrm.Lab_GE_SubHu.Text = w_subhu(g_GDNow.intSubHu)
                Else
                    objFrm.Lab_GE_SubHu.Text = w_subhu(g_GD(g_GEI.int_Kind).GDI(intMove).intSubHu)
                End If
            Else
                objFrm.Lab_GE_SubHu_T.Enabled = False
                objFrm.Lab_GE_SubHu.Text = ""
            End If

            If g_PrgInit.PrgInit.lngAutoDrain = 1 Then
                objFrm.Lab_GE_AutoDrain_T.Enabled = True
                If intMove <= 0 Then
                    ' Auto drain reuses the on/off table.
                    objFrm.Lab_GE_AutoDrain.Text = w_Sample(g_GDNow.intAutoDrain)
                Else
                    objFrm.Lab_GE_AutoDrain.Text = w_Sample(g_GD(g_GEI.int_Kind).GDI(intMove).intAutoDrain)
                End If
            Else
                objFrm.Lab_GE_AutoDrain_T.Enabled = False
                objFrm.Lab_GE_AutoDrain.Text = ""
            End If

            If g_PrgInit.PrgInit.lngCngRate = 1 Then
                objFrm.Lab_GE_CngRate_T.Enabled = True
                If intMove <= 0 Then
                    ' A rate of exactly 0.0 shows ---; any other value is shown to one decimal
                    ' with ℃/min. IIf evaluates both branches, and the result is an Object that
                    ' Option Strict Off lets the label accept.
                    objFrm.Lab_GE_CngRate.Text = IIf(0.0 = g_GDNow.cngRate, "---", g_GDNow.cngRate.ToString("0.0") & "℃/min")
                Else
                    objFrm.Lab_GE_CngRate.Text = IIf(0.0 = g_GD(g_GEI.int_Kind).GDI(intMove).cngRate, "---", g_GD(g_GEI.int_Kind).GDI(intMove).cngRate.ToString("0.0") & "℃/min")
                End If
            Else
                objFrm.Lab_GE_CngRate_T.Enabled = False
                objFrm.Lab_GE_CngRate.Text = ""
            End If

            ' The channel item is hidden when the configured setting is OFF_F or empty.
            If (g_PrgInit.PrgInit.strTS = rm.getString("OFF_F")) OrElse (g_PrgInit.PrgInit.strTS = "") Then
                '全てON固定
                objFrm.Lab_GE_TS_T.Enabled = False
                objFrm.Lab_GE_TS.Text = ""
            Else
                If intMove <= 0 Then
                    ' A 1 in entry 0 shows the w_Nas text without looking at individual channels.
                    If g_GDNow.intTS(0) = 1 Then
                        objFrm.Lab_GE_TS_T.Enabled = True
                        objFrm.Lab_GE_TS.Text = w_Nas
                    Else
                        objFrm.Lab_GE_TS_T.Enabled = True
                        ' Totals channels 1 to 16 and lists those equal to 1; channels 3 and 7 set
                        ' give 3,7, after which the trailing comma is dropped.
                        For key = 1 To 16
                            sum = sum + g_GDNow.intTS(key)
                            If (g_GDNow.intTS(key) = 1) Then
                                w_stp = w_stp & Trim(Str(key)) & ","
                            End If
                        Next key
                        ' A total of 0 shows w_Nas (as happens with the 17 zeros from the reset if
                        ' no row replaced them); a nonzero total with no entry equal to 1 shows
                        ' ALLOFF.
                        If sum = 0 Then
                            objFrm.Lab_GE_TS.Text = w_Nas
                        ElseIf (w_stp = "") Then
                            objFrm.Lab_GE_TS.Text = rm.getString("ALLOFF")
                        Else
                            objFrm.Lab_GE_TS.Text = Left(w_stp, w_stp.Length - 1)
                        End If
                    End If
                Else
                    If g_GD(g_GEI.int_Kind).GDI(intMove).intTS(0) = 1 Then
                        objFrm.Lab_GE_TS_T.Enabled = True
                        objFrm.Lab_GE_TS.Text = w_Nas
                    Else
                        objFrm.Lab_GE_TS_T.Enabled = True
                        ' Same channel rules, applied to the moved row of the selected series.
                        For key = 1 To 16
                            sum = sum + g_GD(g_GEI.int_Kind).GDI(intMove).intTS(key)
                            If (g_GD(g_GEI.int_Kind).GDI(intMove).intTS(key) = 1) Then
                                w_stp = w_stp & Trim(Str(key)) & ","
                            End If
                        Next key
                        If sum = 0 Then
                            objFrm.Lab_GE_TS.Text = w_Nas
                        ElseIf (w_stp = "") Then
                            objFrm.Lab_GE_TS.Text = rm.getString("ALLOFF")
                        Else
                            objFrm.Lab_GE_TS.Text = Left(w_stp, w_stp.Length - 1)
                        End If
                    End If
                End If
            End If

            If g_PrgInit.PrgInit.lngPress = 1 Then
                objFrm.Lab_GE_Vent_T.Enabled = True
                objFrm.Lab_GE_InertCnt_T.Enabled = True
                objFrm.Lab_GE_InertMax_T.Enabled = True
                objFrm.Lab_GE_InertMin_T.Enabled = True
                If intMove <= 0 Then
                    objFrm.Lab_GE_Vent.Text = w_Sample(g_GDNow.intVent)
                    ' Inert details depend on the pressure-control label set earlier, which only
                    ' the moving path fills; the not-moving path cleared it, so this path normally
                    ' shows ---.
                    If (objFrm.Lab_GE_PressCtrl.Text = rm.getString("INERT")) Then
                        objFrm.Lab_GE_InertCnt.Text = g_GDNow.intInertCnt.ToString("#0")
                        objFrm.Lab_GE_InertMax.Text = g_GDNow.intInertMax.ToString(g_PgmData3.HedDBInf.strPressFormat)
                        objFrm.Lab_GE_InertMin.Text = g_GDNow.intInertMin.ToString(g_PgmData3.HedDBInf.strPressFormat)
                    Else
                        objFrm.Lab_GE_InertCnt.Text = "---"
                        objFrm.Lab_GE_InertMax.Text = "---"
                        objFrm.Lab_GE_InertMin.Text = "---"
                    End If
                Else
                    objFrm.Lab_GE_Vent.Text = w_Sample(g_GD(g_GEI.int_Kind).GDI(intMove).intVent)
                    If (objFrm.Lab_GE_PressCtrl.Text = rm.getString("INERT")) Then
                        objFrm.Lab_GE_InertCnt.Text = g_GD(g_GEI.int_Kind).GDI(intMove).intInertCnt.ToString("#0")
                        objFrm.Lab_GE_InertMax.Text = g_GD(g_GEI.int_Kind).GDI(intMove).intInertMax.ToString(g_PgmData3.HedDBInf.strPressFormat)
                        objFrm.Lab_GE_InertMin.Text = g_GD(g_GEI.int_Kind).GDI(intMove).intInertMin.ToString(g_PgmData3.HedDBInf.strPressFormat)
                    Else
                        objFrm.Lab_GE_InertCnt.Text = "---"
                        objFrm.Lab_GE_InertMax.Text = "---"
                        objFrm.Lab_GE_InertMin.Text = "---"
                    End If
                End If
            Else
                objFrm.Lab_GE_Vent_T.Enabled = False
                objFrm.Lab_GE_InertCnt_T.Enabled = False
                objFrm.Lab_GE_InertMax_T.Enabled = False
                objFrm.Lab_GE_InertMin_T.Enabled = False
                objFrm.Lab_GE_Vent.Text = ""
                objFrm.Lab_GE_InertCnt.Text = ""
                objFrm.Lab_GE_InertMax.Text = ""
                objFrm.Lab_GE_InertMin.Text = ""
            End If
        Catch ex As Exception
            ' Any failure, such as a stored value outside a lookup table, ends the update with a
            ' message box; labels written before the failure keep their new text.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Module
End Namespace
