' Validates and stores edits made in a scrolling grid of per-row text boxes and combo boxes,
' writing them into the shared array g_PgmData2.str_Data. When a text box loses focus, its text is
' first clamped to limits from g_PrgInit.PrgInit, g_PgmData2.HedDBInf or fixed constants. It is
' then normalised and written into the row given by the box's Tag plus the scrollbar offset, after
' which ListMove is called and list-selection mode ends. In the combo boxes, a first Enter starts
' a selection mode tracked by bleListSelect, a second Enter or other keys go to ListFocus, and
' TextBox_Leave clears the mode again. Members are reached late-bound through the Object sender,
' which needs Option Strict to stay off.
Option Explicit On

Namespace EditCustom
Partial Public Class FrmEditCustom
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs in two stages: the first rewrites strVal into a value that is in range or empty, and
    ''' the second, keyed on the control name, turns strVal into the stored text of one str_Data
    ''' column. Any parse or Substring failure in either stage ends in the Catch.
    ''' </summary>
    Private Sub TextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim txt As TextBox = CType(sender, TextBox)
        ' Tag holds the box's visible row offset and the scrollbar value is the first data row
        ' shown, so Tag 3 with the scrollbar at 10 edits data row 13.
        Dim i As Integer = txt.Tag + VSB_List.Value
        Dim strVal As String = txt.Text

        Try
            ' Each clamp compares the parsed number but writes the limit itself as text, so typing
            ' 120 against a maximum of 100 leaves strVal as "100" for the second stage.
            If IsNumeric(strVal) = True Then
                Select Case txt.Name
                    Case "txt_Temp"
                        If Single.Parse(strVal.Trim) < g_PrgInit.PrgInit.lngTempMin Then
                            strVal = CStr(g_PrgInit.PrgInit.lngTempMin)
                        ElseIf Single.Parse(strVal.Trim) > g_PrgInit.PrgInit.lngTempMax Then
                            strVal = CStr(g_PrgInit.PrgInit.lngTempMax)
                        End If
                    Case "txt_Humi"
                        If CType(strVal.Trim, Double) < g_PrgInit.PrgInit.lngHumiMin Then
                            ' The humidity limits are rounded down to the humidity decimal setting
                            ' before use, so the limit written back has the same precision as
                            ' stored humidity values.
                            strVal = CStr(GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMin, g_PgmData2.HedDBInf.lngHumiFormat))
                        ElseIf CType(strVal.Trim, Double) > g_PrgInit.PrgInit.lngHumiMax Then
                            strVal = CStr(GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMax, g_PgmData2.HedDBInf.lngHumiFormat))
                        End If
                    Case "txt_Press"
                        If Single.Parse(strVal.Trim) < g_PrgInit.PrgInit.lngPressMin Then
                            strVal = CStr(g_PrgInit.PrgInit.lngPressMin)
                        ElseIf Single.Parse(strVal.Trim) > g_PrgInit.PrgInit.lngPressMax Then
                            strVal = CStr(g_PrgInit.PrgInit.lngPressMax)
                        End If
                    Case "txt_WallTemp"
                        If Single.Parse(strVal.Trim) < g_PrgInit.PrgInit.lngWallTempMin Then
                            strVal = CStr(g_PrgInit.PrgInit.lngWallTempMin)
                        ElseIf Single.Parse(strVal.Trim) > g_PrgInit.PrgInit.lngWallTempMax Then
                            strVal = CStr(g_PrgInit.PrgInit.lngWallTempMax)
                        End If
                    Case "txt_TimeH"
                        ' Only the hour is bounded here; the full hours, minutes and seconds are
                        ' checked against lngTimeMax and lngTimeMin once the time string has been
                        ' rebuilt.
                        If CType(strVal.Trim, Double) < g_PgmData2.HedDBInf.lngTimeMin_Hour Then
                            strVal = CStr(g_PgmData2.HedDBInf.lngTimeMin_Hour)
                        ElseIf CType(strVal.Trim, Double) > g_PgmData2.HedDBInf.lngTimeMax_Hour Then
                            strVal = CStr(g_PgmData2.HedDBInf.lngTimeMax_Hour)
                        End If
                    Case "txt_TimeM"
                        If CType(strVal.Trim, Double) < 0 Then
                            strVal = CStr(0)
                        ElseIf CType(strVal.Trim, Double) > 59 Then
                            strVal = CStr(59)
                        End If
                    Case "txt_DevMax"
                        ' Positive deviation is kept in 0..50 and negative deviation (below) in
                        ' -50..0, so each box can only widen its own side.
                        If CType(strVal.Trim, Double) < 0 Then
                            strVal = CStr(0)
                        ElseIf CType(strVal.Trim, Double) > 50 Then
                            strVal = CStr(50)
                        End If
                    Case "txt_DevMin"
                        If CType(strVal.Trim, Double) < -50 Then
                            strVal = CStr(-50)
                        ElseIf CType(strVal.Trim, Double) > 0 Then
                            strVal = CStr(0)
                        End If
                End Select

            ElseIf strVal.Length > 0 Then
                ' Non-numeric text is cleared unless it is the NAS marker typed into the
                ' temperature, humidity or pressure box. A NAS in the wall temperature box is
                ' cleared here but is still stored as NAS by its own branch below, and letters in
                ' a time box clear the whole time cell.
                If (txt.Name <> "txt_Temp" _
                        AndAlso txt.Name <> "txt_Humi" _
                        AndAlso txt.Name <> "txt_Press") _
                        OrElse strVal <> rm.getString("NAS") Then
                    strVal = ""
                End If
            End If


            ' Column map: temperature 1, humidity 2, pressure 3, wall temperature 4, time 7,
            ' positive deviation 9, negative deviation 10.
            Select Case txt.Name
                Case "txt_Temp"
                    If strVal.Trim = "" Then
                        ' An empty temperature is stored as NAS only when lngPress or lngCompact
                        ' is 1.
                        If g_PrgInit.PrgInit.lngPress = 1 _
                            Or g_PrgInit.PrgInit.lngCompact = 1 Then
                            g_PgmData2.str_Data(i, 1) = rm.getString("NAS")
                        Else
                            ' Val of an empty string is 0, so in the other setups an empty
                            ' temperature is stored as a formatted zero.
                            g_PgmData2.str_Data(i, 1) = Format(GetRoundDownVal(Val(strVal.Trim), g_PgmData2.HedDBInf.lngTempFormat) _
                                                                , g_PgmData2.HedDBInf.strTempFormat)
                        End If

                    ElseIf strVal.Trim = rm.getString("NAS") Then
                        g_PgmData2.str_Data(i, 1) = rm.getString("NAS")
                    Else
                        g_PgmData2.str_Data(i, 1) = Format(GetRoundDownVal(Val(strVal.Trim), g_PgmData2.HedDBInf.lngTempFormat) _
                                                            , g_PgmData2.HedDBInf.strTempFormat)
                    End If

                Case "txt_Humi"
                    ' Humidity depends on the row's temperature cell. In VB a Nothing string
                    ' equals "", so an unset temperature also makes an empty or NAS humidity store
                    ' "", while a set temperature makes it store NAS.
                    Select Case g_PgmData2.str_Data(i, 1)
                        Case ""
                            If strVal.Trim = "" OrElse strVal.Trim = rm.getString("NAS") Then
                                g_PgmData2.str_Data(i, 2) = ""
                            Else
                                g_PgmData2.str_Data(i, 2) = Format(GetRoundDownVal(Val(strVal.Trim), g_PgmData2.HedDBInf.lngHumiFormat) _
                                                                    , g_PgmData2.HedDBInf.strHumiFormat)
                            End If
                        Case Else
                            Select Case True
                                Case strVal.Trim = ""
                                    g_PgmData2.str_Data(i, 2) = rm.getString("NAS")
                                Case strVal.Trim = rm.getString("NAS")
                                    g_PgmData2.str_Data(i, 2) = rm.getString("NAS")
                                Case Else
                                    g_PgmData2.str_Data(i, 2) = Format(GetRoundDownVal(Val(strVal.Trim), g_PgmData2.HedDBInf.lngHumiFormat) _
                                                                        , g_PgmData2.HedDBInf.strHumiFormat)
                            End Select
                    End Select

                Case "txt_Press"
                    ' Both branches give the same result: empty or NAS stores NAS and a number
                    ' stores its value. Pressure is rounded and formatted with the temperature
                    ' settings lngTempFormat and strTempFormat.
                    Select Case g_PgmData2.str_Data(i, 3)
                        Case ""
                            If strVal.Trim = "" OrElse strVal.Trim = rm.getString("NAS") Then
                                g_PgmData2.str_Data(i, 3) = rm.getString("NAS")
                            Else
                                g_PgmData2.str_Data(i, 3) = Format(GetRoundDownVal(Val(strVal.Trim), g_PgmData2.HedDBInf.lngTempFormat) _
                                                                    , g_PgmData2.HedDBInf.strTempFormat)
                            End If
                        Case Else
                            Select Case True
                                Case strVal.Trim = ""
                                    g_PgmData2.str_Data(i, 3) = rm.getString("NAS")
                                Case strVal.Trim = rm.getString("NAS")
                                    g_PgmData2.str_Data(i, 3) = rm.getString("NAS")
                                Case Else
                                    g_PgmData2.str_Data(i, 3) = Format(GetRoundDownVal(Val(strVal.Trim), g_PgmData2.HedDBInf.lngTempFormat) _
                                                                        , g_PgmData2.HedDBInf.strTempFormat)
                            End Select
                    End Select

                Case "txt_WallTemp"
                    ' Wall temperature follows the pressure rules, so an empty box always yields
                    ' NAS in column 4.
                    Select Case g_PgmData2.str_Data(i, 4)
                        Case ""
                            If strVal.Trim = "" OrElse strVal.Trim = rm.getString("NAS") Then
                                g_PgmData2.str_Data(i, 4) = rm.getString("NAS")
                            Else
                                g_PgmData2.str_Data(i, 4) = Format(GetRoundDownVal(Val(strVal.Trim), g_PgmData2.HedDBInf.lngTempFormat) _
                                                                    , g_PgmData2.HedDBInf.strTempFormat)
                            End If
                        Case Else
                            Select Case True
                                Case strVal.Trim = ""
                                    g_PgmData2.str_Data(i, 4) = rm.getString("NAS")
                                Case strVal.Trim = rm.getString("NAS")
                                    g_PgmData2.str_Data(i, 4) = rm.getString("NAS")
                                Case Else
                                    g_PgmData2.str_Data(i, 4) = Format(GetRoundDownVal(Val(strVal.Trim), g_PgmData2.HedDBInf.lngTempFormat) _
                                                                        , g_PgmData2.HedDBInf.strTempFormat)
                            End Select
                    End Select

                ' Column 7 holds H:MM:SS, where the hour field is w characters wide and w is the
                ' digit count of lngTimeMax_Hour. With lngTimeMax_Hour 99, w is 2 and the text
                ' looks like "05:30:00".
                Case "txt_TimeH"
                    If strVal.Length = 0 Then
                        g_PgmData2.str_Data(i, 7) = ""
                    Else
                        ' CInt uses banker's rounding, so "4.5" becomes 4 and "5.5" becomes 6.
                        ' strFormatMax must produce exactly w digits, because every Substring
                        ' offset below assumes that width.
                        strVal = CInt(strVal).ToString(g_PgmData2.HedDBInf.strFormatMax)

                        Select Case g_PgmData2.str_Data(i, 7)
                            Case Nothing
                                g_PgmData2.str_Data(i, 7) = strVal & ":00:00"
                            Case Else
                                If g_PgmData2.str_Data(i, 7).Length = 0 Then
                                    g_PgmData2.str_Data(i, 7) = strVal & ":00:00"
                                Else
                                    ' Substring(w, 6) keeps the existing ":MM:SS", so with w 2,
                                    ' typing 7 over "05:30:15" gives "07:30:15".
                                    g_PgmData2.str_Data(i, 7) = strVal & g_PgmData2.str_Data(i, 7).Substring(g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString.Length, 6)
                                End If
                        End Select

                        ' The cell is converted to seconds as H*3600 + M*60 + S, so "07:30:15" is
                        ' 27015. That total is then checked against lngTimeMax and lngTimeMin.
                        If CLng(g_PgmData2.str_Data(i, 7).Substring(0, g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString.Length)) * 3600 _
                            + CLng(g_PgmData2.str_Data(i, 7).Substring(g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2)) * 60 _
                            + CLng(g_PgmData2.str_Data(i, 7).Substring(g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2)) _
                             > g_PgmData2.HedDBInf.lngTimeMax Then
                            ' An out-of-range total is replaced by the limit rebuilt from its
                            ' separate hour, minute and second fields, not clipped part by part.
                            g_PgmData2.str_Data(i, 7) = g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString(g_PgmData2.HedDBInf.strFormatMax) _
                                                                & ":" & g_PgmData2.HedDBInf.lngTimeMax_Min.ToString("00") _
                                                                & ":" & g_PgmData2.HedDBInf.lngTimeMax_Sec.ToString("00")

                        ElseIf CLng(g_PgmData2.str_Data(i, 7).Substring(0, g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString.Length)) * 3600 _
                            + CLng(g_PgmData2.str_Data(i, 7).Substring(g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2)) * 60 _
                            + CLng(g_PgmData2.str_Data(i, 7).Substring(g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2)) _
                            < g_PgmData2.HedDBInf.lngTimeMin Then
                            g_PgmData2.str_Data(i, 7) = g_PgmData2.HedDBInf.lngTimeMin_Hour.ToString(g_PgmData2.HedDBInf.strFormatMax) _
                                                                & ":" & g_PgmData2.HedDBInf.lngTimeMin_Min.ToString("00") _
                                                                & ":" & g_PgmData2.HedDBInf.lngTimeMin_Sec.ToString("00")
                        End If
                    End If

                Case "txt_TimeM"

                    ' Clearing the minute box clears the whole time cell, including the hour and
                    ' seconds.
                    If strVal.Length = 0 Then
                        g_PgmData2.str_Data(i, 7) = ""
                    Else
                        strVal = CInt(strVal).ToString("00")

                        Select Case g_PgmData2.str_Data(i, 7)
                            Case Nothing
                                ' With no time yet, the text of strFormatMax itself becomes the
                                ' hour part; a pattern of zeros such as "00" reads as zero hours.
                                g_PgmData2.str_Data(i, 7) = g_PgmData2.HedDBInf.strFormatMax & ":" & strVal & ":00"
                            Case Else
                                If g_PgmData2.str_Data(i, 7).Length = 0 Then
                                    g_PgmData2.str_Data(i, 7) = g_PgmData2.HedDBInf.strFormatMax & ":" & strVal & ":00"
                                Else
                                    ' Keeps the hour and its colon (the first w+1 characters) and
                                    ' the seconds at offset w+4, and replaces only the two minute
                                    ' digits.
                                    g_PgmData2.str_Data(i, 7) = g_PgmData2.str_Data(i, 7).Substring(0, g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString.Length + 1) _
                                                                        & strVal _
                                                                        & ":" & g_PgmData2.str_Data(i, 7).Substring(g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2)
                                End If
                        End Select
                        ' Runs the same seconds-based range check as the hour branch, because a
                        ' new minute value can push the total past lngTimeMax or below lngTimeMin.
                        If CLng(g_PgmData2.str_Data(i, 7).Substring(0, g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString.Length)) * 3600 _
                            + CLng(g_PgmData2.str_Data(i, 7).Substring(g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2)) * 60 _
                            + CLng(g_PgmData2.str_Data(i, 7).Substring(g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2)) _
                             > g_PgmData2.HedDBInf.lngTimeMax Then
                            g_PgmData2.str_Data(i, 7) = g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString(g_PgmData2.HedDBInf.strFormatMax) _
                                                                & ":" & g_PgmData2.HedDBInf.lngTimeMax_Min.ToString("00") _
                                                                & ":" & g_PgmData2.HedDBInf.lngTimeMax_Sec.ToString("00")
                        ElseIf CLng(g_PgmData2.str_Data(i, 7).Substring(0, g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString.Length)) * 3600 _
                            + CLng(g_PgmData2.str_Data(i, 7).Substring(g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2)) * 60 _
                            + CLng(g_PgmData2.str_Data(i, 7).Substring(g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2)) _
                            < g_PgmData2.HedDBInf.lngTimeMin Then
                            g_PgmData2.str_Data(i, 7) = g_PgmData2.HedDBInf.lngTimeMin_Hour.ToString(g_PgmData2.HedDBInf.strFormatMax) _
                                                                & ":" & g_PgmData2.HedDBInf.lngTimeMin_Min.ToString("00") _
                                                                & ":" & g_PgmData2.HedDBInf.lngTimeMin_Sec.ToString("00")
                        End If
                    End If

                Case "txt_DevMax"
                    If strVal.Length = 0 Then
                        ' An empty positive deviation falls back to 10, formatted with the
                        ' temperature pattern.
                        g_PgmData2.str_Data(i, 9) = Format(10 _
                                                           , g_PgmData2.HedDBInf.strTempFormat)

                    Else
                        g_PgmData2.str_Data(i, 9) = Format(GetRoundDownVal(Val(strVal.Trim), g_PgmData2.HedDBInf.lngTempFormat) _
                                                           , g_PgmData2.HedDBInf.strTempFormat)
                    End If

                Case "txt_DevMin"
                    If strVal.Length = 0 Then
                        ' An empty negative deviation falls back to -10.
                        g_PgmData2.str_Data(i, 10) = Format(-10 _
                                                            , g_PgmData2.HedDBInf.strTempFormat)
                    Else
                        g_PgmData2.str_Data(i, 10) = Format(GetRoundDownVal(Val(strVal.Trim), g_PgmData2.HedDBInf.lngTempFormat) _
                                                            , g_PgmData2.HedDBInf.strTempFormat)
                    End If
            End Select

            '' *****追加2012/03/02 ****
            ListMove(VSB_List.Value)
            '' *****追加2012/03/02 ****
            bleListSelect = False                               'Ｆ２キーでリスト選択後のTextBox_Leaveイベント
            ' This runs after ListMove, which gets the scroll position once str_Data has been
            ' updated, and after bleListSelect is cleared. It undoes the LemonChiffon highlight
            ' set by ComBoBox_KeyPress.
            sender.BackColor = Color.White                      'リスト選択で変更後確定か抜けた場合の対応

        Catch ex As Exception
            ' Writes to str_Data made before the error stay in place, but ListMove, the flag reset
            ' and the colour reset are skipped.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking fills the box with the NAS marker, which is only stored when TextBox_Leave
    ''' runs. It survives there for temperature, humidity and pressure, time boxes turn it into an
    ''' empty cell, and deviation boxes turn it into their ±10 defaults.
    ''' </summary>
    Private Sub TextBox_DoubleClick(ByVal sender As Object, _
                                    ByVal e As EventArgs)

        Dim i As Integer = sender.Tag + VSB_List.Value

        sender.Text = rm.getString("NAS")

    End Sub

    ''' <summary>
    ''' Outside selection mode, keys are handed to ListFocus and consumed so the combo box does not
    ''' act on them itself.
    ''' </summary>
    Private Sub ComBoBox_KeyDown(ByVal sender As Object, _
                                 ByVal e As KeyEventArgs)

        Try
            ' While a dropdown is open for selection, keys go to the combo box unchanged so the
            ' user can move through the list.
            If bleListSelect Then
                Return
            End If
            ' One keystroke is swallowed when bleListEndTab is set, and the flag is cleared so
            ' only that keystroke is affected.
            If bleListEndTab Then
                bleListEndTab = False
                e.Handled = True
                Return
            End If
            ListFocus(sender, e.KeyCode)
            e.Handled = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Enter toggles between opening the list and leaving it; other characters pass through
    ''' untouched.
    ''' </summary>
    Private Sub ComBoBox_KeyPress(ByVal sender As Object, _
                                  ByVal e As KeyPressEventArgs)

        Try

            If e.KeyChar = ChrW(Keys.Enter) Then

                ' The first Enter starts selection mode: it sets the flag, highlights the box and
                ' opens its dropdown. The flag stays set until TextBox_Leave clears it.
                If bleListSelect = False Then
                    bleListSelect = True
                    sender.BackColor = Color.LemonChiffon
                    sender.DroppedDown = True
                Else
                    ' The second Enter passes the combined Keys.KeyCode Or Keys.Modifiers mask to
                    ' ListFocus rather than a key taken from the event.
                    ListFocus(sender, Keys.KeyCode Or Keys.Modifiers)
                End If

                ' Marking Enter as handled stops the combo box from processing the character
                ' itself.
                e.Handled = True

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub


End Class
End Namespace
