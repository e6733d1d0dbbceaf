' Handles focus leaving one of the row-editing text boxes. The box's Name picks the field it
' edits, and its Tag plus the scroll bar position picks the row of g_PgmData3.str_Data. In a first
' stage, numeric text is limited to bounds from g_PrgInit.PrgInit, g_PgmData3.HedDBInf or fixed
' constants. Non-numeric text is emptied unless it is the rm.getString("NAS") string on the
' temperature, humidity or pressure box. A second stage formats the result into that field's
' column, fills defaults for blank input and reruns AskTime after temperature or change-rate
' edits. ListMove then redraws the list, and any exception is shown in a message box.
Namespace EditTri
Partial Public Class FrmEditTri
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads only the sender's Name, Tag and Text, so one handler serves every editing box; each
    ''' box's Tag must hold its row offset within the visible list.
    ''' </summary>
    Private Sub TextBox_Leave(sender As Object, e As EventArgs)

        Dim tmp As TextBox = DirectCast(sender, TextBox)
        ' The row index is the box's visible-row offset plus the first shown row; for example Tag
        ' 2 with VSB_List.Value 10 edits row 12. Tag is an Object, so the addition is late-bound
        ' and throws into the Catch if Tag cannot be converted to a number.
        Dim ListIndex As Integer = tmp.Tag + VSB_List.Value
        Dim tmpdata As String = tmp.Text

        Try
            ' Stage one only rewrites tmpdata; nothing is stored until the Select Case below.
            ' Out-of-range numbers are replaced by the nearest bound rather than rejected.
            If IsNumeric(tmpdata) Then
                If tmp.Name = "txt_Temp" Then
                    ' If lngTempMin were -40, an entry of -55 would leave this branch as the text
                    ' "-40". The bound is stored unformatted here and only formatted in stage two.
                    If Single.Parse(tmpdata.Trim) < g_PrgInit.PrgInit.lngTempMin Then
                        tmpdata = g_PrgInit.PrgInit.lngTempMin
                    ElseIf Single.Parse(tmpdata.Trim) > g_PrgInit.PrgInit.lngTempMax Then
                        tmpdata = g_PrgInit.PrgInit.lngTempMax
                    End If
                ElseIf tmp.Name = "txt_Humi" Then
                    If CDbl(tmpdata.Trim) < g_PrgInit.PrgInit.lngHumiMin Then
                        ' Humidity bounds go through GetRoundDownVal with lngHumiFormat, the same
                        ' step stage two applies to typed humidity values.
                        tmpdata = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMin, g_PgmData3.HedDBInf.lngHumiFormat)
                    ElseIf CDbl(tmpdata.Trim) > g_PrgInit.PrgInit.lngHumiMax Then
                        tmpdata = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMax, g_PgmData3.HedDBInf.lngHumiFormat)
                    End If
                ElseIf tmp.Name = "txt_TimeH" Then
                    ' Hour limits come from HedDBInf rather than PrgInit; minutes and seconds
                    ' below use the fixed range 0 to 59.
                    If CDbl(tmpdata.Trim) < g_PgmData3.HedDBInf.lngTimeMin_Hour Then
                        tmpdata = g_PgmData3.HedDBInf.lngTimeMin_Hour
                    ElseIf CDbl(tmpdata.Trim) > g_PgmData3.HedDBInf.lngTimeMax_Hour Then
                        tmpdata = g_PgmData3.HedDBInf.lngTimeMax_Hour
                    End If
                ElseIf tmp.Name = "txt_TimeM" Then
                    If CDbl(tmpdata.Trim) < 0 Then
                        tmpdata = 0
                    ElseIf CDbl(tmpdata.Trim) > 59 Then
                        tmpdata = 59
                    End If
                ElseIf tmp.Name = "txt_TimeS" Then
                    If CDbl(tmpdata.Trim) < 0 Then
                        tmpdata = 0
                    ElseIf CDbl(tmpdata.Trim) > 59 Then
                        tmpdata = 59
                    End If
                ElseIf tmp.Name = "txt_DevMax" Then
                    ' The upper deviation stays between 0 and 50 and the lower one, below, between
                    ' -50 and 0, so the two fields cannot cross zero.
                    If CDbl(tmpdata.Trim) < 0 Then
                        tmpdata = 0
                    ElseIf CDbl(tmpdata.Trim) > 50 Then
                        tmpdata = 50
                    End If
                ElseIf tmp.Name = "txt_DevMin" Then
                    If CDbl(tmpdata.Trim) < -50 Then
                        tmpdata = -50
                    ElseIf CDbl(tmpdata.Trim) > 0 Then
                        tmpdata = 0
                    End If
                ElseIf tmp.Name = "txt_ChangeRate" Then
                    ' Change rate is limited to 0.1 through 30.0 here, and stage two applies the
                    ' same limits again when storing.
                    If Single.Parse(tmpdata.Trim) < 0.1 Then
                        tmpdata = 0.1
                    ElseIf Single.Parse(tmpdata.Trim) > 30.0 Then
                        tmpdata = 30.0
                    End If
                ElseIf tmp.Name = "txt_Press" Then
                    If CDbl(tmpdata.Trim) < g_PrgInit.PrgInit.lngPressMin Then
                        tmpdata = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData3.HedDBInf.lngPressFormat)
                    ElseIf CDbl(tmpdata.Trim) > g_PrgInit.PrgInit.lngPressMax Then
                        tmpdata = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData3.HedDBInf.lngPressFormat)
                    End If
                ElseIf tmp.Name = "txt_InertCnt" Then
                    ' Count is limited to 1 through 99 here, while a blank count is later stored
                    ' as 10.
                    If CDbl(tmpdata.Trim) < 1 Then
                        tmpdata = 1
                    ElseIf CDbl(tmpdata.Trim) > 99 Then
                        tmpdata = 99
                    End If
                ElseIf tmp.Name = "txt_InertMax" Then
                    ' Both inert pressure limits share the pressure range and the pressure format
                    ' setting used by txt_Press.
                    If CDbl(tmpdata.Trim) < g_PrgInit.PrgInit.lngPressMin Then
                        tmpdata = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData3.HedDBInf.lngPressFormat)
                    ElseIf CDbl(tmpdata.Trim) > g_PrgInit.PrgInit.lngPressMax Then
                        tmpdata = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData3.HedDBInf.lngPressFormat)
                    End If
                ElseIf tmp.Name = "txt_InertMin" Then
                    If CDbl(tmpdata.Trim) < g_PrgInit.PrgInit.lngPressMin Then
                        tmpdata = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData3.HedDBInf.lngPressFormat)
                    ElseIf CDbl(tmpdata.Trim) > g_PrgInit.PrgInit.lngPressMax Then
                        tmpdata = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData3.HedDBInf.lngPressFormat)
                    End If
                End If
            Else
                ' Blank input passes through unchanged. Any other non-numeric text is emptied
                ' unless it exactly matches the NAS string on the temperature, humidity or
                ' pressure box, so the other boxes see a blank value in stage two and take their
                ' blank-input default.
                If tmpdata.Length > 0 Then
                    If tmp.Name = "txt_Temp" OrElse tmp.Name = "txt_Humi" OrElse tmp.Name = "txt_Press" Then
                        If tmpdata <> rm.getString("NAS") Then
                            tmpdata = ""
                        End If
                    Else
                        tmpdata = ""
                    End If
                End If
            End If

            ' Column written per box: txt_Temp 1, txt_Humi 2, txt_Press 3, the three time boxes 7,
            ' txt_DevMax 9, txt_DevMin 10, txt_ChangeRate 12, txt_InertCnt 16, txt_InertMax 17,
            ' txt_InertMin 18.
            Select Case tmp.Name
                Case "txt_Temp"

                    ' A blank or NAS temperature is stored as NAS only when lngPress or lngCompact
                    ' equals 1. Otherwise it takes the numeric path, where Val of blank text gives
                    ' 0, so the row stores 0 in temperature format.
                    If tmpdata.Trim = "" OrElse tmpdata.Trim = rm.getString("NAS") Then
                        If g_PrgInit.PrgInit.lngPress = 1 OrElse g_PrgInit.PrgInit.lngCompact = 1 Then
                            g_PgmData3.str_Data(ListIndex, 1) = rm.getString("NAS")
                        Else
                            g_PgmData3.str_Data(ListIndex, 1) = Format(GetRoundDownVal(Val(tmpdata.Trim), g_PgmData3.HedDBInf.lngTempFormat), g_PgmData3.HedDBInf.strTempFormat)
                        End If
                    Else
                        g_PgmData3.str_Data(ListIndex, 1) = Format(GetRoundDownVal(Val(tmpdata.Trim), g_PgmData3.HedDBInf.lngTempFormat), g_PgmData3.HedDBInf.strTempFormat)
                    End If

                    ' AskTime runs for this row and also for row ListIndex + 1 whenever each holds
                    ' a numeric column 1 value; a non-numeric stored value skips the call for that
                    ' row.
                    If IsNumeric(g_PgmData3.str_Data(ListIndex, 1)) Then
                        AskTime(ListIndex)  '時間計算
                    End If
                    If IsNumeric(g_PgmData3.str_Data(ListIndex + 1, 1)) Then
                        AskTime(ListIndex + 1)  '時間計算
                    End If
                Case "txt_Humi"

                    ' The decision reads column 1 of the row, not column 2; a Nothing entry
                    ' compares equal to "" in VB, so an unset column counts as empty. With column
                    ' 1 set, blank input stores NAS. With it empty, blank or NAS input leaves
                    ' humidity empty. Otherwise NAS is kept as NAS and a number is formatted with
                    ' the humidity settings.
                    Dim tmpHumi As String = g_PgmData3.str_Data(ListIndex, 1)

                    If tmpHumi <> "" AndAlso tmpdata.Trim = "" Then
                        g_PgmData3.str_Data(ListIndex, 2) = rm.getString("NAS")
                    ElseIf tmpHumi = "" AndAlso (tmpdata.Trim = "" OrElse tmpdata.Trim = rm.getString("NAS")) Then
                        g_PgmData3.str_Data(ListIndex, 2) = ""
                    ElseIf tmpdata.Trim = rm.getString("NAS") Then
                        g_PgmData3.str_Data(ListIndex, 2) = rm.getString("NAS")
                    Else
                        g_PgmData3.str_Data(ListIndex, 2) = Format(GetRoundDownVal(Val(tmpdata.Trim), g_PgmData3.HedDBInf.lngHumiFormat), g_PgmData3.HedDBInf.strHumiFormat)
                    End If

                Case "txt_TimeH"

                    ' Time is one text of the form hours:MM:SS, where the hours part is as wide as
                    ' the digit count of lngTimeMax_Hour. With lngTimeMax_Hour 999 the width is 3,
                    ' so minutes start at index 4 and seconds at index 7, as in "012:30:15".
                    Dim tmp_Time_m As String = g_PgmData3.str_Data(ListIndex, 7)

                    If tmpdata.Length = 0 Then
                        ' Blank hours clear the whole time text, not only the hours; the minute
                        ' and second boxes below do the same.
                        g_PgmData3.str_Data(ListIndex, 7) = ""
                    Else
                        ' CInt rounds a fractional entry to an integer, with ties going to even,
                        ' so 2.5 becomes 2, before strFormatMax pads it.
                        tmpdata = CInt(tmpdata).ToString(g_PgmData3.HedDBInf.strFormatMax)
                        If tmp_Time_m Is Nothing Then
                            g_PgmData3.str_Data(ListIndex, 7) = tmpdata & ":00:00"
                        ElseIf tmp_Time_m.Length = 0 Then
                            g_PgmData3.str_Data(ListIndex, 7) = tmpdata & ":00:00"
                        Else
                            ' With an existing time, the six characters after the hours part
                            ' (":MM:SS") are kept; for example "005:20:10" with new hours "012"
                            ' becomes "012:20:10".
                            g_PgmData3.str_Data(ListIndex, 7) = tmpdata & tmp_Time_m.Substring(g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length, 6)
                        End If
                        ' The text is turned back into seconds as hours*3600 + minutes*60 +
                        ' seconds, so "012:30:15" gives 45015. This total is compared with
                        ' lngTimeMax and lngTimeMin, and on overflow the text is rebuilt from the
                        ' matching hour, minute and second parts. If the hours part is not exactly
                        ' the expected width, Substring or CLng throws into the Catch.
                        If CLng(g_PgmData3.str_Data(ListIndex, 7).Substring(0, g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length)) * 3600 + CLng(g_PgmData3.str_Data(ListIndex, 7).Substring(g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2)) * 60 + CLng(g_PgmData3.str_Data(ListIndex, 7).Substring(g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2)) > g_PgmData3.HedDBInf.lngTimeMax Then
                            g_PgmData3.str_Data(ListIndex, 7) = g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString(g_PgmData3.HedDBInf.strFormatMax) & ":" & g_PgmData3.HedDBInf.lngTimeMax_Min.ToString("00") & ":" & g_PgmData3.HedDBInf.lngTimeMax_Sec.ToString("00")
                        ElseIf CLng(g_PgmData3.str_Data(ListIndex, 7).Substring(0, g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length)) * 3600 + CLng(g_PgmData3.str_Data(ListIndex, 7).Substring(g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2)) * 60 + CLng(g_PgmData3.str_Data(ListIndex, 7).Substring(g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2)) < g_PgmData3.HedDBInf.lngTimeMin Then
                            g_PgmData3.str_Data(ListIndex, 7) = g_PgmData3.HedDBInf.lngTimeMin_Hour.ToString(g_PgmData3.HedDBInf.strFormatMax) & ":" & g_PgmData3.HedDBInf.lngTimeMin_Min.ToString("00") & ":" & g_PgmData3.HedDBInf.lngTimeMin_Sec.ToString("00")
                        End If
                    End If
                Case "txt_TimeM"

                    Dim tmp_Time_m As String = g_PgmData3.str_Data(ListIndex, 7)

                    If tmpdata.Length = 0 Then
                        g_PgmData3.str_Data(ListIndex, 7) = ""
                    Else
                        tmpdata = CInt(tmpdata).ToString("00")
                        If tmp_Time_m Is Nothing Then
                            g_PgmData3.str_Data(ListIndex, 7) = g_PgmData3.HedDBInf.strFormatMax & ":" & tmpdata & ":00"
                        ElseIf tmp_Time_m.Length = 0 Then
                            g_PgmData3.str_Data(ListIndex, 7) = g_PgmData3.HedDBInf.strFormatMax & ":" & tmpdata & ":00"
                        Else
                            ' Keeps the hours and first colon (width + 1 characters) and the two
                            ' seconds digits at width + 4, replacing only the minutes; "012:30:15"
                            ' with minutes "05" becomes "012:05:15".
                            g_PgmData3.str_Data(ListIndex, 7) = tmp_Time_m.Substring(0, g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 1) & tmpdata & ":" & tmp_Time_m.Substring(g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2)
                        End If

                        ' The same seconds-based limit check as for hours, so a minute edit can
                        ' still snap the whole time to the configured minimum or maximum.
                        If CLng(g_PgmData3.str_Data(ListIndex, 7).Substring(0, g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length)) * 3600 + CLng(g_PgmData3.str_Data(ListIndex, 7).Substring(g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2)) * 60 + CLng(g_PgmData3.str_Data(ListIndex, 7).Substring(g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2)) > g_PgmData3.HedDBInf.lngTimeMax Then
                            g_PgmData3.str_Data(ListIndex, 7) = g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString(g_PgmData3.HedDBInf.strFormatMax) & ":" & g_PgmData3.HedDBInf.lngTimeMax_Min.ToString("00") & ":" & g_PgmData3.HedDBInf.lngTimeMax_Sec.ToString("00")
                        ElseIf CLng(g_PgmData3.str_Data(ListIndex, 7).Substring(0, g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length)) * 3600 + CLng(g_PgmData3.str_Data(ListIndex, 7).Substring(g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2)) * 60 + CLng(g_PgmData3.str_Data(ListIndex, 7).Substring(g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2)) < g_PgmData3.HedDBInf.lngTimeMin Then
                            g_PgmData3.str_Data(ListIndex, 7) = g_PgmData3.HedDBInf.lngTimeMin_Hour.ToString(g_PgmData3.HedDBInf.strFormatMax) & ":" & g_PgmData3.HedDBInf.lngTimeMin_Min.ToString("00") & ":" & g_PgmData3.HedDBInf.lngTimeMin_Sec.ToString("00")
                        End If
                    End If
                Case "txt_TimeS"

                    Dim tmp_Time_m As String = g_PgmData3.str_Data(ListIndex, 7)

                    If tmpdata.Length = 0 Then
                        g_PgmData3.str_Data(ListIndex, 7) = ""
                    Else
                        tmpdata = CInt(tmpdata).ToString("00")
                        If tmp_Time_m Is Nothing Then
                            g_PgmData3.str_Data(ListIndex, 7) = g_PgmData3.HedDBInf.strFormatMax & ":00:" & tmpdata
                        ElseIf tmp_Time_m.Length = 0 Then
                            g_PgmData3.str_Data(ListIndex, 7) = g_PgmData3.HedDBInf.strFormatMax & ":00:" & tmpdata
                        Else
                            ' Keeps everything up to and including the second colon (width + 4
                            ' characters) and appends the new seconds.
                            g_PgmData3.str_Data(ListIndex, 7) = tmp_Time_m.Substring(0, g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 4) & tmpdata
                        End If

                        If CLng(g_PgmData3.str_Data(ListIndex, 7).Substring(0, g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length)) * 3600 + CLng(g_PgmData3.str_Data(ListIndex, 7).Substring(g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2)) * 60 + CLng(g_PgmData3.str_Data(ListIndex, 7).Substring(g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2)) > g_PgmData3.HedDBInf.lngTimeMax Then
                            g_PgmData3.str_Data(ListIndex, 7) = g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString(g_PgmData3.HedDBInf.strFormatMax) & ":" & g_PgmData3.HedDBInf.lngTimeMax_Min.ToString("00") & ":" & g_PgmData3.HedDBInf.lngTimeMax_Sec.ToString("00")
                        ElseIf CLng(g_PgmData3.str_Data(ListIndex, 7).Substring(0, g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length)) * 3600 + CLng(g_PgmData3.str_Data(ListIndex, 7).Substring(g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2)) * 60 + CLng(g_PgmData3.str_Data(ListIndex, 7).Substring(g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2)) < g_PgmData3.HedDBInf.lngTimeMin Then
                            g_PgmData3.str_Data(ListIndex, 7) = g_PgmData3.HedDBInf.lngTimeMin_Hour.ToString(g_PgmData3.HedDBInf.strFormatMax) & ":" & g_PgmData3.HedDBInf.lngTimeMin_Min.ToString("00") & ":" & g_PgmData3.HedDBInf.lngTimeMin_Sec.ToString("00")
                        End If
                    End If
                Case "txt_DevMax"
                    ' A blank upper deviation resets to 10, and a blank lower one below to -10,
                    ' both in temperature format. Typed values follow the same GetRoundDownVal and
                    ' format path as temperature.
                    If tmpdata.Length = 0 Then
                        g_PgmData3.str_Data(ListIndex, 9) = Format(10, g_PgmData3.HedDBInf.strTempFormat)
                    Else
                        g_PgmData3.str_Data(ListIndex, 9) = Format(GetRoundDownVal(Val(tmpdata.Trim), g_PgmData3.HedDBInf.lngTempFormat), g_PgmData3.HedDBInf.strTempFormat)
                    End If
                Case "txt_DevMin"
                    If tmpdata.Length = 0 Then
                        g_PgmData3.str_Data(ListIndex, 10) = Format(-10, g_PgmData3.HedDBInf.strTempFormat)
                    Else
                        g_PgmData3.str_Data(ListIndex, 10) = Format(GetRoundDownVal(Val(tmpdata.Trim), g_PgmData3.HedDBInf.lngTempFormat), g_PgmData3.HedDBInf.strTempFormat)
                    End If
                Case "txt_ChangeRate"

                    ' Blank input with an existing rate resets it to 1.0, while blank input with
                    ' no rate leaves the column as it was. Numbers assigned to this string column
                    ' are converted to text by VB.
                    Dim tmp_Change As String = g_PgmData3.str_Data(ListIndex, 12)

                    If tmp_Change <> "" AndAlso tmpdata.Trim = "" Then
                        g_PgmData3.str_Data(ListIndex, 12) = 1.0
                    ElseIf tmpdata.Trim = "" Then
                        g_PgmData3.str_Data(ListIndex, 12) = tmp_Change
                    ElseIf CDbl(tmpdata) < 0.1 Then
                        g_PgmData3.str_Data(ListIndex, 12) = 0.1
                    ElseIf CDbl(tmpdata) > 30.0 Then
                        g_PgmData3.str_Data(ListIndex, 12) = 30.0
                    Else
                        g_PgmData3.str_Data(ListIndex, 12) = tmpdata
                    End If

                    ' Only this row's time is recalculated here, unlike the temperature case,
                    ' which also checks the next row.
                    If IsNumeric(g_PgmData3.str_Data(ListIndex, 1)) Then    '2014/03/06
                        AskTime(ListIndex)  '時間計算
                    End If
                Case "txt_Press"
                    ' The same four-way rule as humidity, but here the decision reads the pressure
                    ' column itself.
                    Dim tmpPress As String = g_PgmData3.str_Data(ListIndex, 3)

                    If tmpPress <> "" AndAlso tmpdata.Trim = "" Then
                        g_PgmData3.str_Data(ListIndex, 3) = rm.getString("NAS")
                    ElseIf tmpPress = "" AndAlso (tmpdata.Trim = "" OrElse tmpdata.Trim = rm.getString("NAS")) Then
                        g_PgmData3.str_Data(ListIndex, 3) = ""
                    ElseIf tmpdata.Trim = rm.getString("NAS") Then
                        g_PgmData3.str_Data(ListIndex, 3) = rm.getString("NAS")
                    Else
                        g_PgmData3.str_Data(ListIndex, 3) = Format(GetRoundDownVal(Val(tmpdata.Trim), g_PgmData3.HedDBInf.lngPressFormat), g_PgmData3.HedDBInf.strPressFormat)
                    End If
                Case "txt_InertCnt"
                    If tmpdata.Length = 0 Then
                        ' A blank count stores 10 without formatting.
                        g_PgmData3.str_Data(ListIndex, 16) = 10
                    Else
                        g_PgmData3.str_Data(ListIndex, 16) = tmpdata
                    End If
                Case "txt_InertMax"
                    If tmpdata.Length = 0 Then
                        ' A blank upper inert limit defaults to 1013 when that lies within the
                        ' configured pressure range, otherwise to the range maximum. The lower
                        ' limit below defaults to 3 or to the range minimum the same way.
                        If g_PrgInit.PrgInit.lngPressMin <= 1013.0F AndAlso 1013.0F <= g_PrgInit.PrgInit.lngPressMax Then
                            g_PgmData3.str_Data(ListIndex, 17) = Format(1013, g_PgmData3.HedDBInf.strPressFormat)
                        Else
                            g_PgmData3.str_Data(ListIndex, 17) = Format(GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData3.HedDBInf.lngPressFormat), g_PgmData3.HedDBInf.strPressFormat)
                        End If
                    Else
                        g_PgmData3.str_Data(ListIndex, 17) = Format(GetRoundDownVal(Val(tmpdata.Trim), g_PgmData3.HedDBInf.lngPressFormat), g_PgmData3.HedDBInf.strPressFormat)
                    End If
                Case "txt_InertMin"
                    If tmpdata.Length = 0 Then
                        If g_PrgInit.PrgInit.lngPressMin <= 3.0F AndAlso 3.0F <= g_PrgInit.PrgInit.lngPressMax Then
                            g_PgmData3.str_Data(ListIndex, 18) = Format(3, g_PgmData3.HedDBInf.strPressFormat)
                        Else
                            g_PgmData3.str_Data(ListIndex, 18) = Format(GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData3.HedDBInf.lngPressFormat), g_PgmData3.HedDBInf.strPressFormat)
                        End If
                    Else
                        g_PgmData3.str_Data(ListIndex, 18) = Format(GetRoundDownVal(Val(tmpdata.Trim), g_PgmData3.HedDBInf.lngPressFormat), g_PgmData3.HedDBInf.strPressFormat)
                    End If
            End Select

            ' Redraws from the current scroll position so the boxes show the stored, formatted
            ' values. This and the next two steps are skipped when anything above throws, though
            ' columns already written stay changed.
            ListMove(VSB_List.Value)
            bleListSelect = False       '高速セル選択用モード解除

            ' sender is typed Object, so BackColor is set through late binding.
            sender.BackColor = Color.White

        Catch ex As Exception

            ' Parse, cast, substring and array-index errors from either stage end here. The user
            ' sees the exception message, and the handler does not rewrite the box's text.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub

End Class
End Namespace
