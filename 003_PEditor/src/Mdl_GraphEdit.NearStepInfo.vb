' Shows the settings of the program step nearest the mouse in the graph editor. The method gets a
' step index from SelDot and builds lookup tables that turn stored numeric codes into display
' text. It then fills FrmEdit's labels for time, temperature, humidity, pressure and the optional
' equipment settings. Each optional field follows a g_PrgInit.PrgInit flag: a value of 1 turns the
' field on, and any other value disables its title and empties its text. Temperature, humidity and
' pressure readings come from g_GD(0), g_GD(1) and g_GD(2), while the other step settings come
' from g_GD(g_GEI.int_Kind).
Option Explicit On 

Partial Module Mdl_GraphEdit

    ''' <summary>
    ''' 近傍ステップの情報表示
    ''' </summary>
    Function NearStepTimeInfoDsp(ByVal e As MouseEventArgs) As Boolean
        Dim i As Integer
        Dim sngTemp As Single
        Dim strTS1 As String

        ' SelDot turns the mouse position into a step index. Any index not above zero leaves every
        ' label unchanged, and 1 is the lowest usable index because the step duration reads the
        ' point at i - 1.
        i = SelDot(e)
        ' strTS1 holds the NAS text, which the temperature slot field reuses when no slot
        ' selection applies.
        strTS1 = rm.getString("NAS")

        ' Maps a stored on/off code: 1 shows the ON text, while 0 and 2 both show the OFF text.
        Dim printSelect() As String = {rm.getString("OFF_F"), rm.getString("ON_F"), rm.getString("OFF_F")}
        ' Element 0 holds the maximum's text, and the loop then appends min..max, so for v ≥ 1
        ' element v reads as min + v - 1. With min 1 and max 3 the table is {"3","1","2","3"}, so
        ' a stored 2 shows "2". Trim drops the leading space that Str puts before non-negative
        ' numbers.
        Dim printWind() As String = {g_PgmData1.HedDBInf.lngWindMax.ToString} '"0", "1", "2", ... 
        For index As Integer = g_PgmData1.HedDBInf.lngWindMin To g_PgmData1.HedDBInf.lngWindMax
            ' Each pass grows the array by one (the new upper bound equals the old length) and
            ' keeps the earlier entries.
            ReDim Preserve printWind(printWind.Length)
            printWind(printWind.Length - 1) = Trim(Str(index))
        Next

        ' Same layout as printWind but with the heater minimum as element 0. With min -4 and max 4
        ' the table is {"-4","-4","-3",...,"4"}, so a stored 5 shows "0".
        Dim printHeater() As String = {g_PgmData1.HedDBInf.lngHeaterMin.ToString} '"-4", "-3", ... "4", ...
        For index As Integer = g_PgmData1.HedDBInf.lngHeaterMin To g_PgmData1.HedDBInf.lngHeaterMax
            ReDim Preserve printHeater(printHeater.Length)
            printHeater(printHeater.Length - 1) = Trim(Str(index))
        Next

        ' Elements 0 and 1 show the AUTO text and the range starts at element 2, with a zero in
        ' the range shown as the OFF text. With min 0 and max 3 the table is {AUTO, AUTO, OFF,
        ' "1", "2", "3"}, so a stored 3 shows "1".
        Dim printDehu() As String = {rm.getString("AUTO_F"), rm.getString("AUTO_F")}
        For index As Integer = g_PgmData1.HedDBInf.lngDehuMin To g_PgmData1.HedDBInf.lngDehuMax
            ReDim Preserve printDehu(printDehu.Length)
            If index = 0 Then
                printDehu(printDehu.Length - 1) = rm.getString("OFF_F")
            Else
                printDehu(printDehu.Length - 1) = Trim(Str(index))
            End If
        Next

        ' Built the same way as printDehu, from the sub-humidifier range.
        Dim printSubHu() As String = {rm.getString("AUTO_F"), rm.getString("AUTO_F")}
        For index As Integer = g_PgmData1.HedDBInf.lngSubHuMin To g_PgmData1.HedDBInf.lngSubHuMax
            ReDim Preserve printSubHu(printSubHu.Length)
            If index = 0 Then
                printSubHu(printSubHu.Length - 1) = rm.getString("OFF_F")
            Else
                printSubHu(printSubHu.Length - 1) = Trim(Str(index))
            End If
        Next

        ' Indexed by intPressCtrl: 0 and 1 normal control, 2 vacuuming, 3 air exposure, 4 inert, 5
        ' OFF. Codes 2 to 5 hide the pressure value below, and only the inert text fills the inert
        ' fields at the end.
        Dim printPress() As String = {rm.getString("USUALCTRL"), _
                                      rm.getString("USUALCTRL"), _
                                      rm.getString("VACUUMING"), _
                                      rm.getString("AIREXPOSURE"), _
                                      rm.getString("INERT"), _
                                      rm.getString("OFF_F")}

        If i > 0 Then
            'ステップ時間
            sngTemp = g_GD(g_GEI.int_Kind).GDI(i).sngTime
            FrmEdit.lbl_SumTimeG.Visible = True
            FrmEdit.txt_SumTimeG.Visible = True
            ' The time is read as seconds: integer division by 3600 gives hours, and the remainder
            ' divided by 60 gives zero-padded minutes. For 5430 this gives 1 hour and "30"
            ' minutes, plus "30" seconds when lngPress is 1. This field shows the cumulative time
            ' at step i.
            FrmEdit.txt_SumTimeG.Text = (sngTemp \ 3600) & " " & rm.getString("HOUR") & " " & ((sngTemp Mod 3600) \ 60).ToString("00") & " " & rm.getString("MIN")
            If g_PrgInit.PrgInit.lngPress = 1 Then
                FrmEdit.txt_SumTimeG.Text += (" " & (sngTemp Mod 3600 Mod 60).ToString("00") & " " & rm.getString("SEC"))
            End If

            ' The step's own duration is its difference from the previous point. For example, 5430
            ' - 3600 gives 1830, shown as 0 hours 30 minutes and, with pressure enabled, 30
            ' seconds.
            sngTemp = g_GD(g_GEI.int_Kind).GDI(i).sngTime - g_GD(g_GEI.int_Kind).GDI(i - 1).sngTime
            FrmEdit.Lab_GE_Time.Text = (sngTemp \ 3600) & " " & rm.getString("HOUR") & " " & ((sngTemp Mod 3600) \ 60).ToString("00") & " " & rm.getString("MIN")
            If g_PrgInit.PrgInit.lngPress = 1 Then
                FrmEdit.Lab_GE_Time.Text += (" " & (sngTemp Mod 3600 Mod 60).ToString("00") & " " & rm.getString("SEC"))
                ' With pressure enabled, a step whose pressure control is 4 (inert in printPress)
                ' shows "---" in place of the duration just built.
                If g_GD(g_GEI.int_Kind).GDI(i).intPressCtrl = 4 Then
                    FrmEdit.Lab_GE_Time.Text = "---"
                End If
            End If

            '温度
            If g_GD(0).GDI(i).bleNot = False Then
                ' Temperature always comes from series 0, whatever int_Kind is. If bleNot is set
                ' there, the NAS text replaces the value.
                FrmEdit.Lab_GE_Temp.Text = g_GD(0).GDI(i).sngData.ToString(g_PgmData1.HedDBInf.strTempFormat) & " " & rm.getString("ONDO")
            Else
                FrmEdit.Lab_GE_Temp.Text = rm.getstring("NAS")
            End If


            '「湿度タイトル」「湿度出力値」
            If g_PrgInit.PrgInit.lngHumi = 1 Then          '湿度の表示
                FrmEdit.Lab_GE_Humi_T.Enabled = True
                ' The bleNot flag of the temperature point is checked first, so humidity shows
                ' "---" whenever that point is flagged, even if series 1 has a value.
                If g_GD(0).GDI(i).bleNot = True Then
                    FrmEdit.Lab_GE_Humi.Text = "---"
                Else
                    If g_GD(1).GDI(i).bleNot = False Then
                        FrmEdit.Lab_GE_Humi.Text = g_GD(1).GDI(i).sngData.ToString(g_PgmData1.HedDBInf.strHumiFormat) & " " & rm.getString("PRH")
                    Else
                        FrmEdit.Lab_GE_Humi.Text = rm.getstring("NAS")
                    End If
                End If
            Else
                FrmEdit.Lab_GE_Humi_T.Enabled = False
                FrmEdit.Lab_GE_Humi.Text = ""
            End If

            '「圧力タイトル」「圧力出力値」
            '「圧力制御タイトル」「圧力制御出力値」
            If g_PrgInit.PrgInit.lngPress = 1 Then         '圧力の表示
                FrmEdit.Lab_GE_Press_T.Enabled = True
                ' Pressure control codes 2 to 5 print "---". Only codes 0 and 1 show the reading
                ' from series 2.
                If g_GD(g_GEI.int_Kind).GDI(i).intPressCtrl = 5 OrElse
                        g_GD(g_GEI.int_Kind).GDI(i).intPressCtrl = 4 OrElse
                        g_GD(g_GEI.int_Kind).GDI(i).intPressCtrl = 3 OrElse
                        g_GD(g_GEI.int_Kind).GDI(i).intPressCtrl = 2 Then
                    FrmEdit.Lab_GE_Press.Text = "---"
                Else
                    If g_GD(2).GDI(i).bleNot = False Then
                        FrmEdit.Lab_GE_Press.Text = g_GD(2).GDI(i).sngData.ToString(g_PgmData1.HedDBInf.strPressFormat) & " " & rm.getString("HPA")
                    Else
                        FrmEdit.Lab_GE_Press.Text = rm.getstring("NAS")
                    End If
                End If
                FrmEdit.Lab_GE_PressCtrl_T.Enabled = True
                ' The text written here is compared later with the INERT text to decide whether
                ' the inert count and limits are shown.
                FrmEdit.Lab_GE_PressCtrl.Text = printPress(g_GD(g_GEI.int_Kind).GDI(i).intPressCtrl)
            Else
                FrmEdit.Lab_GE_Press_T.Enabled = False
                FrmEdit.Lab_GE_Press.Text = ""
                FrmEdit.Lab_GE_PressCtrl_T.Enabled = False
                FrmEdit.Lab_GE_PressCtrl.Text = ""
            End If

            '測定項目の整理
            Dim strTemp As String
            ' The summary copies label texts written above, so it must stay after those
            ' assignments. It lists step number, time and temperature, then pressure and pressure
            ' control if pressure is enabled, otherwise humidity. The humidity value is empty when
            ' humidity is disabled.
            strTemp = rm.getstring("STEP_N") + ":" + i.ToString().Trim()
            strTemp += vbCrLf & FrmEdit.Lab_GE_TimeT.Text.Trim() + FrmEdit.Lab_GE_Time.Text.Trim()
            strTemp += vbCrLf & FrmEdit.Lab_GE_Temp_T.Text.Trim() + FrmEdit.Lab_GE_Temp.Text.Trim()
            If g_PrgInit.PrgInit.lngPress = 1 Then         '圧力の表示
                strTemp += vbCrLf & FrmEdit.Lab_GE_Press_T.Text.Trim() + FrmEdit.Lab_GE_Press.Text.Trim()
                strTemp += vbCrLf & FrmEdit.Lab_GE_PressCtrl_T.Text.Trim() + FrmEdit.Lab_GE_PressCtrl.Text.Trim()
            Else
                strTemp += vbCrLf & FrmEdit.Lab_GE_Humi_T.Text.Trim() + FrmEdit.Lab_GE_Humi.Text.Trim()
            End If
            FrmEdit.lblCurInf.Text = strTemp

            If g_PrgInit.PrgInit.lngRef = 1 Then
                FrmEdit.Lab_GE_Ref_T.Enabled = True
                If g_GD(0).GDI(i).bleNot = True Then
                    FrmEdit.Lab_GE_Ref.Text = "---"
                Else
                    ' An empty reference string is shown as the AUTO text.
                    If g_GD(g_GEI.int_Kind).GDI(i).strRef = "" Then
                        FrmEdit.Lab_GE_Ref.Text = rm.getString("AUTO_F")
                    Else
                        FrmEdit.Lab_GE_Ref.Text = g_GD(g_GEI.int_Kind).GDI(i).strRef
                    End If
                End If
            Else
                FrmEdit.Lab_GE_Ref_T.Enabled = False
                FrmEdit.Lab_GE_Ref.Text = ""
            End If

            ' In compact mode, a step whose temperature point has bleNot set shows "---" for soak.
            ' Otherwise intSoak is looked up in printSelect.
            If g_PrgInit.PrgInit.lngCompact = 1 AndAlso g_GD(0).GDI(i).bleNot = True Then
                FrmEdit.Lab_GE_SOAK.Text = "---"
            Else
                FrmEdit.Lab_GE_SOAK.Text = printSelect(g_GD(g_GEI.int_Kind).GDI(i).intSoak)
            End If


            '「サンプルタイトル」「サンプル出力値」
            If g_PrgInit.PrgInit.lngSample = 1 Then
                FrmEdit.Lab_GE_Sample_T.Enabled = True
                FrmEdit.Lab_GE_DevMax_T.Enabled = True
                FrmEdit.Lab_GE_DevMin_T.Enabled = True
                If g_GD(0).GDI(i).bleNot = True Then
                    FrmEdit.Lab_GE_Sample.Text = "---"
                    FrmEdit.Lab_GE_DevMax.Text = "---"
                    FrmEdit.Lab_GE_DevMin.Text = "---"
                Else
                    FrmEdit.Lab_GE_Sample.Text = printSelect(g_GD(g_GEI.int_Kind).GDI(i).intSample)
                    ' Deviation limits appear only when the sample text equals the ON text, which
                    ' under printSelect means intSample is 1. Both limits use the temperature
                    ' format.
                    If FrmEdit.Lab_GE_Sample.Text = rm.getString("ON_F") Then
                        FrmEdit.Lab_GE_DevMax.Text = g_GD(g_GEI.int_Kind).GDI(i).sngDevMax.ToString(g_PgmData1.HedDBInf.strTempFormat)
                        FrmEdit.Lab_GE_DevMin.Text = g_GD(g_GEI.int_Kind).GDI(i).sngDevMin.ToString(g_PgmData1.HedDBInf.strTempFormat)
                    Else
                        FrmEdit.Lab_GE_DevMax.Text = "---"
                        FrmEdit.Lab_GE_DevMin.Text = "---"
                    End If
                End If
            Else
                FrmEdit.Lab_GE_Sample_T.Enabled = False
                FrmEdit.Lab_GE_DevMax_T.Enabled = False
                FrmEdit.Lab_GE_DevMin_T.Enabled = False
                FrmEdit.Lab_GE_Sample.Text = ""
                FrmEdit.Lab_GE_DevMax.Text = ""
                FrmEdit.Lab_GE_DevMin.Text = ""
            End If

            If g_PrgInit.PrgInit.lngCompact = 1 AndAlso g_GD(0).GDI(i).bleNot = True Then
                FrmEdit.Lab_GE_Pause.Text = "---"
            Else
                FrmEdit.Lab_GE_Pause.Text = printSelect(g_GD(g_GEI.int_Kind).GDI(i).intPause)
            End If

            '「風速タイトル」「風速出力値」
            If g_PrgInit.PrgInit.lngWind = 1 Then
                FrmEdit.Lab_GE_Wind_T.Enabled = True
                If g_GD(0).GDI(i).bleNot = True Then
                    FrmEdit.Lab_GE_Wind.Text = "---"
                Else
                    ' The stored wind code indexes printWind directly, so a code of 0 shows the
                    ' maximum's text.
                    FrmEdit.Lab_GE_Wind.Text = printWind(g_GD(g_GEI.int_Kind).GDI(i).intWind)
                End If
            Else
                FrmEdit.Lab_GE_Wind_T.Enabled = False
                FrmEdit.Lab_GE_Wind.Text = ""
            End If

            '「ヒーター出力タイトル」「ヒーター出力値」
            If g_PrgInit.PrgInit.lngHeater = 1 Then
                FrmEdit.Lab_GE_Heater_T.Enabled = True
                If g_GD(0).GDI(i).bleNot = True Then
                    FrmEdit.Lab_GE_Heater.Text = "---"
                Else
                    ' The stored heater code indexes printHeater, so a code of v ≥ 1 shows the
                    ' heater minimum + v - 1.
                    FrmEdit.Lab_GE_Heater.Text = printHeater(g_GD(g_GEI.int_Kind).GDI(i).intHeater)

                End If
            Else
                FrmEdit.Lab_GE_Heater_T.Enabled = False
                FrmEdit.Lab_GE_Heater.Text = ""
            End If

            '「除湿器タイトル」「除湿器温度」
            If g_PrgInit.PrgInit.lngDehu = 1 Then
                FrmEdit.Lab_GE_Dehu_T.Enabled = True
                If g_GD(0).GDI(i).bleNot = True Then
                    FrmEdit.Lab_GE_Dehu.Text = "---"
                Else
                    ' The stored code indexes printDehu, where codes 0 and 1 both give the AUTO
                    ' text.
                    FrmEdit.Lab_GE_Dehu.Text = printDehu(g_GD(g_GEI.int_Kind).GDI(i).intDehu)
                End If
            Else
                FrmEdit.Lab_GE_Dehu_T.Enabled = False
                FrmEdit.Lab_GE_Dehu.Text = ""
            End If

            '「副加湿タイトル」「副加湿温度」
            If g_PrgInit.PrgInit.lngSubHu = 1 Then
                FrmEdit.Lab_GE_SubHu_T.Enabled = True
                If g_GD(0).GDI(i).bleNot = True Then
                    FrmEdit.Lab_GE_SubHu.Text = "---"
                Else
                    ' Looked up the same way as the dehumidifier code, in printSubHu.
                    FrmEdit.Lab_GE_SubHu.Text = printSubHu(g_GD(g_GEI.int_Kind).GDI(i).intSubHu)
                End If
            Else
                FrmEdit.Lab_GE_SubHu_T.Enabled = False
                FrmEdit.Lab_GE_SubHu.Text = ""
            End If

            '「自動排液タイトル」「自動排液出力値」
            If g_PrgInit.PrgInit.lngAutoDrain = 1 Then
                FrmEdit.Lab_GE_AutoDrain_T.Enabled = True
                If g_GD(0).GDI(i).bleNot = True Then
                    FrmEdit.Lab_GE_AutoDrain.Text = "---"
                Else
                    ' The auto-drain code uses the same on/off mapping as soak and pause.
                    FrmEdit.Lab_GE_AutoDrain.Text = printSelect(g_GD(g_GEI.int_Kind).GDI(i).intAutoDrain)
                End If
            Else
                FrmEdit.Lab_GE_AutoDrain_T.Enabled = False
                FrmEdit.Lab_GE_AutoDrain.Text = ""
            End If

            '温調スロット機能
            If (g_PrgInit.PrgInit.strTS = rm.getString("OFF_F")) OrElse
                (g_PrgInit.PrgInit.strTS = "") Then
                ' The slot field is disabled when strTS is the OFF text or empty.
                FrmEdit.Lab_GE_TS_T.Enabled = False
                FrmEdit.Lab_GE_TS.Text = ""

            ElseIf g_PrgInit.PrgInit.lngCompact = 1 AndAlso g_GD(0).GDI(i).bleNot = True Then
                FrmEdit.Lab_GE_TS_T.Enabled = True
                FrmEdit.Lab_GE_TS.Text = "---"

            ElseIf g_GDNow.intTS(0) = 1 Then
                ' This branch runs when g_GDNow.intTS(0) is 1. It reads that shared value rather
                ' than the step's own data and shows the NAS text for whichever step is selected.
                FrmEdit.Lab_GE_TS_T.Enabled = True
                FrmEdit.Lab_GE_TS.Text = strTS1
            Else
                Dim strTemp3 As String = ""
                Dim intTS_count_g As Integer
                FrmEdit.Lab_GE_TS_T.Enabled = True
                If g_GD(g_GEI.int_Kind).GDI(i).intTS Is Nothing Then
                    intTS_count_g = 0
                Else
                    ' Slots 1 to 16 are read, so a non-empty intTS must reach index 16. The count
                    ' adds up the stored values, while the list keeps only slots equal to 1.
                    For i2 As Integer = 1 To 16
                        intTS_count_g = intTS_count_g + g_GD(g_GEI.int_Kind).GDI(i).intTS(i2)
                        If g_GD(g_GEI.int_Kind).GDI(i).intTS(i2) = 1 Then
                            strTemp3 += Trim(Str(i2)) & ","
                        End If
                    Next
                End If

                ' With no array or all zeros, the field shows the NAS text. A nonzero sum with no
                ' slot equal to 1, for example a single slot holding 2, shows ALLOFF. Otherwise
                ' the list is shown with its trailing comma removed, so slots 3 and 7 give "3,7,"
                ' and then "3,7".
                If intTS_count_g = 0 Then
                    FrmEdit.Lab_GE_TS.Text = strTS1
                ElseIf strTemp3 = "" Then
                    FrmEdit.Lab_GE_TS.Text = rm.getString("ALLOFF")
                Else
                    FrmEdit.Lab_GE_TS.Text = Left(strTemp3, strTemp3.Length - 1)
                End If

            End If


            ' The vent and inert fields follow the pressure flag, and vent uses the on/off
            ' mapping.
            If g_PrgInit.PrgInit.lngPress = 1 Then
                FrmEdit.Lab_GE_Vent_T.Enabled = True
                FrmEdit.Lab_GE_InertCnt_T.Enabled = True
                FrmEdit.Lab_GE_InertMax_T.Enabled = True
                FrmEdit.Lab_GE_InertMin_T.Enabled = True
                FrmEdit.Lab_GE_Vent.Text = printSelect(g_GD(g_GEI.int_Kind).GDI(i).intVent)
                ' This must run after the pressure control text is set. The count uses the "#0"
                ' format, and both limits use the pressure format.
                If FrmEdit.Lab_GE_PressCtrl.Text = rm.getString("INERT") Then
                    FrmEdit.Lab_GE_InertCnt.Text = g_GD(g_GEI.int_Kind).GDI(i).intInertCnt.ToString("#0")
                    FrmEdit.Lab_GE_InertMax.Text = g_GD(g_GEI.int_Kind).GDI(i).intInertMax.ToString(g_PgmData1.HedDBInf.strPressFormat)
                    FrmEdit.Lab_GE_InertMin.Text = g_GD(g_GEI.int_Kind).GDI(i).intInertMin.ToString(g_PgmData1.HedDBInf.strPressFormat)
                Else
                    FrmEdit.Lab_GE_InertCnt.Text = "---"
                    FrmEdit.Lab_GE_InertMax.Text = "---"
                    FrmEdit.Lab_GE_InertMin.Text = "---"
                End If
            Else
                FrmEdit.Lab_GE_Vent_T.Enabled = False
                FrmEdit.Lab_GE_InertCnt_T.Enabled = False
                FrmEdit.Lab_GE_InertMax_T.Enabled = False
                FrmEdit.Lab_GE_InertMin_T.Enabled = False
                FrmEdit.Lab_GE_Vent.Text = ""
                FrmEdit.Lab_GE_InertCnt.Text = ""
                FrmEdit.Lab_GE_InertMax.Text = ""
                FrmEdit.Lab_GE_InertMin.Text = ""
            End If
        End If

    End Function

End Module
