' Shows the settings of the graph step nearest the mouse in the custom editor's labels. SelDot(e)
' picks the step index, and only a positive index changes anything. The function reads that step's
' record from the g_GD channel arrays and writes formatted time, temperature, humidity, pressure,
' wall temperature, reference, soak, sample, pause, fan and time-signal values into frmEditCustom.
' Each optional field is enabled and filled, or disabled and blanked, according to the
' g_PrgInit.PrgInit flags. A multi-line summary in lblCurInf is assembled from label texts already
' written, so those labels must be filled before the summary is built.
Option Strict Off
Option Explicit On

Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Text

Namespace EditCustom
Partial Module Mdl_GraphEditCustom


    ''' <summary>
    ''' Does nothing to the form when SelDot returns zero or less.
    ''' </summary>
    Public Function NearStepTimeInfoDsp(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        Dim intStepWk As Integer = SelDot(e)
        Dim strNas As String = rm.getString("NAS")
        Dim sngTimeWk As Single
        Dim strTimeWk As String
        ' Index 0 and 2 both read OFF and only index 1 reads ON; this table also decodes the
        ' sample and pause flags further down.
        Dim strSoak() As String = {rm.getString("OFF_F"), rm.getString("ON_F"), rm.getString("OFF_F")}
        Dim strSoak_Quick() As String = {rm.getString("OFF_F"), rm.getString("ON_AIR"), rm.getString("ON_SAMPLE"), rm.getString("OFF_F")}
        ' Element 0 holds the maximum fan level, and the loop below appends one entry per level
        ' from lngWindMin to lngWindMax. With min 1 and max 3 the array becomes {"3","1","2","3"},
        ' so a stored intWind of 2 displays "2".
        Dim strWind() As String = {g_PgmData2.HedDBInf.lngWindMax.ToString} '送風機対応(2009.03.05)
        Dim intCnt As Integer '送風機対応(2009.03.11)
        Dim strTSSelMut As String

        ' ReDim Preserve grows the array by one slot each pass, keeping earlier entries.
        For intCnt = g_PgmData2.HedDBInf.lngWindMin To g_PgmData2.HedDBInf.lngWindMax Step 1 '送風機対応(2009.03.11)
            ReDim Preserve strWind(UBound(strWind) + 1)
            strWind(UBound(strWind)) = Trim(Str(intCnt))
        Next

        ' Because index 0 is excluded, the previous-step read intStepWk - 1 used for the step time
        ' is always a valid index.
        If intStepWk > 0 Then

            '積算時間
            sngTimeWk = g_GD(g_GEI.int_Kind).GDI(intStepWk).sngTime
            frmEditCustom.lbl_SumTimeG.Visible = True
            frmEditCustom.txt_SumTimeG.Visible = True '(2009.02.12)
            ' sngTime is a cumulative time in seconds. For 5430 s, 5430 \ 3600 = 1 hour and (5430
            ' Mod 3600) \ 60 = 30 minutes, giving "1 HOUR 30 MIN".
            frmEditCustom.txt_SumTimeG.Text = CStr((CLng((sngTimeWk)) \ 3600)) & " " & rm.getString("HOUR") & " " & (CLng(sngTimeWk Mod 3600) \ 60).ToString("00") & " " & rm.getString("MIN")
            ' Seconds are appended only when the pressure option is on. For 5430 s, 5430 Mod 3600
            ' Mod 60 = 30 gives " 30 SEC".
            If g_PrgInit.PrgInit.lngPress = 1 Then '秒表示追加(2009.02.12)
                frmEditCustom.txt_SumTimeG.Text += " " & (sngTimeWk Mod 3600 Mod 60).ToString("00") & " " & rm.getString("SEC")
            End If

            'ステップ時間
            sngTimeWk = g_GD(g_GEI.int_Kind).GDI(intStepWk).sngTime - g_GD(g_GEI.int_Kind).GDI(intStepWk - 1).sngTime
            ' The step duration is this step's cumulative time minus the previous step's. For 5430
            ' and 3600 it is 1830 s, shown as "0 HOUR 30 MIN" with no seconds.
            frmEditCustom.Lab_GE_Time.Text = CStr((CLng((sngTimeWk)) \ 3600)) & " " & rm.getString("HOUR") & " " & (CLng(sngTimeWk Mod 3600) \ 60).ToString("00") & " " & rm.getString("MIN")

            ' Temperature always comes from channel 0, whatever g_GEI.int_Kind is. A bleNot step
            ' on that channel shows the NAS text instead of a value.
            If g_GD(0).GDI(intStepWk).bleNot = False Then
                frmEditCustom.Lab_GE_Temp.Text = g_GD(0).GDI(intStepWk).sngData.ToString(g_PgmData2.HedDBInf.strTempFormat) & " " & rm.getString("ONDO")
            Else
                frmEditCustom.Lab_GE_Temp.Text = rm.getstring("NAS")
            End If
            If g_PrgInit.PrgInit.lngHumi = 1 Then
                frmEditCustom.Lab_GE_Humi_T.Enabled = True
                ' An unset channel-0 step shows "---". Otherwise humidity's own bleNot flag on
                ' channel 1 decides between its value and NAS.
                If g_GD(0).GDI(intStepWk).bleNot = True Then
                    frmEditCustom.Lab_GE_Humi.Text = "---"
                Else
                    If g_GD(1).GDI(intStepWk).bleNot = False Then
                        frmEditCustom.Lab_GE_Humi.Text = g_GD(1).GDI(intStepWk).sngData.ToString(g_PgmData2.HedDBInf.strHumiFormat) & " " & rm.getString("PRH")
                    Else
                        frmEditCustom.Lab_GE_Humi.Text = rm.getstring("NAS")
                    End If
                End If
            Else
                frmEditCustom.Lab_GE_Humi_T.Enabled = False
                frmEditCustom.Lab_GE_Humi.Text = ""
            End If

            '追加（気圧）
            If g_PrgInit.PrgInit.lngPress = 1 Then
                frmEditCustom.Lab_GE_Press_T.Enabled = True
                If g_GD(0).GDI(intStepWk).bleNot = True Then
                    frmEditCustom.Lab_GE_Press.Text = "---"
                Else
                    ' Pressure is read from channel 2 but formatted with the temperature format
                    ' string.
                    frmEditCustom.Lab_GE_Press.Text = g_GD(2).GDI(intStepWk).sngData.ToString(g_PgmData2.HedDBInf.strTempFormat) & " " & rm.getString("KPA")
                End If
            Else
                frmEditCustom.Lab_GE_Press_T.Enabled = False
                frmEditCustom.Lab_GE_Press.Text = ""
            End If

            '追加（壁温）
            If g_PrgInit.PrgInit.lngWallTemp = 1 Then
                frmEditCustom.Lab_GE_WallTemp_T.Enabled = True
                If g_GD(0).GDI(intStepWk).bleNot = True Then
                    frmEditCustom.Lab_GE_WallTemp.Text = "---"
                Else
                    ' Wall temperature is read from channel 3.
                    frmEditCustom.Lab_GE_WallTemp.Text = g_GD(3).GDI(intStepWk).sngData.ToString(g_PgmData2.HedDBInf.strTempFormat) & " " & rm.getString("ONDO")
                End If
            Else
                frmEditCustom.Lab_GE_WallTemp_T.Enabled = False
                frmEditCustom.Lab_GE_WallTemp.Text = ""
            End If

            '1行目は固定でステップを表示する
            strTimeWk = rm.getstring("STEP_N") + ":" + intStepWk.ToString().Trim

            'Step, 時間(HHMM) ,温度設定 ,湿度設定
            strTimeWk = strTimeWk & vbNewLine & frmEditCustom.Lab_GE_TimeT.Text.Trim & frmEditCustom.Lab_GE_Time.Text.Trim '(2009.02.12)
            ' The summary reads the label texts filled above, so it must stay after them.
            ' Reference, soak, sample and later fields are set afterwards and never appear in
            ' lblCurInf.
            strTimeWk = strTimeWk & vbNewLine & frmEditCustom.Lab_GE_Temp_T.Text.Trim & frmEditCustom.Lab_GE_Temp.Text.Trim
            ' The humidity line is added even when humidity is disabled. In that case the label
            ' text is empty and only its caption shows.
            strTimeWk = strTimeWk & vbNewLine & frmEditCustom.Lab_GE_Humi_T.Text.Trim & frmEditCustom.Lab_GE_Humi.Text.Trim
            '気圧・壁温の行追加
            If g_PrgInit.PrgInit.lngType = 3 Then
                ' Pressure and wall-temperature lines are added only when lngType is 3 and their
                ' own flag is 1.
                If g_PrgInit.PrgInit.lngPress = 1 Then
                    strTimeWk = strTimeWk & vbNewLine & frmEditCustom.Lab_GE_Press_T.Text.Trim & frmEditCustom.Lab_GE_Press.Text.Trim
                End If
                If g_PrgInit.PrgInit.lngWallTemp = 1 Then
                    strTimeWk = strTimeWk & vbNewLine & frmEditCustom.Lab_GE_WallTemp_T.Text.Trim & frmEditCustom.Lab_GE_WallTemp.Text.Trim
                End If
            End If

            'Window中央にあるLabel（lblCurInf）を使用して情報を表示する。(追加 2012/03/18) 
            frmEditCustom.lblCurInf.Text = strTimeWk

            If g_PrgInit.PrgInit.lngRef = 1 Then
                frmEditCustom.Lab_GE_Ref_T.Enabled = True
                If g_GD(0).GDI(intStepWk).bleNot = True Then
                    frmEditCustom.Lab_GE_Ref.Text = "---"
                Else
                    ' An empty reference string is shown as the automatic setting.
                    If g_GD(g_GEI.int_Kind).GDI(intStepWk).strRef = "" Then
                        frmEditCustom.Lab_GE_Ref.Text = rm.getString("AUTO_F")
                    Else
                        frmEditCustom.Lab_GE_Ref.Text = g_GD(g_GEI.int_Kind).GDI(intStepWk).strRef
                    End If
                End If
            Else
                frmEditCustom.Lab_GE_Ref_T.Enabled = False
                frmEditCustom.Lab_GE_Ref.Text = ""
            End If

            ' The four-entry quick table is used only when lngPrgDataType is not 1 and
            ' lngProdTempMon is not 0. Otherwise intSoak is decoded with the three-entry table.
            If g_PrgInit.PrgInit.lngPrgDataType = 1 OrElse g_PrgInit.PrgInit.lngProdTempMon = 0 Then
                frmEditCustom.Lab_GE_SOAK.Text = strSoak(g_GD(g_GEI.int_Kind).GDI(intStepWk).intSoak)
            Else
                frmEditCustom.Lab_GE_SOAK.Text = strSoak_Quick(g_GD(g_GEI.int_Kind).GDI(intStepWk).intSoak)
            End If

            If g_PrgInit.PrgInit.lngSample = 1 Then
                frmEditCustom.Lab_GE_Sample_T.Enabled = True
                frmEditCustom.Lab_GE_DevMax_T.Enabled = True
                frmEditCustom.Lab_GE_DevMin_T.Enabled = True
                If g_GD(0).GDI(intStepWk).bleNot = True Then
                    frmEditCustom.Lab_GE_Sample.Text = "---"
                    frmEditCustom.Lab_GE_DevMax.Text = "---"
                    frmEditCustom.Lab_GE_DevMin.Text = "---"
                Else
                    frmEditCustom.Lab_GE_Sample.Text = strSoak(g_GD(g_GEI.int_Kind).GDI(intStepWk).intSample)
                    ' Deviation limits are shown only when the sample label reads ON, which with
                    ' strSoak means intSample is 1. Values 0 and 2 both give "---".
                    If frmEditCustom.Lab_GE_Sample.Text = rm.getString("ON_F") Then
                        frmEditCustom.Lab_GE_DevMax.Text = g_GD(g_GEI.int_Kind).GDI(intStepWk).sngDevMax.ToString(g_PgmData2.HedDBInf.strTempFormat)
                        frmEditCustom.Lab_GE_DevMin.Text = g_GD(g_GEI.int_Kind).GDI(intStepWk).sngDevMin.ToString(g_PgmData2.HedDBInf.strTempFormat)
                    Else
                        frmEditCustom.Lab_GE_DevMax.Text = "---"
                        frmEditCustom.Lab_GE_DevMin.Text = "---"
                    End If
                End If
            Else
                frmEditCustom.Lab_GE_Sample_T.Enabled = False
                frmEditCustom.Lab_GE_DevMax_T.Enabled = False
                frmEditCustom.Lab_GE_DevMin_T.Enabled = False

                frmEditCustom.Lab_GE_Sample.Text = ""
                frmEditCustom.Lab_GE_DevMax.Text = ""
                frmEditCustom.Lab_GE_DevMin.Text = ""
            End If

            'ｺﾝﾌﾟﾚｯｻｽｷｯﾌﾟ
            If g_PrgInit.PrgInit.lngCompact = 1 AndAlso g_GD(0).GDI(intStepWk).bleNot = True Then
                frmEditCustom.Lab_GE_Pause.Text = "---"
            Else
                frmEditCustom.Lab_GE_Pause.Text = strSoak(g_GD(g_GEI.int_Kind).GDI(intStepWk).intPause)
            End If

            '送風機追加(A)
            If g_PrgInit.PrgInit.lngWind = 1 Then
                frmEditCustom.Lab_GE_Wind_T.Enabled = True
                If g_GD(0).GDI(intStepWk).bleNot = True Then
                    frmEditCustom.Lab_GE_Wind.Text = "---"
                Else
                    ' intWind indexes strWind directly, so stored values map to the level list
                    ' built at the top.
                    frmEditCustom.Lab_GE_Wind.Text = strWind(g_GD(g_GEI.int_Kind).GDI(intStepWk).intWind)
                End If
            Else
                frmEditCustom.Lab_GE_Wind_T.Enabled = False
                frmEditCustom.Lab_GE_Wind.Text = ""
            End If
            '送風機追加(E)

            'ﾀｲﾑｼｸﾞﾅﾙ(A)
            If g_PrgInit.PrgInit.strTS = rm.getString("OFF_F") OrElse g_PrgInit.PrgInit.strTS = "" Then
                frmEditCustom.Lab_GE_TS_T.Enabled = False
                frmEditCustom.Lab_GE_TS.Text = ""
            Else
                If g_PrgInit.PrgInit.lngCompact = 1 AndAlso g_GD(0).GDI(intStepWk).bleNot = True Then
                    frmEditCustom.Lab_GE_TS_T.Enabled = True
                    frmEditCustom.Lab_GE_TS.Text = "---"
                Else
                    ' When element 0 of the current time-signal array is 1, NAS is shown without
                    ' looking at the step's own signals.
                    If g_GDNow.intTS(0) = 1 Then
                        frmEditCustom.Lab_GE_TS_T.Enabled = True
                        frmEditCustom.Lab_GE_TS.Text = strNas
                    Else
                        strTSSelMut = ""
                        frmEditCustom.Lab_GE_TS_T.Enabled = True
                        Dim intTsCount As Integer = 0
                        Dim intCount As Integer
                        ' Signals 1 to 16 are summed, and each one equal to 1 is added to a comma
                        ' list. With signals 2 and 5 set, the list is "2,5,", and the trailing
                        ' comma is cut off to show "2,5".
                        If g_GD(g_GEI.int_Kind).GDI(intStepWk).intTS Is Nothing Then
                            intTsCount = 0
                        Else
                            For intCount = 1 To 16 Step 1
                                intTsCount = intTsCount + g_GD(g_GEI.int_Kind).GDI(intStepWk).intTS(intCount)
                                If g_GD(g_GEI.int_Kind).GDI(intStepWk).intTS(intCount) = 1 Then
                                    strTSSelMut = strTSSelMut & Trim(Str(intCount)) & ","
                                End If
                            Next
                        End If
                        ' A missing array or a zero sum shows NAS. A nonzero sum with no element
                        ' equal to 1 shows ALLOFF.
                        If intTsCount = 0 Then
                            frmEditCustom.Lab_GE_TS.Text = strNas
                        Else
                            If strTSSelMut = "" Then
                                frmEditCustom.Lab_GE_TS.Text = rm.getstring("ALLOFF")
                            Else
                                frmEditCustom.Lab_GE_TS.Text = Left(strTSSelMut, Len(strTSSelMut) - 1)
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Function

End Module
End Namespace
