' Checks and stores one cell of the program step list when a text box on the editing form loses
' focus. The data row is found by adding the box's Tag to the scroll bar value. Numeric input is
' clamped to per-field limits from g_PrgInit and g_PgmData1.HedDBInf, and other text is cleared,
' except the NAS resource text in the temperature, humidity and pressure boxes. The result is then
' formatted and written to one column of the shared g_PgmData1.str_Data array; hours, minutes and
' seconds are merged into one time string in column 7, bounded in total seconds by lngTimeMin and
' lngTimeMax. Last, ListMove is called with the same scroll value, the list selection flag is
' reset and the box colour is restored; any exception is shown in a message box instead.
Partial Public Class FrmEdit
    Inherits System.Windows.Forms.Form

#Region "テキストボックス離れた時"
    '***************************************************************************
    '　処理概要：テキストボックスが離れた時の処理
    '***************************************************************************
    Private Sub TextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Txt As TextBox
        ' The sender is converted to a TextBox outside the Try, so an exception here is not caught
        ' by the handler's Catch.
        Txt = sender
        Dim lngCnt As Integer

        ' Tag is taken as the box's offset within the visible list, and adding the scroll bar
        ' value turns it into the str_Data row; e.g. Tag 2 with the list scrolled to 5 edits row
        ' 7.
        lngCnt = Txt.Tag + VSB_List.Value
        Dim strData As String = Txt.Text

        Try
            ' This first pass only normalises strData: numeric text is clamped and other text is
            ' cleared or kept as NAS, and nothing reaches str_Data before the second Select.
            ' IsNumeric is False for an empty string, so a blank box skips both branches and stays
            ' empty.
            If IsNumeric(strData) Then
                ' Apart from temperature, which uses Single.Parse, each case compares the trimmed
                ' string directly with a number, which Visual Basic evaluates as a Double
                ' comparison.
                Select Case Txt.Name
                    '[所定測定]温度の場合
                    Case "txt_Temp"
                        '入力可能範囲内か確認
                        If Single.Parse(strData.Trim) < g_PrgInit.PrgInit.lngTempMin Then
                            ' The temperature bound is kept unrounded here; rounding and
                            ' formatting happen when the value is written in the second Select.
                            strData = g_PrgInit.PrgInit.lngTempMin
                        ElseIf Single.Parse(strData.Trim) > g_PrgInit.PrgInit.lngTempMax Then
                            strData = g_PrgInit.PrgInit.lngTempMax
                        End If
                    '[所定測定]湿度の場合
                    Case "txt_Humi"
                        '入力可能範囲内か確認
                        If strData.Trim < g_PrgInit.PrgInit.lngHumiMin Then
                            strData = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMin, g_PgmData1.HedDBInf.lngHumiFormat)
                        ElseIf strData.Trim > g_PrgInit.PrgInit.lngHumiMax Then
                            strData = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMax, g_PgmData1.HedDBInf.lngHumiFormat)
                        End If
                    '[所定測定]時間(時)の場合
                    Case "txt_TimeH"
                        '入力可能範囲内か確認
                        If strData.Trim < g_PgmData1.HedDBInf.lngTimeMin_Hour Then
                            ' Hour limits come from the header data, not g_PrgInit, and the merged
                            ' time is checked again against the total-second limits further down.
                            strData = g_PgmData1.HedDBInf.lngTimeMin_Hour
                        ElseIf strData.Trim > g_PgmData1.HedDBInf.lngTimeMax_Hour Then
                            strData = g_PgmData1.HedDBInf.lngTimeMax_Hour
                        End If
                    '[所定測定]時間(分)の場合
                    Case "txt_TimeM"
                        '入力可能範囲内か確認
                        If strData.Trim < 0 Then
                            ' Minutes and seconds are each held to 0..59 here; whether the whole
                            ' time is in range is decided only after the three parts are merged.
                            strData = 0
                        ElseIf strData.Trim > 59 Then
                            strData = 59
                        End If
                    '[所定測定]時間(秒)の場合
                    Case "txt_TimeS"
                        '入力可能範囲内か確認
                        If strData.Trim < 0 Then
                            strData = 0
                        ElseIf strData.Trim > 59 Then
                            strData = 59
                        End If
                    '[所定測定]フリー(偏差MAX)の場合
                    Case "txt_DevMax"
                        ' The deviation limits are fixed: the maximum deviation stays in 0..50 and
                        ' the minimum in -50..0.
                        If strData.Trim < 0 Then
                            strData = 0
                        ElseIf strData.Trim > 50 Then
                            strData = 50
                        End If
                    '[所定測定]フリー(偏差MIN)の場合
                    Case "txt_DevMin"
                        If strData.Trim < -50 Then
                            strData = -50
                        ElseIf strData.Trim > 0 Then
                            strData = 0
                        End If
                    '[所定測定]フリー(気圧)の場合
                    Case "txt_Press"
                        '入力可能範囲内か確認
                        If strData.Trim < g_PrgInit.PrgInit.lngPressMin Then
                            strData = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData1.HedDBInf.lngPressFormat)
                        ElseIf strData.Trim > g_PrgInit.PrgInit.lngPressMax Then
                            strData = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData1.HedDBInf.lngPressFormat)
                        End If
                    '[所定測定]フリー(不活性ガス-ガスパージサイクル数)の場合
                    Case "txt_InertCnt"
                        '入力可能範囲内か確認
                        If strData.Trim < 1 Then
                            ' Purge cycle counts are limited to 1..99.
                            strData = 1
                        ElseIf strData.Trim > 99 Then
                            strData = 99
                        End If
                    '[所定測定]フリー(不活性ガス-ガスパージ圧力MAX)の場合
                    Case "txt_InertMax"
                        ' Each purge pressure is clamped on its own to the same pressure range as
                        ' the ordinary pressure field.
                        If strData.Trim < g_PrgInit.PrgInit.lngPressMin Then
                            strData = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData1.HedDBInf.lngPressFormat)
                        ElseIf strData.Trim > g_PrgInit.PrgInit.lngPressMax Then
                            strData = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData1.HedDBInf.lngPressFormat)
                        End If
                    '[所定測定]フリー(不活性ガス-ガスパージ圧力MIN)の場合
                    Case "txt_InertMin"
                        If strData.Trim < g_PrgInit.PrgInit.lngPressMin Then
                            strData = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData1.HedDBInf.lngPressFormat)
                        ElseIf strData.Trim > g_PrgInit.PrgInit.lngPressMax Then
                            strData = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData1.HedDBInf.lngPressFormat)
                        End If
                End Select
            Else
                ' For temperature, humidity and pressure, non-numeric text survives only if it
                ' equals the NAS resource text exactly; every other field drops all non-numeric
                ' input.
                If strData.Length > 0 Then
                    ''数字以外の文字入力の場合初期化-----------
                    If Txt.Name = "txt_Temp" OrElse Txt.Name = "txt_Humi" OrElse Txt.Name = "txt_Press" Then
                        If strData <> rm.getString("NAS") Then
                            strData = ""
                        End If
                    Else
                        strData = ""
                    End If
                End If
            End If

            ' The second pass writes strData to the row's column: 1 temperature, 2 humidity, 3
            ' pressure, 7 time, 9 and 10 deviation limits, 16 to 18 purge settings. Only the
            ' column for the box that lost focus changes.
            Select Case Txt.Name
                '[所定測定]温度の場合
                Case "txt_Temp"
                    ' A blank or NAS temperature is stored as NAS only when lngPress or lngCompact
                    ' is 1. Otherwise it goes through Val, which turns an empty string into 0, so
                    ' a blank box stores the formatted zero.
                    If strData.Trim = "" OrElse strData.Trim = rm.getString("NAS") Then
                        If g_PrgInit.PrgInit.lngPress = 1 OrElse g_PrgInit.PrgInit.lngCompact = 1 Then
                            g_PgmData1.str_Data(lngCnt, 1) = rm.getString("NAS")
                        Else
                            g_PgmData1.str_Data(lngCnt, 1) = Format(GetRoundDownVal(Val(strData.Trim), g_PgmData1.HedDBInf.lngTempFormat), g_PgmData1.HedDBInf.strTempFormat)
                        End If
                    Else
                        g_PgmData1.str_Data(lngCnt, 1) = Format(GetRoundDownVal(Val(strData.Trim), g_PgmData1.HedDBInf.lngTempFormat), g_PgmData1.HedDBInf.strTempFormat)
                    End If
                '[所定測定]湿度の場合
                Case "txt_Humi"
                    ' Humidity depends on the temperature already in column 1. If a temperature is
                    ' present, a blank humidity becomes NAS. If the cell is empty or Nothing
                    ' (Nothing equals "" in a Visual Basic string comparison), a blank or NAS
                    ' humidity clears column 2.
                    Dim strCode As String = g_PgmData1.str_Data(lngCnt, 1)
                    If (strCode <> "") Then
                        If (strData.Trim = "") Then
                            g_PgmData1.str_Data(lngCnt, 2) = rm.getString("NAS")
                            Exit Select
                        End If
                    Else
                        If strData.Trim = "" OrElse strData.Trim = rm.getString("NAS") Then
                            g_PgmData1.str_Data(lngCnt, 2) = ""
                            Exit Select
                        End If
                    End If

                    ' This is reached with a non-blank value, or with NAS when a temperature
                    ' exists; numbers are rounded down to lngHumiFormat and formatted with
                    ' strHumiFormat.
                    If (strData.Trim = rm.getString("NAS")) Then
                        g_PgmData1.str_Data(lngCnt, 2) = rm.getString("NAS")
                    Else
                        g_PgmData1.str_Data(lngCnt, 2) = Format(GetRoundDownVal(Val(strData.Trim), g_PgmData1.HedDBInf.lngHumiFormat), g_PgmData1.HedDBInf.strHumiFormat)
                    End If

                '[所定測定]時間(時)の場合
                Case "txt_TimeH"
                    ' Column 7 holds the time as hours, colon, two-digit minutes, colon, two-digit
                    ' seconds. The hour part has as many characters as lngTimeMax_Hour has digits.
                    ' All three time cases rebuild the string by Substring offsets based on that
                    ' width, so strFormatMax must yield exactly that many characters.
                    Dim strtime As String = g_PgmData1.str_Data(lngCnt, 7)

                    ' Clearing any one of the three time boxes clears the whole stored time.
                    If strData.Length = 0 Then
                        g_PgmData1.str_Data(lngCnt, 7) = ""
                        Exit Select
                    End If

                    ' CInt rounds a fractional entry, and strFormatMax pads the hour so its width
                    ' matches the offsets used below.
                    strData = CInt(strData).ToString(g_PgmData1.HedDBInf.strFormatMax)
                    If strtime Is Nothing Then
                        g_PgmData1.str_Data(lngCnt, 7) = strData & ":00:00"
                    ElseIf strtime.Length = 0 Then
                        g_PgmData1.str_Data(lngCnt, 7) = strData & ":00:00"
                    Else
                        ' With hour width w, Substring(w, 6) keeps ':MM:SS' from the old value;
                        ' e.g. w = 2, an old value of '05:30:00' and input 12 give '12:30:00'.
                        g_PgmData1.str_Data(lngCnt, 7) = strData & strtime.Substring(g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length, 6)
                    End If
                    ' The merged time is turned into seconds from the same offsets as H*3600 +
                    ' M*60 + S, so '12:30:00' gives 43200 + 1800 = 45000. An out-of-range result
                    ' is replaced by the maximum or minimum time built from the header's hour,
                    ' minute and second limits. If an offset runs past the string, the exception
                    ' reaches the Catch after column 7 has already been written.
                    If CLng(g_PgmData1.str_Data(lngCnt, 7).Substring(0, g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length)) * 3600 + CLng(g_PgmData1.str_Data(lngCnt, 7).Substring(g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2)) * 60 + CLng(g_PgmData1.str_Data(lngCnt, 7).Substring(g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2)) > g_PgmData1.HedDBInf.lngTimeMax Then
                        g_PgmData1.str_Data(lngCnt, 7) = g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString(g_PgmData1.HedDBInf.strFormatMax) & ":" & g_PgmData1.HedDBInf.lngTimeMax_Min.ToString("00") & ":" & g_PgmData1.HedDBInf.lngTimeMax_Sec.ToString("00")
                    Else
                        If CLng(g_PgmData1.str_Data(lngCnt, 7).Substring(0, g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length)) * 3600 + CLng(g_PgmData1.str_Data(lngCnt, 7).Substring(g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2)) * 60 + CLng(g_PgmData1.str_Data(lngCnt, 7).Substring(g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2)) < g_PgmData1.HedDBInf.lngTimeMin Then
                            g_PgmData1.str_Data(lngCnt, 7) = g_PgmData1.HedDBInf.lngTimeMin_Hour.ToString(g_PgmData1.HedDBInf.strFormatMax) & ":" & g_PgmData1.HedDBInf.lngTimeMin_Min.ToString("00") & ":" & g_PgmData1.HedDBInf.lngTimeMin_Sec.ToString("00")
                        End If
                    End If

                '[所定測定]時間(分)の場合
                Case "txt_TimeM"
                    Dim strtime As String = g_PgmData1.str_Data(lngCnt, 7)

                    If strData.Length = 0 Then
                        g_PgmData1.str_Data(lngCnt, 7) = ""
                        Exit Select
                    End If

                    ' Minutes are always two digits, and the seconds offset of width + 4 depends
                    ' on that.
                    strData = CInt(strData).ToString("00")
                    If strtime Is Nothing Then
                        ' When no time is stored, the text of strFormatMax itself fills the hour
                        ' position and seconds are set to 00.
                        g_PgmData1.str_Data(lngCnt, 7) = g_PgmData1.HedDBInf.strFormatMax & ":" & strData & ":00"
                    ElseIf strtime.Length = 0 Then
                        g_PgmData1.str_Data(lngCnt, 7) = g_PgmData1.HedDBInf.strFormatMax & ":" & strData & ":00"
                    Else
                        ' This keeps 'HH:' (width + 1 characters) and the two seconds characters
                        ' at offset width + 4, with the new minutes placed between them.
                        g_PgmData1.str_Data(lngCnt, 7) = strtime.Substring(0, g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length + 1) & strData & ":" & strtime.Substring(g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2)
                    End If
                    ' The same total-second check as in the hour case is needed, since a change to
                    ' the minutes alone can move the time past lngTimeMax or below lngTimeMin.
                    If CLng(g_PgmData1.str_Data(lngCnt, 7).Substring(0, g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length)) * 3600 + CLng(g_PgmData1.str_Data(lngCnt, 7).Substring(g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2)) * 60 + CLng(g_PgmData1.str_Data(lngCnt, 7).Substring(g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2)) > g_PgmData1.HedDBInf.lngTimeMax Then
                        g_PgmData1.str_Data(lngCnt, 7) = g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString(g_PgmData1.HedDBInf.strFormatMax) & ":" & g_PgmData1.HedDBInf.lngTimeMax_Min.ToString("00") & ":" & g_PgmData1.HedDBInf.lngTimeMax_Sec.ToString("00")
                    Else
                        If CLng(g_PgmData1.str_Data(lngCnt, 7).Substring(0, g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length)) * 3600 + CLng(g_PgmData1.str_Data(lngCnt, 7).Substring(g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2)) * 60 + CLng(g_PgmData1.str_Data(lngCnt, 7).Substring(g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2)) < g_PgmData1.HedDBInf.lngTimeMin Then
                            g_PgmData1.str_Data(lngCnt, 7) = g_PgmData1.HedDBInf.lngTimeMin_Hour.ToString(g_PgmData1.HedDBInf.strFormatMax) & ":" & g_PgmData1.HedDBInf.lngTimeMin_Min.ToString("00") & ":" & g_PgmData1.HedDBInf.lngTimeMin_Sec.ToString("00")
                        End If
                    End If


                '[所定測定]時間(秒)の場合
                Case "txt_TimeS"
                    Dim strtime As String = g_PgmData1.str_Data(lngCnt, 7)

                    If strData.Length = 0 Then
                        g_PgmData1.str_Data(lngCnt, 7) = ""
                        Exit Select
                    End If

                    strData = CInt(strData).ToString("00")
                    If strtime Is Nothing Then
                        ' As with minutes, a missing time gets the strFormatMax text as hours and
                        ' 00 minutes.
                        g_PgmData1.str_Data(lngCnt, 7) = g_PgmData1.HedDBInf.strFormatMax & ":00:" & strData
                    ElseIf strtime.Length = 0 Then
                        g_PgmData1.str_Data(lngCnt, 7) = g_PgmData1.HedDBInf.strFormatMax & ":00:" & strData
                    Else
                        ' This keeps 'HH:MM:' (width + 4 characters) and appends the new seconds,
                        ' which then pass the same total-second check.
                        g_PgmData1.str_Data(lngCnt, 7) = strtime.Substring(0, g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length + 4) & strData
                    End If
                    If CLng(g_PgmData1.str_Data(lngCnt, 7).Substring(0, g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length)) * 3600 + CLng(g_PgmData1.str_Data(lngCnt, 7).Substring(g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2)) * 60 + CLng(g_PgmData1.str_Data(lngCnt, 7).Substring(g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2)) > g_PgmData1.HedDBInf.lngTimeMax Then
                        g_PgmData1.str_Data(lngCnt, 7) = g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString(g_PgmData1.HedDBInf.strFormatMax) & ":" & g_PgmData1.HedDBInf.lngTimeMax_Min.ToString("00") & ":" & g_PgmData1.HedDBInf.lngTimeMax_Sec.ToString("00")
                    Else
                        If CLng(g_PgmData1.str_Data(lngCnt, 7).Substring(0, g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length)) * 3600 + CLng(g_PgmData1.str_Data(lngCnt, 7).Substring(g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2)) * 60 + CLng(g_PgmData1.str_Data(lngCnt, 7).Substring(g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2)) < g_PgmData1.HedDBInf.lngTimeMin Then
                            g_PgmData1.str_Data(lngCnt, 7) = g_PgmData1.HedDBInf.lngTimeMin_Hour.ToString(g_PgmData1.HedDBInf.strFormatMax) & ":" & g_PgmData1.HedDBInf.lngTimeMin_Min.ToString("00") & ":" & g_PgmData1.HedDBInf.lngTimeMin_Sec.ToString("00")
                        End If
                    End If


                '[所定測定]フリー(偏差MAX)の場合
                Case "txt_DevMax"

                    ' A blank maximum deviation falls back to 10, and a blank minimum below falls
                    ' back to -10, both in the temperature format. Other values are rounded down
                    ' to lngTempFormat.
                    If strData.Length = 0 Then
                        g_PgmData1.str_Data(lngCnt, 9) = Format(10, g_PgmData1.HedDBInf.strTempFormat)
                    Else
                        g_PgmData1.str_Data(lngCnt, 9) = Format(GetRoundDownVal(Val(strData.Trim), g_PgmData1.HedDBInf.lngTempFormat), g_PgmData1.HedDBInf.strTempFormat)
                    End If

                '[所定測定]フリー(偏差MIN)の場合
                Case "txt_DevMin"
                    If strData.Length = 0 Then
                        g_PgmData1.str_Data(lngCnt, 10) = Format(-10, g_PgmData1.HedDBInf.strTempFormat)
                    Else
                        g_PgmData1.str_Data(lngCnt, 10) = Format(GetRoundDownVal(Val(strData.Trim), g_PgmData1.HedDBInf.lngTempFormat), g_PgmData1.HedDBInf.strTempFormat)
                    End If

                '[所定測定]フリー(気圧)の場合
                Case "txt_Press"
                    ' Pressure follows the humidity rules, but the test uses the pressure column's
                    ' own previous value. Clearing an existing pressure stores NAS, while a cell
                    ' that was empty stays empty on blank or NAS input.
                    Dim strCode As String = g_PgmData1.str_Data(lngCnt, 3)

                    If (strCode <> "") Then
                        If (strData.Trim = "") Then
                            g_PgmData1.str_Data(lngCnt, 3) = rm.getString("NAS")
                            Exit Select
                        End If
                    Else
                        If strData.Trim = "" OrElse strData.Trim = rm.getString("NAS") Then
                            g_PgmData1.str_Data(lngCnt, 3) = ""
                            Exit Select
                        End If
                    End If

                    If (strData.Trim = rm.getString("NAS")) Then
                        g_PgmData1.str_Data(lngCnt, 3) = rm.getString("NAS")
                    Else
                        g_PgmData1.str_Data(lngCnt, 3) = Format(GetRoundDownVal(Val(strData.Trim), g_PgmData1.HedDBInf.lngPressFormat), g_PgmData1.HedDBInf.strPressFormat)
                    End If


                '[所定測定]フリー(不活性ガス-ガスパージサイクル数)の場合
                Case "txt_InertCnt"
                    If strData.Length = 0 Then
                        ' A blank cycle count defaults to 10, which becomes the text "10" when
                        ' stored in the string array.
                        g_PgmData1.str_Data(lngCnt, 16) = 10
                        Exit Select
                    End If
                    ' Any other value is the text left by the first pass, stored without trimming
                    ' or formatting.
                    g_PgmData1.str_Data(lngCnt, 16) = strData


                '[所定測定]フリー(不活性ガス-ガスパージ圧力MAX)の場合
                Case "txt_InertMax"
                    If strData.Length = 0 Then
                        ' A blank purge maximum defaults to 1013 when that lies inside the
                        ' configured pressure range. Otherwise it takes the upper limit passed
                        ' through GetRoundDownVal, so a range of 0..800 leaves 1013 out and uses
                        ' the limit instead.
                        If g_PrgInit.PrgInit.lngPressMin <= 1013 AndAlso 1013 <= g_PrgInit.PrgInit.lngPressMax Then
                            g_PgmData1.str_Data(lngCnt, 17) = Format(1013, g_PgmData1.HedDBInf.strPressFormat)
                        Else
                            g_PgmData1.str_Data(lngCnt, 17) = Format(GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData1.HedDBInf.lngPressFormat), g_PgmData1.HedDBInf.strPressFormat)
                        End If
                        Exit Select
                    End If
                    g_PgmData1.str_Data(lngCnt, 17) = Format(GetRoundDownVal(Val(strData.Trim), g_PgmData1.HedDBInf.lngPressFormat), g_PgmData1.HedDBInf.strPressFormat)


                    '[所定測定]フリー(不活性ガス-ガスパージ圧力MIN)の場合
                Case "txt_InertMin"
                    If strData.Length = 0 Then
                        ' A blank purge minimum defaults to 3 when that lies inside the pressure
                        ' range. Otherwise it takes the lower limit passed through
                        ' GetRoundDownVal.
                        If g_PrgInit.PrgInit.lngPressMin <= 3 AndAlso 3 <= g_PrgInit.PrgInit.lngPressMax Then
                            g_PgmData1.str_Data(lngCnt, 18) = Format(3, g_PgmData1.HedDBInf.strPressFormat)
                        Else
                            g_PgmData1.str_Data(lngCnt, 18) = Format(GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData1.HedDBInf.lngPressFormat), g_PgmData1.HedDBInf.strPressFormat)
                        End If
                    Else
                        g_PgmData1.str_Data(lngCnt, 18) = Format(GetRoundDownVal(Val(strData.Trim), g_PgmData1.HedDBInf.lngPressFormat), g_PgmData1.HedDBInf.strPressFormat)
                    End If


            End Select
            ' ListMove gets the same scroll value used for lngCnt, after str_Data has been
            ' updated. This call, the flag reset and the colour reset run only when nothing in the
            ' Try has thrown.
            ListMove(VSB_List.Value)
            bleListSelect = False
            sender.BackColor = Color.White

        Catch ex As Exception
            ' Any failure inside the Try, such as a Substring running past the end of a short
            ' stored time, is reported here, and the handler returns without calling ListMove or
            ' resetting the colour.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub

#End Region

End Class
