' Shows, on the custom graph editor form, the state of a program at a chosen point: elapsed time,
' temperature, humidity, pressure, wall temperature, and step settings such as reference alarm,
' soak, sample, pause, wind and contacts. NowTimeInfoDsp first scans series 0 of g_GD and loads
' g_GDNow through SetNowData with the point covering sngTime. It then fills the labels either from
' g_GDNow and the Y position (intMove of zero or less) or from stored point intMove of series
' g_GEI.int_Kind. Each optional channel appears only when its flag in g_PrgInit.PrgInit equals 1,
' and lookup arrays turn stored codes into localized text from rm.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports System.Text
Namespace EditCustom
Partial Module Mdl_GraphEditCustom

    '構造体定義
#Region "構造体定義"

#End Region

    '現在温度の表示
    Public Sub NowTimeInfoDsp(ByVal objFrm As FrmEditCustom, ByVal sngTime As Single, ByVal sngY As Single, Optional ByRef intMove As Integer = 0)

        ' conDataTemp is the index walked through g_GD(0).GDI during the scan, and bolFlg is the
        ' flag that ends the scan loop.
        Dim conDataTemp As Integer = 0
        Dim bolFlg As Boolean = False
        Try

            Dim sngTimeData As Single
            Dim i As Integer
            Dim strATSTxt As String
            ' Index of the last scanned point whose time is at or before sngTime; it keeps its
            ' default of 0 when no point qualifies, so the elapsed time is then measured from
            ' point 0.
            Dim dtNow As Integer
            Dim strTsTxt As String
            strATSTxt = rm.GetString("NAS")

            ' Soak, sample and pause codes are used directly as indexes: 0 and 2 give the OFF
            ' text, 1 gives ON, and any other code raises an index error that the Catch block
            ' reports.
            Dim tsTxt() As String = {rm.GetString("OFF_F"), rm.GetString("ON_F"), rm.GetString("OFF_F")}
            ' Used instead of tsTxt for soak when the program is not a heat-capacity type: codes 0
            ' and 3 give OFF, 1 and 2 give the air and sample texts.
            Dim strProgress() As String = {rm.GetString("OFF_F"), rm.GetString("ON_AIR"), rm.GetString("ON_SAMPLE"), rm.GetString("OFF_F")}

            ' Slot 0 holds the maximum wind value as text, and the loop appends min through max
            ' after it; with min 0 and max 3 the array becomes {"3","0","1","2","3"}, so code k
            ' reads slot k.
            Dim strWind() As String = {g_PgmData2.HedDBInf.lngWindMax.ToString()}
            '風量
            For i = g_PgmData2.HedDBInf.lngWindMin To g_PgmData2.HedDBInf.lngWindMax
                ' ReDim Preserve grows the array by one slot per value, keeping earlier entries,
                ' and the new last slot is filled on the next line.
                ReDim Preserve strWind(strWind.Length)
                strWind(strWind.Length - 1) = VB.Trim(Str(i))
            Next
            Dim strHeater() As String = {g_PgmData2.HedDBInf.lngHeaterMin.ToString()}
            '加湿
            For i = g_PgmData2.HedDBInf.lngHeaterMin To g_PgmData2.HedDBInf.lngHeaterMax
                ReDim Preserve strHeater(strHeater.Length)
                strHeater(strHeater.Length - 1) = VB.Trim(Str(i))
            Next
            Dim strHumi() As String = {rm.GetString("AUTO_F"), rm.GetString("AUTO_F")}
            '除湿
            For i = g_PgmData2.HedDBInf.lngDehuMin To g_PgmData2.HedDBInf.lngDehuMax
                ReDim Preserve strHumi(strHumi.Length)
                If i = 0 Then
                    strHumi(strHumi.Length - 1) = rm.GetString("OFF_F")
                Else
                    strHumi(strHumi.Length - 1) = VB.Trim(Str(i))
                End If
            Next
            Dim strSubHumi() As String = {rm.GetString("AUTO_F"), rm.GetString("AUTO_F")}
            '副湿度
            For i = g_PgmData2.HedDBInf.lngSubHuMin To g_PgmData2.HedDBInf.lngSubHuMax
                ReDim Preserve strSubHumi(strSubHumi.Length)
                If i = 0 Then
                    strSubHumi(strSubHumi.Length - 1) = rm.GetString("OFF_F")
                Else
                    strSubHumi(strSubHumi.Length - 1) = VB.Trim(Str(i))
                End If
            Next
            Dim strEtc() As String = {rm.GetString("USUALCTRL"), rm.GetString("USUALCTRL"), rm.GetString("VACUUMING"), _
                    rm.GetString("AIREXPOSURE"), rm.GetString("INERT"), rm.GetString("OFF_F")}

            ' g_GDNow is cleared before the scan so that, when no point lies at or before sngTime,
            ' the time, temperature and soak from a previous call are not shown.
            g_GDNow.sngData = 0              '温度
            g_GDNow.sngTime = 0              '時間
            g_GDNow.strRef = rm.GetString("AUTO_F")                 '上下限警報使用
            g_GDNow.intSoak = 0              'SOAK
            ' Seventeen contact slots, 0 to 16: slot 0 marks ATS, and slots 1 to 16 are the
            ' numbered contacts listed further down.
            g_GDNow.intTS = New Integer(16) {}        'TS ON

            Do Until bolFlg = True
                ' A point qualifies when it starts at or before sngTime; each qualifying point
                ' overwrites dtNow and g_GDNow, so the last qualifying point visited wins.
                If g_GD(0).GDI(conDataTemp).sngTime <= sngTime Then
                    '現在の時刻が含まれるデータの位置を保持 i:配列番号
                    dtNow = conDataTemp

                    '存在する場合 ＝は含まない
                    If g_GD(0).intCnt > conDataTemp Then
                        ' When sngTime falls strictly after this point's start, the following
                        ' point is loaded, since the segment in progress ends there; an exact
                        ' match loads the point itself.
                        If g_GD(0).GDI(conDataTemp).sngTime <> sngTime Then
                            Call SetNowData(g_GD(0).GDI(conDataTemp + 1))
                        Else
                            Call SetNowData(g_GD(0).GDI(conDataTemp))
                        End If
                    Else
                        ' When the index has reached intCnt there is no following point, so the
                        ' point itself is loaded.
                        Call SetNowData(g_GD(0).GDI(conDataTemp))
                    End If
                    '存在しない場合は一つ前に移った時点のデータとする
                Else
                    bolFlg = True
                End If

                '配列を次に移る しかし 移れない場合 or 移動に成功する場合 trueが戻る
                bolFlg = NextStep(g_GD(0).intCnt, conDataTemp)
            Loop

            '画面を更新
            If intMove <= 0 Then
                '時間軸を現在時刻に移動
                sngTimeData = (sngTime - g_GD(0).GDI(dtNow).sngTime)
            ElseIf g_GEI.int_Mode = enmMode.ModeTime Then
                '時間軸を現在時刻に移動
                sngTimeData = (sngTime - g_GD(0).GDI(intMove - 1).sngTime)
            Else
                ' Outside time mode with a selected point, the label shows the length of segment
                ' intMove. For example, points at 600 s and 4200 s give 3600 s, which is displayed
                ' as 1 hour 00 min.
                sngTimeData = (g_GD(0).GDI(intMove).sngTime - g_GD(0).GDI(intMove - 1).sngTime)
            End If

            ' Seconds are split into hours and minutes with integer division. For example, 5430 s
            ' gives 5430 \ 3600 = 1 hour, and (5430 Mod 3600) \ 60 = 1830 \ 60 = 30 minutes, which
            ' is padded to "30".
            objFrm.Lab_GE_Time.Text = sngTimeData \ 3600 & " " & rm.GetString("HOUR") & " " & ((sngTimeData Mod 3600) \ 60).ToString("00") & " " & rm.GetString("MIN")

            If intMove <= 0 Then '静的な情報
                ' With no selected point, every value is converted from the cursor's Y position by
                ' GetSelData for the matching kind, not read from stored data.
                objFrm.Lab_GE_Temp.Text = GetSelData(sngY, enmKind.kindTemp).ToString(g_PgmData2.HedDBInf.strTempFormat) & " " & rm.GetString("ONDO")

                ' Each optional channel follows one pattern: flag 1 enables its caption and fills
                ' the value, and any other flag value disables the caption and blanks the value.
                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    objFrm.Lab_GE_Humi_T.Enabled = True
                    objFrm.Lab_GE_Humi.Text = GetSelData(sngY, enmKind.kindHumi).ToString(g_PgmData2.HedDBInf.strHumiFormat) & " " & rm.GetString("PRH")
                Else
                    objFrm.Lab_GE_Humi_T.Enabled = False
                    objFrm.Lab_GE_Humi.Text = ""
                End If

                If g_PrgInit.PrgInit.lngPress = 1 Then
                    objFrm.Lab_GE_Press_T.Enabled = True
                    objFrm.Lab_GE_Press.Text = GetSelData(sngY, enmKind.kindPress).ToString(g_PgmData2.HedDBInf.strTempFormat) & " " & rm.GetString("KPA")
                Else
                    objFrm.Lab_GE_Press_T.Enabled = False
                    objFrm.Lab_GE_Press.Text = ""
                End If

                If g_PrgInit.PrgInit.lngWallTemp = 1 Then
                    objFrm.Lab_GE_WallTemp_T.Enabled = True
                    objFrm.Lab_GE_WallTemp.Text = GetSelData(sngY, enmKind.kindWallTemp).ToString(g_PgmData2.HedDBInf.strTempFormat) & " " & rm.GetString("ONDO")
                Else
                    objFrm.Lab_GE_WallTemp_T.Enabled = False
                    objFrm.Lab_GE_WallTemp.Text = ""
                End If

            Else

                If g_GEI.int_Mode = enmMode.ModeTime Then
                    ' In time mode, the value is read from stored point intMove of series 0. The
                    ' humidity, pressure and wall temperature branches below read the same index
                    ' from series 1, 2 and 3.
                    objFrm.Lab_GE_Temp.Text = g_GD(0).GDI(intMove).sngData.ToString(g_PgmData2.HedDBInf.strTempFormat) & " " & rm.GetString("ONDO")
                Else
                    objFrm.Lab_GE_Temp.Text = GetSelData(sngY, enmKind.kindTemp).ToString(g_PgmData2.HedDBInf.strTempFormat) & " " & rm.GetString("ONDO")
                End If

                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    objFrm.Lab_GE_Humi_T.Enabled = True
                    If g_GEI.int_Mode = enmMode.ModeTime Then
                        objFrm.Lab_GE_Humi.Text = g_GD(1).GDI(intMove).sngData.ToString(g_PgmData2.HedDBInf.strHumiFormat) & " " & rm.GetString("PRH")
                    Else
                        objFrm.Lab_GE_Humi.Text = GetSelData(sngY, enmKind.kindHumi).ToString(g_PgmData2.HedDBInf.strHumiFormat) & " " & rm.GetString("PRH")
                    End If
                Else
                    objFrm.Lab_GE_Humi_T.Enabled = False
                    objFrm.Lab_GE_Humi.Text = ""
                End If

                If g_PrgInit.PrgInit.lngPress = 1 Then
                    objFrm.Lab_GE_Press_T.Enabled = True
                    If g_GEI.int_Mode = enmMode.ModeTime Then
                        objFrm.Lab_GE_Press.Text = g_GD(2).GDI(intMove).sngData.ToString(g_PgmData2.HedDBInf.strTempFormat) & " " & rm.GetString("KPA")
                    Else
                        objFrm.Lab_GE_Press.Text = GetSelData(sngY, enmKind.kindPress).ToString(g_PgmData2.HedDBInf.strPressFormat) & " " & rm.GetString("KPA")
                    End If
                Else
                    objFrm.Lab_GE_Press_T.Enabled = False
                    objFrm.Lab_GE_Press.Text = ""
                End If

                If g_PrgInit.PrgInit.lngWallTemp = 1 Then
                    objFrm.Lab_GE_WallTemp_T.Enabled = True
                    If g_GEI.int_Mode = enmMode.ModeTime Then
                        objFrm.Lab_GE_WallTemp.Text = g_GD(3).GDI(intMove).sngData.ToString(g_PgmData2.HedDBInf.strTempFormat) & " " & rm.GetString("ONDO")
                    Else
                        objFrm.Lab_GE_WallTemp.Text = GetSelData(sngY, enmKind.kindWallTemp).ToString(g_PgmData2.HedDBInf.strTempFormat) & " " & rm.GetString("ONDO")
                    End If
                Else
                    objFrm.Lab_GE_WallTemp_T.Enabled = False
                    objFrm.Lab_GE_WallTemp.Text = ""
                End If

            End If


            ' Builds a multi-line summary by joining each caption's text with its value, using the
            ' labels set above, so it must run after them.
            strTsTxt = objFrm.Lab_GE_TimeT.Text.Trim & objFrm.Lab_GE_Time.Text.Trim
            strTsTxt = strTsTxt & vbCrLf & objFrm.Lab_GE_Temp_T.Text.Trim & objFrm.Lab_GE_Temp.Text.Trim
            strTsTxt = strTsTxt & vbCrLf & objFrm.Lab_GE_Humi_T.Text.Trim & objFrm.Lab_GE_Humi.Text.Trim

            ' Pressure and wall temperature lines are added to the summary only when lngType is 3
            ' and the channel's own flag is also on.
            If g_PrgInit.PrgInit.lngType = 3 Then
                If g_PrgInit.PrgInit.lngPress = 1 Then
                    strTsTxt = strTsTxt & vbCrLf & objFrm.Lab_GE_Press_T.Text.Trim & objFrm.Lab_GE_Press.Text.Trim
                End If
                If g_PrgInit.PrgInit.lngWallTemp = 1 Then
                    strTsTxt = strTsTxt & vbCrLf & objFrm.Lab_GE_WallTemp_T.Text.Trim & objFrm.Lab_GE_WallTemp.Text.Trim
                End If
            End If

            objFrm.lblCurInf.Text = strTsTxt


            ''高低ラベル
            If g_PrgInit.PrgInit.lngRef = 1 Then
                objFrm.Lab_GE_Ref_T.Enabled = True
                If intMove <= 0 Then
                    ' The reference alarm text comes from g_GDNow when no point is selected.
                    ' Otherwise it comes from point intMove of the series selected by
                    ' g_GEI.int_Kind, which is also the source used for the settings below.
                    objFrm.Lab_GE_Ref.Text = g_GDNow.strRef
                Else
                    objFrm.Lab_GE_Ref.Text = g_GD(g_GEI.int_Kind).GDI(intMove).strRef
                End If
            Else
                objFrm.Lab_GE_Ref_T.Enabled = False
                objFrm.Lab_GE_Ref.Text = ""
            End If

            '熱容量プログラム
            If (g_PrgInit.PrgInit.lngPrgDataType = 1) OrElse (g_PrgInit.PrgInit.lngProdTempMon = 0) Then
                ' Soak uses the OFF/ON table for heat-capacity programs or when product
                ' temperature monitoring is off, and the four-entry progress table in every other
                ' case.
                If intMove <= 0 Then
                    objFrm.Lab_GE_SOAK.Text = tsTxt(g_GDNow.intSoak)
                Else
                    objFrm.Lab_GE_SOAK.Text = tsTxt(g_GD(g_GEI.int_Kind).GDI(intMove).intSoak)
                End If
            Else
                If intMove <= 0 Then
                    objFrm.Lab_GE_SOAK.Text = strProgress(g_GDNow.intSoak)
                Else
                    objFrm.Lab_GE_SOAK.Text = strProgress(g_GD(g_GEI.int_Kind).GDI(intMove).intSoak)
                End If
            End If


            'サンプルコントロール
            If g_PrgInit.PrgInit.lngSample = 1 Then

                objFrm.Lab_GE_Sample_T.Enabled = True
                objFrm.Lab_GE_DevMax_T.Enabled = True
                objFrm.Lab_GE_DevMin_T.Enabled = True
                If intMove <= 0 Then
                    objFrm.Lab_GE_Sample.Text = tsTxt(g_GDNow.intSample)
                Else
                    objFrm.Lab_GE_Sample.Text = tsTxt(g_GD(g_GEI.int_Kind).GDI(intMove).intSample)
                End If

                ' The deviation limits are shown only when the sample label text equals the ON
                ' text, which happens only for sample code 1.
                If objFrm.Lab_GE_Sample.Text = rm.GetString("ON_F") Then
                    If intMove <= 0 Then
                        objFrm.Lab_GE_DevMax.Text = g_GDNow.sngDevMax.ToString(g_PgmData2.HedDBInf.strTempFormat)
                        objFrm.Lab_GE_DevMin.Text = g_GDNow.sngDevMin.ToString(g_PgmData2.HedDBInf.strTempFormat)
                    Else
                        objFrm.Lab_GE_DevMax.Text = g_GD(g_GEI.int_Kind).GDI(intMove).sngDevMax.ToString(g_PgmData2.HedDBInf.strTempFormat)
                        objFrm.Lab_GE_DevMin.Text = g_GD(g_GEI.int_Kind).GDI(intMove).sngDevMin.ToString(g_PgmData2.HedDBInf.strTempFormat)
                    End If
                Else
                    ' When sample control is off for this point, placeholders replace the
                    ' deviation limits.
                    objFrm.Lab_GE_DevMax.Text = "---"
                    objFrm.Lab_GE_DevMin.Text = "---"
                End If

            Else
                ' With sample control unavailable, the captions are disabled and all three values
                ' are blanked.
                objFrm.Lab_GE_Sample_T.Enabled = False
                objFrm.Lab_GE_DevMax_T.Enabled = False
                objFrm.Lab_GE_DevMin_T.Enabled = False
                objFrm.Lab_GE_Sample.Text = ""
                objFrm.Lab_GE_DevMax.Text = ""
                objFrm.Lab_GE_DevMin.Text = ""
            End If

            If intMove <= 0 Then
                ' Pause has no enabling flag and is always written, through the same OFF/ON table.
                objFrm.Lab_GE_Pause.Text = tsTxt(g_GDNow.intPause)
            Else
                objFrm.Lab_GE_Pause.Text = tsTxt(g_GD(g_GEI.int_Kind).GDI(intMove).intPause)
            End If

            If g_PrgInit.PrgInit.lngWind = 1 Then
                objFrm.Lab_GE_Wind_T.Enabled = True
                If intMove <= 0 Then
                    ' The wind code indexes strWind directly, so code k shows slot k as laid out
                    ' when the array was built.
                    objFrm.Lab_GE_Wind.Text = strWind(g_GDNow.intWind)
                Else
                    objFrm.Lab_GE_Wind.Text = strWind(g_GD(g_GEI.int_Kind).GDI(intMove).intWind)
                End If
            Else
                objFrm.Lab_GE_Wind_T.Enabled = False
                objFrm.Lab_GE_Wind.Text = ""
            End If

            '接点
            '恒温槽でない場合すべてOFFとする
            'ATSかだけを表示
            If g_PrgInit.PrgInit.strTS = rm.GetString("OFF_F") OrElse g_PrgInit.PrgInit.strTS = "" Then
                ' Contacts are hidden when strTS is empty or equals the OFF text.
                objFrm.Lab_GE_TS_T.Enabled = False
                objFrm.Lab_GE_TS.Text = ""
            ElseIf intMove <= 0 Then
                ' A 1 in slot 0 means ATS, and then the ATS text is shown without listing the
                ' numbered contacts.
                If g_GDNow.intTS(0) = 1 Then
                    objFrm.Lab_GE_TS_T.Enabled = True
                    objFrm.Lab_GE_TS.Text = strATSTxt
                Else
                    objFrm.Lab_GE_TS_T.Enabled = True
                    strTsTxt = ""
                    Dim TS = 0
                    ' The loop sums contacts 1 to 16 and collects the number of each contact equal
                    ' to 1, each followed by a comma.
                    For i = 1 To 16
                        TS = TS + g_GDNow.intTS(i)
                        If g_GDNow.intTS(i) = 1 Then
                            strTsTxt = strTsTxt & Trim(Str(i)) & ","
                        End If
                    Next
                    ' A sum of zero shows the ATS text. A nonzero sum with no contact equal to 1
                    ' shows all-off. Otherwise the list is shown without its trailing comma; for
                    ' example, contacts 2 and 5 give "2,5," and then "2,5".
                    If TS = 0 Then
                        objFrm.Lab_GE_TS.Text = strATSTxt
                    ElseIf strTsTxt = "" Then
                        objFrm.Lab_GE_TS.Text = rm.GetString("ALLOFF")
                    Else
                        objFrm.Lab_GE_TS.Text = Left(strTsTxt, strTsTxt.Length - 1)
                    End If
                End If
            Else
                ' Same contact logic as above, but it reads the stored point intMove of series
                ' g_GEI.int_Kind instead of g_GDNow.
                If g_GD(g_GEI.int_Kind).GDI(intMove).intTS(0) = 1 Then
                    objFrm.Lab_GE_TS_T.Enabled = True
                    objFrm.Lab_GE_TS.Text = strATSTxt
                Else
                    objFrm.Lab_GE_TS_T.Enabled = True
                    strTsTxt = ""
                    Dim TS = 0
                    For i = 1 To 16
                        TS = TS + g_GD(g_GEI.int_Kind).GDI(intMove).intTS(i)
                        If g_GD(g_GEI.int_Kind).GDI(intMove).intTS(i) = 1 Then
                            strTsTxt = strTsTxt & Trim(Str(i)) & ","
                        End If
                    Next
                    If TS = 0 Then
                        objFrm.Lab_GE_TS.Text = strATSTxt
                    ElseIf strTsTxt = "" Then
                        objFrm.Lab_GE_TS.Text = rm.GetString("ALLOFF")
                    Else
                        objFrm.Lab_GE_TS.Text = Left(strTsTxt, strTsTxt.Length - 1)
                    End If
                End If
            End If

        Catch ex As Exception
            ' Any exception during the update is only reported in a message box, so labels written
            ' before the failure keep their new text and the rest keep their old text.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

End Module
End Namespace
