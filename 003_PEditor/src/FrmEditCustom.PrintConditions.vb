' Prints a program's start, end, repeat-count and alarm settings onto a print page, works out the
' program's total running time in whole hours for the graph's time scale, and opens the
' initial-settings dialog from the menu. The printing method takes the running Y position by
' reference, so the caller can keep drawing below the last line printed. All printed values come
' from this form's controls and from g_PgmData2 and g_PrgInit. The time method fills g_GEI.GJTime,
' which is shared state. The menu handler passes the shared g_PgmData2 to FrmInit and then sends
' the result on to this form or to FrmEdit.
Namespace EditCustom
Partial Public Class FrmEditCustom
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws up to four sections in a fixed order: start info, end info, count info and then alarm
    ''' info. Section headings go at X and detail lines at X + 20. Each drawn line moves Y down by
    ''' c_BaseLineSkip, so a line that is skipped takes up no space. On return, Y points just below
    ''' the last line drawn.
    ''' </summary>
    Private Sub WritePgmInfoLast(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal c_BaseLineSkip As Integer, ByVal objFont As Font, ByVal X As Integer, ByRef Y As Integer)
        Dim i As Integer
        Dim strText As String
        Dim str_Exit_Syori As String
        Dim str_Exit_Syori1 As String
        Dim str_Exit_Syori2 As String

        Dim str_Count As String
        ' Slot 0 is left empty so that the loop below can use indexes 1 and 2 directly, while
        ' reading Count(0) and Count(1).
        Dim strCount1() As String = {"", rm.getString("PG_CNT5") & " " & rm.GetString("PG_CNT1"), rm.getString("PG_CNT5") & " " & rm.GetString("PG_CNT2")}
        Dim str_Count3 As String
        Dim str_Count4 As String
        Dim str_starTemp As String
        Dim str_StartHumi As String
        Dim str_str3 As String
        Dim str_StartText As String


        Dim str_Warning As String
        Dim str_Warn As String
        Dim str_WarnDev As String
        Dim str_Upper As String
        Dim str_Lower As String
        Dim str_Humi As String
        Dim str_WarnHumi As String
        Dim str_Warning2 As String
        Dim str_str4 As String
        Dim str_Press As String
        Dim str_WarnPress As String
        Dim str_str5 As String
        Dim str_WallTemp As String
        Dim str_WarnWallTemp As String

        strText = rm.GetString("PG_EXIT")
        str_Exit_Syori = rm.GetString("PG_EXIT1") & "："
        str_Exit_Syori1 = rm.GetString("PG_EXIT2") & "："
        str_Exit_Syori2 = rm.GetString("PG_EXIT3") & "："
        str_Count = rm.GetString("PG_CNT")
        str_Count3 = rm.GetString("PG_CNT3")
        str_Count4 = rm.GetString("PG_CNT4")
        str_starTemp = rm.GetString("PG_STR1")
        str_StartHumi = rm.GetString("PG_STR2") & "："
        str_str3 = rm.GetString("PG_STR3") & "："
        str_Warn = rm.GetString("PG_WARN")
        str_WarnDev = rm.GetString("PG_WARNDEV")
        str_Upper = rm.GetString("TEMP") & " " & rm.GetString("LOWER") & "："
        str_Lower = rm.GetString("TEMP") & " " & rm.GetString("UPPER") & "："
        str_Humi = rm.GetString("HUMI") & " " & rm.GetString("LOWER") & "："
        str_WarnHumi = rm.GetString("HUMI") & " " & rm.GetString("UPPER") & "："
        str_str4 = rm.GetString("PG_STR4") & "："
        str_Press = rm.GetString("PRESS") & " " & rm.GetString("LOWER") & "："
        str_WarnPress = rm.GetString("PRESS") & " " & rm.GetString("UPPER") & "："
        str_str5 = rm.GetString("PG_STR5") & "："
        str_WallTemp = rm.GetString("WALLTEMP") & " " & rm.GetString("LOWER") & "："
        str_WarnWallTemp = rm.GetString("WALLTEMP") & " " & rm.GetString("UPPER") & "："
        '開始情報
        e.Graphics.DrawString(str_starTemp, objFont, System.Drawing.Brushes.Black, X, Y)
        ' The start temperature line is always printed. Humidity, pressure and wall temperature
        ' lines are printed only when the matching g_PrgInit flag is 1.
        Y = Y + c_BaseLineSkip
        ' The stored start-info index picks the combo item text. Only index 2 adds the numeric
        ' value, formatted with the header's format string.
        str_Warning2 = str_StartHumi & CStr(cmb_StartTemp.Items(g_PgmData2.DataIdxInf.lngStartInfTemp))
        If g_PgmData2.DataIdxInf.lngStartInfTemp = 2 Then str_Warning2 = str_Warning2 & " " & CStr(NUD_StartTemp.Value.ToString(g_PgmData2.HedDBInf.strTempFormat))
        e.Graphics.DrawString(str_Warning2, objFont, System.Drawing.Brushes.Black, X + 20, Y)
        Y = Y + c_BaseLineSkip
        ' This line is built even when humidity is off, but it is drawn only when lngHumi = 1.
        str_str3 = str_str3 & CStr(cmb_StartHumi.Items(g_PgmData2.DataIdxInf.lngStartInfHumi))
        If g_PgmData2.DataIdxInf.lngStartInfHumi = 2 Then str_str3 = str_str3 & " " & CStr(NUD_StartHumi.Value.ToString(g_PgmData2.HedDBInf.strHumiFormat))
        If g_PrgInit.PrgInit.lngHumi = 1 Then
            e.Graphics.DrawString(str_str3, objFont, System.Drawing.Brushes.Black, X + 20, Y)
            Y = Y + c_BaseLineSkip
        End If

        If g_PrgInit.PrgInit.lngPress = 1 Then
            str_StartText = str_str4 & CStr(cmb_StartPress.Items(g_PgmData2.DataIdxInf.lngStartInfPress))
            If g_PgmData2.DataIdxInf.lngStartInfPress = 2 Then str_StartText = str_StartText & " " & CStr(NUD_StartPress.Value.ToString(g_PgmData2.HedDBInf.strTempFormat))
            e.Graphics.DrawString(str_StartText, objFont, System.Drawing.Brushes.Black, X + 20, Y)
            Y = Y + c_BaseLineSkip
        End If

        If g_PrgInit.PrgInit.lngWallTemp = 1 Then
            str_StartText = str_str5 & CStr(cmb_StartWallTemp.Items(g_PgmData2.DataIdxInf.lngStartInfWallTemp))
            If g_PgmData2.DataIdxInf.lngStartInfWallTemp = 2 Then str_StartText = str_StartText & " " & CStr(NUD_StartWallTemp.Value.ToString(g_PgmData2.HedDBInf.strTempFormat))
            e.Graphics.DrawString(str_StartText, objFont, System.Drawing.Brushes.Black, X + 20, Y)
            Y = Y + c_BaseLineSkip
        End If


        '終了情報
        e.Graphics.DrawString(strText, objFont, System.Drawing.Brushes.Black, X, Y)
        Y = Y + c_BaseLineSkip
        ' Shows the chosen end-processing item. Only index 3 adds the NUD_PGMNo line and only
        ' index 2 adds the NUD_ConNo line, so at most one of these extra lines is printed.
        str_Exit_Syori = str_Exit_Syori & CStr(cmb_Exit_Syori.Items(cmb_Exit_Syori.SelectedIndex))
        e.Graphics.DrawString(str_Exit_Syori, objFont, System.Drawing.Brushes.Black, X + 20, Y)
        Y = Y + c_BaseLineSkip
        str_Exit_Syori1 = str_Exit_Syori1 & NUD_PGMNo.Value.ToString
        If cmb_Exit_Syori.SelectedIndex = 3 Then
            e.Graphics.DrawString(str_Exit_Syori1, objFont, System.Drawing.Brushes.Black, X + 20, Y)
            Y = Y + c_BaseLineSkip
        End If
        str_Exit_Syori2 = str_Exit_Syori2 & NUD_ConNo.Value.ToString
        If cmb_Exit_Syori.SelectedIndex = 2 Then
            e.Graphics.DrawString(str_Exit_Syori2, objFont, System.Drawing.Brushes.Black, X + 20, Y)
            Y = Y + c_BaseLineSkip
        End If


        '回数情報
        e.Graphics.DrawString(str_Count, objFont, System.Drawing.Brushes.Black, X, Y)
        Y = Y + c_BaseLineSkip
        ' Prints one line for each of the two count settings. When lngCountSet is 0, the line also
        ' gets the count and the from/to range. For example, count 3 with range 2 to 5 prints as
        ' "3 <PG_CNT4> 2 <PG_CNT3> 5" after the combo text.
        For i = 1 To 2
            strCount1(i) = strCount1(i) & "："
            strCount1(i) = strCount1(i) & CStr(cmb_Count1.Items(g_PgmData2.DataIdxInf.Count(i - 1).lngCountSet))
            If g_PgmData2.DataIdxInf.Count(i - 1).lngCountSet = 0 Then
                strCount1(i) = strCount1(i) & " " & CStr(g_PgmData2.DataIdxInf.Count(i - 1).lngCount) & " " & str_Count4
                strCount1(i) = strCount1(i) & "  " & CStr(g_PgmData2.DataIdxInf.Count(i - 1).lngFrom) & " " & str_Count3 & " " & CStr(g_PgmData2.DataIdxInf.Count(i - 1).lngTo)
            End If

            e.Graphics.DrawString(strCount1(i), objFont, System.Drawing.Brushes.Black, X + 20, Y)

            Y = Y + c_BaseLineSkip
        Next
        '警報情報
        If g_PrgInit.PrgInit.lngPrgDataType <> 1 Then
            ' A limit is added to its group line only while its NumericUpDown is enabled. Each
            ' entry ends with two spaces. An empty group string means that group is not drawn.
            str_Warning = ""
            If NUD_WarnTempMin.Enabled = True Then str_Warning = str_Warning & str_Upper & CStr(NUD_WarnTempMin.Value.ToString(g_PgmData2.HedDBInf.strTempFormat)) & "  "
            If NUD_WarnTempMax.Enabled = True Then str_Warning = str_Warning & str_Lower & CStr(NUD_WarnTempMax.Value.ToString(g_PgmData2.HedDBInf.strTempFormat)) & "  "
            ' str_str3 still holds the start humidity text at this point, so it must be cleared
            ' before it is reused as the alarm humidity line.
            str_str3 = ""
            If NUD_WarnHumiMin.Enabled = True Then str_str3 = str_str3 & str_Humi & CStr(NUD_WarnHumiMin.Value.ToString(g_PgmData2.HedDBInf.strHumiFormat)) & "  "
            If NUD_WarnHumiMax.Enabled = True Then str_str3 = str_str3 & str_WarnHumi & CStr(NUD_WarnHumiMax.Value.ToString(g_PgmData2.HedDBInf.strHumiFormat)) & "  "
            str_Warning2 = ""
            If NUD_WarnPressMin.Enabled = True Then str_Warning2 = str_Warning2 & str_Press & CStr(NUD_WarnPressMin.Value.ToString(g_PgmData2.HedDBInf.strTempFormat)) & "  "
            If NUD_WarnPressMax.Enabled = True Then str_Warning2 = str_Warning2 & str_WarnPress & CStr(NUD_WarnPressMax.Value.ToString(g_PgmData2.HedDBInf.strTempFormat)) & "  "
            str_str5 = ""
            If NUD_WarnWallTempMin.Enabled = True Then str_str5 = str_str5 & str_WallTemp & CStr(NUD_WarnWallTempMin.Value.ToString(g_PgmData2.HedDBInf.strTempFormat)) & "  "
            If NUD_WarnWallTempMax.Enabled = True Then str_str5 = str_str5 & str_WarnWallTemp & CStr(NUD_WarnWallTempMax.Value.ToString(g_PgmData2.HedDBInf.strTempFormat)) & "  "

            ' The alarm heading is printed only if at least one group has an enabled limit, so no
            ' heading appears without detail lines below it.
            If str_Warning <> "" Or str_str3 <> "" Or str_Warning2 <> "" Or str_str5 <> "" Then

                e.Graphics.DrawString(str_Warn, objFont, System.Drawing.Brushes.Black, X, Y)
                Y = Y + c_BaseLineSkip

                If str_Warning <> "" Then
                    e.Graphics.DrawString(str_Warning, objFont, System.Drawing.Brushes.Black, X + 20, Y)
                    Y = Y + c_BaseLineSkip
                End If
                If str_str3 <> "" Then
                    e.Graphics.DrawString(str_str3, objFont, System.Drawing.Brushes.Black, X + 20, Y)
                    Y = Y + c_BaseLineSkip
                End If
                If str_Warning2 <> "" Then
                    e.Graphics.DrawString(str_Warning2, objFont, System.Drawing.Brushes.Black, X + 20, Y)
                    Y = Y + c_BaseLineSkip
                End If
                If str_str5 <> "" Then
                    e.Graphics.DrawString(str_str5, objFont, System.Drawing.Brushes.Black, X + 20, Y)
                    Y = Y + c_BaseLineSkip
                End If
            End If

            ' Repeats the same building and drawing for the deviation alarm controls. The four
            ' strings are cleared first because they still hold the previous block's text.
            str_Warning = ""
            If NUD_WarnDevTempMin.Enabled = True Then str_Warning = str_Warning & str_Upper & CStr(NUD_WarnDevTempMin.Value.ToString(g_PgmData2.HedDBInf.strTempFormat)) & "  "
            If NUD_WarnDevTempMax.Enabled = True Then str_Warning = str_Warning & str_Lower & CStr(NUD_WarnDevTempMax.Value.ToString(g_PgmData2.HedDBInf.strTempFormat)) & "  "
            str_str3 = ""
            If NUD_WarnDevHumiMin.Enabled = True Then str_str3 = str_str3 & str_Humi & CStr(NUD_WarnDevHumiMin.Value.ToString(g_PgmData2.HedDBInf.strHumiFormat)) & "  "
            If NUD_WarnDevHumiMax.Enabled = True Then str_str3 = str_str3 & str_WarnHumi & CStr(NUD_WarnDevHumiMax.Value.ToString(g_PgmData2.HedDBInf.strHumiFormat)) & "  "
            str_Warning2 = ""
            If NUD_WarnDevPressMin.Enabled = True Then str_Warning2 = str_Warning2 & str_Press & CStr(NUD_WarnDevPressMin.Value.ToString(g_PgmData2.HedDBInf.strTempFormat)) & "  "
            If NUD_WarnDevPressMax.Enabled = True Then str_Warning2 = str_Warning2 & str_WarnPress & CStr(NUD_WarnDevPressMax.Value.ToString(g_PgmData2.HedDBInf.strTempFormat)) & "  "
            str_str5 = ""
            If NUD_WarnDevWallTempMin.Enabled = True Then str_str5 = str_str5 & str_WallTemp & CStr(NUD_WarnDevWallTempMin.Value.ToString(g_PgmData2.HedDBInf.strTempFormat)) & "  "
            If NUD_WarnDevWallTempMax.Enabled = True Then str_str5 = str_str5 & str_WarnWallTemp & CStr(NUD_WarnDevWallTempMax.Value.ToString(g_PgmData2.HedDBInf.strTempFormat)) & "  "

            If str_Warning <> "" Or str_str3 <> "" Or str_Warning2 <> "" Or str_str5 <> "" Then

                e.Graphics.DrawString(str_WarnDev, objFont, System.Drawing.Brushes.Black, X, Y)
                Y = Y + c_BaseLineSkip

                If str_Warning <> "" Then
                    e.Graphics.DrawString(str_Warning, objFont, System.Drawing.Brushes.Black, X + 20, Y)
                    Y = Y + c_BaseLineSkip
                End If
                If str_str3 <> "" Then
                    e.Graphics.DrawString(str_str3, objFont, System.Drawing.Brushes.Black, X + 20, Y)
                    Y = Y + c_BaseLineSkip
                End If
                If str_Warning2 <> "" Then
                    e.Graphics.DrawString(str_Warning2, objFont, System.Drawing.Brushes.Black, X + 20, Y)
                    Y = Y + c_BaseLineSkip
                End If
                If str_str5 <> "" Then
                    e.Graphics.DrawString(str_str5, objFont, System.Drawing.Brushes.Black, X + 20, Y)
                    Y = Y + c_BaseLineSkip
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' get graphic pgm time and set it as graphic time
    ''' </summary>
    ''' <param name="TotalTime">OUT: total time of pgm (SEC unit)</param>
    ''' <returns>True if the total time exceeds the edit limit</returns>
    ''' <remarks></remarks>
    Private Function SetNoCntTotalHour(ByRef TotalTime As Long) As Boolean
        ' Both the return value and TotalTime are set on every path. The return value becomes True
        ' only when the rounded hour count is over 500.
        SetNoCntTotalHour = False
        Dim TempTotalHour As Integer = 0
        Dim TotalSecTime As Long = 0


        Dim i As Integer
        ' Adds up the step times in column 7 of rows 1 to 99 and stops at the first empty row.
        ' Rows after an empty one are never counted.
        For i = 1 To 99
            ' The hour field is as wide as lngTimeMax_Hour has digits, followed by two-digit
            ' minutes and seconds at fixed offsets after one separator each. For example, with
            ' lngTimeMax_Hour = 999, "012:30:15" gives 12*3600 + 30*60 + 15 = 45015 seconds.
            Dim StrTime As String = g_PgmData2.str_Data(i, 7)
            If StrTime = "" Then


                Exit For
            Else
                '時PIDとかは変数
                TotalSecTime = TotalSecTime + CLng(StrTime.Substring(0, g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString.Length)) * 3600 + CLng(StrTime.Substring(g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2)) * 60 + CLng(StrTime.Substring(g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2))

            End If
        Next i

        ' TotalTime gets the exact sum before the extra second is added for rounding.
        TotalTime = TotalSecTime
        ' With the extra second, the ceiling division always gives at least 1 hour. For example, 0
        ' s becomes 1 s and rounds to 1 hour, 45015 s becomes 45016 s and rounds to 13 hours, and
        ' exactly 3600 s becomes 3601 s and rounds to 2 hours.
        TotalSecTime = TotalSecTime + 1
        '小数点以下の切り上げ

        TempTotalHour = CInt(Math.Ceiling(TotalSecTime / 3600))

        ' Above 500 hours, the scale is capped at 1800000 seconds (500 * 3600) and the caller is
        ' told the limit was exceeded.
        If TempTotalHour > 500 Then  'edit pgm max time

            g_GEI.GJTime.sng_Scr = 1800000
            SetNoCntTotalHour = True
        Else
            g_GEI.GJTime.sng_Scr = TempTotalHour * 3600
            SetNoCntTotalHour = False

        End If

        ' The display unit is set to hours in both branches.
        g_GEI.GJTime.int_Type = enmDspTimeIdx.DspHour

    End Function

    ''' <summary>
    '''menuitem 'change/init setting'
    '''</summary>
    '''make new formInit and set pgm data and init prg infor
    Public Sub TSM_Edit_Chang_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Edit_Chang.Click

        ' Declared outside Try so that the Catch block can dispose a dialog that was created
        ' before the error.
        Dim obj_FrmInit As FrmInit = Nothing
        Try
            ' The dialog is built from the shared g_PgmData2, so settings confirmed in it are read
            ' back by the FrmInitResult calls below.
            obj_FrmInit = New FrmInit(g_PgmData2)

            obj_FrmInit.ShowDialog(Me)
            ' Nothing changes unless the dialog closes with OK.
            If obj_FrmInit.DialogResult = Windows.Forms.DialogResult.OK Then

                'pgm
                If 3 = g_PrgInit.PrgInit.lngType Then
                    'temp start RS mode
                    FrmInitResult(sender, e, False)
                Else
                    ' For every type except 3, this form is hidden and FrmEdit is shown before
                    ' FrmEdit.FrmInitResult applies the new settings. If FrmEdit is already
                    ' visible, the owned Show overload is used instead of the plain Show.
                    Me.Hide()
                    If FrmEdit.Visible Then
                        FrmEdit.Show(Me, True)
                    Else
                        FrmEdit.Show()
                    End If
                    FrmEdit.FrmInitResult(sender, e)
                End If

            End If
            ' The dialog is disposed only after the result has been handled on the OK path.
            obj_FrmInit.Dispose()
        Catch ex As Exception
            ' Any exception from the dialog or the result handling disposes the dialog, then shows
            ' the message as a warning and leaves without changing the form's visibility any
            ' further.
            If obj_FrmInit IsNot Nothing Then obj_FrmInit.Dispose()
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub

        End Try

    End Sub

End Class
End Namespace
