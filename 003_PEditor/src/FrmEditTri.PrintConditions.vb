' Prints the program's setting conditions onto a print page, works out the total run time of the
' program rows to size a graph span, and opens a settings dialog from a menu item.
' WritePgmInfoLast draws lines downward from the caller's Y, reading stored indices and flags from
' g_PgmData3 and g_PrgInit and the live values of this form's combo boxes and numeric controls. It
' hands the final position back through Y, so the caller can keep printing below the block.
' SetNoCntTotalHour sums the time column of g_PgmData3.str_Data and writes the span into
' g_GEI.GJTime. TSM_Edit_Chang_Click shows FrmInit over g_PgmData3 and calls FrmInitResult only
' when the dialog returns OK.
Imports P_Common
Imports P_Common.Graph
Imports P_Common.PrnStr
Imports P_Eclipse.ClsEclipse

Namespace EditTri
Partial Public Class FrmEditTri
    Inherits System.Windows.Forms.Form

    ''' ------------------------------------------------------------------
    ''' <summary>
    ''' グラフ設定条件印刷
    ''' </summary>
    ''' <param name="e">PrintPageEventArgs</param>
    ''' <param name="c_BaseLineSkip">行送り</param>
    ''' <param name="objFont">フォント情報</param>
    ''' <param name="X">印刷開始位置</param>
    ''' <param name="Y">印刷位置</param>
    ''' <remarks></remarks>
    ''' <create>2011.01.19</create>
    ''' <update></update>
    ''' <history></history>
    ''' ------------------------------------------------------------------
    Private Sub WritePgmInfoLast(ByVal e As System.Drawing.Printing.PrintPageEventArgs, _
                                          ByVal c_BaseLineSkip As Integer, _
                                          ByVal objFont As System.Drawing.Font, _
                                          ByVal X As Integer, _
                                          ByRef Y As Integer)

        ' Labels come from the resource manager rm; those that end in the full-width colon "：" can
        ' have their value appended straight after them.
        Dim ExitMessage As String = rm.GetString("PG_EXIT") 'プログラム終了処理：
        Dim EndUnit As String = rm.GetString("PG_EXIT1") & "："
        Dim LoopMC As String = rm.GetString("PG_EXIT2") & "："
        Dim WarnMsg As String = rm.GetString("PG_EXIT3") & "："
        Dim StartMsg As String = rm.GetString("PG_CNT")
        ' Index 0 is an empty placeholder, so the loop below can run i from 1 to 2 and read
        ' StartMsgX(i) while the counter data is read with Count(i - 1).
        Dim StartMsgX() As String = {"", _
                                     rm.getString("PG_CNT5") & " " & rm.GetString("PG_CNT1"), _
                                     rm.getString("PG_CNT5") & " " & rm.GetString("PG_CNT2")}
        Dim Data22 As String = rm.GetString("PG_CNT3")
        Dim Timer22 As String = rm.GetString("PG_CNT4")
        Dim DivMsg As String = rm.GetString("PG_STR1")
        Dim DivSyoriMsg As String = rm.GetString("PG_STR2") & "："
        Dim DivPatternMsg As String = rm.GetString("PG_STR3") & "："
        Dim DivTempMsg As String, DivHumiMsg As String
        Dim WarnSetMsg As String = rm.GetString("PG_WARN")
        Dim WarnDevSetMsg As String = rm.GetString("PG_WARNDEV")
        Dim TempLWarnMsg As String = rm.GetString("TEMP") & " " & rm.GetString("LOWER") & "："
        Dim TempHWarnMsg As String = rm.GetString("TEMP") & " " & rm.GetString("UPPER") & "："
        Dim HumiLWarnMsg As String = rm.GetString("HUMI") & " " & rm.GetString("LOWER") & "："
        Dim HumiHWarnMsg As String = rm.GetString("HUMI") & " " & rm.GetString("UPPER") & "："
        Dim DivHumiWarnMsg As String = rm.GetString("PG_STR4") & "："
        Dim DivPressMsg As String
        Dim PressLWarnMsg As String = rm.GetString("PRESS") & " " & rm.GetString("LOWER") & "："
        Dim PressHWarnMsg As String = rm.GetString("PRESS") & " " & rm.GetString("UPPER") & "："


        'プログラム終了処理
        Dim i_Y As Integer = Y
        ' Every DrawString is followed by adding c_BaseLineSkip to i_Y. Headings are drawn at X
        ' and detail lines at X + 20, which indents the details by 20 units.
        e.Graphics.DrawString(DivMsg, objFont, Brushes.Black, X, i_Y)
        i_Y = i_Y + c_BaseLineSkip

        ' The stored start-info index picks the text of a combo item, and an index outside the
        ' item range makes Items() throw. The numeric start value, formatted with strTempFormat,
        ' is appended only when that index equals 2.
        DivTempMsg = DivSyoriMsg & cmb_StartTemp.Items(g_PgmData3.DataIdxInf.lngStartInfTemp)
        If g_PgmData3.DataIdxInf.lngStartInfTemp = 2 Then
            DivTempMsg = DivTempMsg & " " & NUD_StartTemp.Value.ToString(g_PgmData3.HedDBInf.strTempFormat)
        End If
        e.Graphics.DrawString(DivTempMsg, objFont, Brushes.Black, X + 20, i_Y)
        i_Y = i_Y + c_BaseLineSkip


        ' When pressure is enabled (lngPress = 1), the pressure start line takes the place of the
        ' humidity line. The humidity start line is printed only when pressure is off and lngHumi
        ' = 1.
        If g_PrgInit.PrgInit.lngPress = 1 Then

            DivPressMsg = DivHumiWarnMsg & cmb_StartPress.Items(g_PgmData3.DataIdxInf.lngStartInfPress)
            If g_PgmData3.DataIdxInf.lngStartInfPress = 2 Then
                DivPressMsg = DivPressMsg & " " & NUD_StartPress.Value.ToString(g_PgmData3.HedDBInf.strPressFormat)
            End If
            e.Graphics.DrawString(DivPressMsg, objFont, Brushes.Black, X + 20, i_Y)
            i_Y = i_Y + c_BaseLineSkip

        Else


            ' The humidity text is built whenever pressure is off, but it is drawn only when
            ' lngHumi is 1.
            DivHumiMsg = DivPatternMsg & cmb_StartHumi.Items(g_PgmData3.DataIdxInf.lngStartInfHumi)
            If g_PgmData3.DataIdxInf.lngStartInfHumi = 2 Then
                DivHumiMsg = DivHumiMsg & " " & NUD_StartHumi.Value.ToString(g_PgmData3.HedDBInf.strHumiFormat)
            End If
            If g_PrgInit.PrgInit.lngHumi = 1 Then
                e.Graphics.DrawString(DivHumiMsg, objFont, Brushes.Black, X + 20, i_Y)
                i_Y = i_Y + c_BaseLineSkip
            End If


        End If


        e.Graphics.DrawString(ExitMessage, objFont, Brushes.Black, X, i_Y)
        i_Y = i_Y + c_BaseLineSkip

        Dim EndMSG As String = ""
        ' This needs an item selected in cmb_Exit_Syori, because SelectedIndex is used directly as
        ' the item index.
        EndMSG = EndMSG & cmb_Exit_Syori.Items(cmb_Exit_Syori.SelectedIndex)
        e.Graphics.DrawString(EndUnit & EndMSG, objFont, Brushes.Black, X + 20, i_Y)
        i_Y = i_Y + c_BaseLineSkip

        LoopMC = LoopMC & ""
        ' Only exit choice 3 adds a line with NUD_PGMNo, and only choice 2 adds a line with
        ' NUD_ConNo. Any other choice prints just the heading and the end line. For example,
        ' choice 3 prints three lines in this section.
        If cmb_Exit_Syori.SelectedIndex = 3 Then
            LoopMC = LoopMC & NUD_PGMNo.Value.ToString
            e.Graphics.DrawString(LoopMC, objFont, Brushes.Black, X + 20, i_Y)
            i_Y = i_Y + c_BaseLineSkip
        End If

        WarnMsg = WarnMsg & ""
        If cmb_Exit_Syori.SelectedIndex = 2 Then
            WarnMsg = WarnMsg & NUD_ConNo.Value.ToString
            e.Graphics.DrawString(WarnMsg, objFont, Brushes.Black, X + 20, i_Y)
            i_Y = i_Y + c_BaseLineSkip
        End If

        e.Graphics.DrawString(StartMsg, objFont, Brushes.Black, X, i_Y)
        i_Y = i_Y + c_BaseLineSkip

        ' For each of the two counters, the item text from cmb_Count1 is printed. When lngCountSet
        ' is 0, the count and the from/to range are appended. For example, lngCount 5, lngFrom 2
        ' and lngTo 4 give "label：item 5 Timer22  2 Data22 4".
        For i As Integer = 1 To 2
            Dim MCMSG As String = StartMsgX(i) & "："
            MCMSG = MCMSG & cmb_Count1.Items(g_PgmData3.DataIdxInf.Count(i - 1).lngCountSet)
            If g_PgmData3.DataIdxInf.Count(i - 1).lngCountSet = 0 Then
                MCMSG = MCMSG & " " & g_PgmData3.DataIdxInf.Count(i - 1).lngCount & " " & Timer22
                MCMSG = MCMSG & "  " & _
                        g_PgmData3.DataIdxInf.Count(i - 1).lngFrom & " " & Data22 & " " & _
                        g_PgmData3.DataIdxInf.Count(i - 1).lngTo
            End If
            e.Graphics.DrawString(MCMSG, objFont, Brushes.Black, X + 20, i_Y)
            i_Y = i_Y + c_BaseLineSkip

        Next

        ' Both warning blocks are skipped entirely when lngPrgDataType is 1.
        If g_PrgInit.PrgInit.lngPrgDataType <> 1 Then
            'LWarn
            DivTempMsg = ""
            ' The flag arrays use index 0 for temperature, 1 for humidity and 6 for pressure. Each
            ' enabled limit appends its label, its value and two spaces, so one line can carry
            ' both the lower and the upper limit.
            If g_PgmData3.HedDBInf.blnWarnMin(0) Then
                DivTempMsg = DivTempMsg & TempLWarnMsg & NUD_WarnTempMin.Value.ToString(g_PgmData3.HedDBInf.strTempFormat) & "  "
            End If
            If g_PgmData3.HedDBInf.blnWarnMax(0) Then
                DivTempMsg = DivTempMsg & TempHWarnMsg & NUD_WarnTempMax.Value.ToString(g_PgmData3.HedDBInf.strTempFormat) & "  "
            End If

            DivHumiMsg = ""
            If g_PrgInit.PrgInit.lngHumi = 1 Then
                If g_PgmData3.HedDBInf.blnWarnMin(1) Then
                    DivHumiMsg = DivHumiMsg & HumiLWarnMsg & NUD_WarnHumiMin.Value.ToString(g_PgmData3.HedDBInf.strHumiFormat) & "  "
                End If
                If g_PgmData3.HedDBInf.blnWarnMax(1) Then
                    DivHumiMsg = DivHumiMsg & HumiHWarnMsg & NUD_WarnHumiMax.Value.ToString(g_PgmData3.HedDBInf.strHumiFormat) & "  "
                End If
            End If

            DivPressMsg = ""
            If g_PrgInit.PrgInit.lngPress = 1 Then
                If g_PgmData3.HedDBInf.blnWarnMin(6) Then
                    DivPressMsg = DivPressMsg & PressLWarnMsg & NUD_WarnPressMin.Value.ToString(g_PgmData3.HedDBInf.strPressFormat) & "  "
                End If
                If g_PgmData3.HedDBInf.blnWarnMax(6) Then
                    DivPressMsg = DivPressMsg & PressHWarnMsg & NUD_WarnPressMax.Value.ToString(g_PgmData3.HedDBInf.strPressFormat) & "  "
                End If
            End If

            ' The heading is printed only when at least one of the three lines has text. Empty
            ' lines are not drawn, so no blank rows are left.
            If DivTempMsg <> "" OrElse DivHumiMsg <> "" OrElse DivPressMsg <> "" Then
                e.Graphics.DrawString(WarnSetMsg, objFont, Brushes.Black, X, i_Y)
                i_Y = i_Y + c_BaseLineSkip

                If DivTempMsg <> "" Then
                    e.Graphics.DrawString(DivTempMsg, objFont, Brushes.Black, X + 20, i_Y)
                    i_Y = i_Y + c_BaseLineSkip
                End If

                If DivHumiMsg <> "" Then
                    e.Graphics.DrawString(DivHumiMsg, objFont, Brushes.Black, X + 20, i_Y)
                    i_Y = i_Y + c_BaseLineSkip
                End If

                If DivPressMsg <> "" Then
                    e.Graphics.DrawString(DivPressMsg, objFont, Brushes.Black, X + 20, i_Y)
                    i_Y = i_Y + c_BaseLineSkip
                End If
            End If

            'Lwarn
            DivTempMsg = ""
            ' This block is built the same way as the one above, but it uses the deviation flags
            ' blnWarnDevMin/blnWarnDevMax and the NUD_WarnDev controls, under the WarnDevSetMsg
            ' heading.
            If g_PgmData3.HedDBInf.blnWarnDevMin(0) Then
                DivTempMsg = DivTempMsg & TempLWarnMsg & NUD_WarnDevTempMin.Value.ToString(g_PgmData3.HedDBInf.strTempFormat) & "  "
            End If
            If g_PgmData3.HedDBInf.blnWarnDevMax(0) Then
                DivTempMsg = DivTempMsg & TempHWarnMsg & NUD_WarnDevTempMax.Value.ToString(g_PgmData3.HedDBInf.strTempFormat) & "  "
            End If

            DivHumiMsg = ""
            If g_PrgInit.PrgInit.lngHumi = 1 Then
                If g_PgmData3.HedDBInf.blnWarnDevMin(1) Then
                    DivHumiMsg = DivHumiMsg & HumiLWarnMsg & NUD_WarnDevHumiMin.Value.ToString(g_PgmData3.HedDBInf.strHumiFormat) & "  "
                End If
                If g_PgmData3.HedDBInf.blnWarnDevMax(1) Then
                    DivHumiMsg = DivHumiMsg & HumiHWarnMsg & NUD_WarnDevHumiMax.Value.ToString(g_PgmData3.HedDBInf.strHumiFormat) & "  "
                End If
            End If

            DivPressMsg = ""
            If g_PrgInit.PrgInit.lngPress = 1 Then
                If g_PgmData3.HedDBInf.blnWarnDevMin(6) Then
                    DivPressMsg = DivPressMsg & PressLWarnMsg & NUD_WarnDevPressMin.Value.ToString(g_PgmData3.HedDBInf.strPressFormat) & "  "
                End If
                If g_PgmData3.HedDBInf.blnWarnDevMax(6) Then
                    DivPressMsg = DivPressMsg & PressHWarnMsg & NUD_WarnDevPressMax.Value.ToString(g_PgmData3.HedDBInf.strPressFormat) & "  "
                End If
            End If

            If DivTempMsg <> "" OrElse DivHumiMsg <> "" OrElse DivPressMsg <> "" Then
                e.Graphics.DrawString(WarnDevSetMsg, objFont, Brushes.Black, X, i_Y)
                i_Y = i_Y + c_BaseLineSkip

                If DivTempMsg <> "" Then
                    e.Graphics.DrawString(DivTempMsg, objFont, Brushes.Black, X + 20, i_Y)
                    i_Y = i_Y + c_BaseLineSkip
                End If

                If DivHumiMsg <> "" Then
                    e.Graphics.DrawString(DivHumiMsg, objFont, Brushes.Black, X + 20, i_Y)
                    i_Y = i_Y + c_BaseLineSkip
                End If

                If DivPressMsg <> "" Then
                    e.Graphics.DrawString(DivPressMsg, objFont, Brushes.Black, X + 20, i_Y)
                    i_Y = i_Y + c_BaseLineSkip
                End If
            End If
        End If

        ' Y is written back only here. If a DrawString call throws before this point, the caller's
        ' Y stays where it was.
        Y = i_Y
    End Sub

    ''' ------------------------------------------------------------------
    ''' <summary>
    '''     グラフ単位時間(合計時間)の設定 </summary>
    ''' <param name="TotalTime">総運転時間[Out]</param>
    ''' <returns>OverFlg(TRUE:時間オーバー)</returns>
    ''' <remarks></remarks>
    ''' <create>2010.06.09</create>
    ''' <update></update>
    ''' <history>
    ''' </history>
    ''' ------------------------------------------------------------------
    Private Function SetNoCntTotalHour(ByRef TotalTime As Long) As Boolean

        ' Returns the raw seconds through TotalTime and sets g_GEI.GJTime to the total rounded up
        ' to whole hours. The result is True when that rounded total exceeds 500 hours.
        Dim OverFlg As Boolean = False
        Dim iTotal As Integer = 0           '総運転時間[秒]
        Dim iTotalTime As Long = 0          '総運転時間(退避)

        '各データが設定されているかをチェック
        For iRow As Integer = 1 To 99

            'データ有里チェック
            Dim strData As String = g_PgmData3.str_Data(iRow, 7)
            ' Rows are read from 1 upward and the sum stops at the first empty row, so rows after
            ' a gap are never counted. Each time string is hours padded to the digit count of
            ' lngTimeMax_Hour, then a separator, two minute digits, another separator and two
            ' second digits. For example, with lngTimeMax_Hour 999, "012:30:15" gives 12*3600 +
            ' 30*60 + 15 = 45015 seconds. A shorter string makes Substring throw, and non-digits
            ' make CLng throw.
            If strData = "" Then Exit For

            '時間計算
            iTotalTime += CLng(strData.Substring(0, g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length)) * 3600 + _
                          CLng(strData.Substring(g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2)) * 60 + _
                          CLng(strData.Substring(g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2))

        Next iRow
        ' TotalTime receives the sum before the one-second adjustment below.
        TotalTime = iTotalTime  '総時間(退避)

        ' Adding one second before the ceiling pushes an exact hour into the next hour. For
        ' example, 7200 seconds becomes 7201 and rounds up to 3 hours, and a zero total still
        ' gives 1 hour.
        iTotalTime += 1
        ''20100906 端数を切り上げに変更
        iTotal = CInt(System.Math.Ceiling(iTotalTime / 3600))

        ' Above 500 hours, sng_Scr is set to the fixed value 1800 * 1000 and the flag is raised.
        ' Otherwise it is the rounded hours times 3600. For example, 45015 seconds becomes 45016,
        ' rounds up to 13 hours, and gives 46800.
        If iTotal > 500 Then
            g_GEI.GJTime.sng_Scr = 1800 * 1000
            OverFlg = True
        Else
            g_GEI.GJTime.sng_Scr = iTotal * 3600
            OverFlg = False
        End If
        ' int_Type is set to 1 in both branches.
        g_GEI.GJTime.int_Type = 1
        Return OverFlg


    End Function

    ''' ------------------------------------------------------------------
    ''' <summary>
    '''     プログラム変更 </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' <create>2010.04.14</create>
    ''' <update></update>
    ''' <history>
    ''' </history>
    ''' ------------------------------------------------------------------
    Public Sub TSM_Edit_Chang_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Edit_Chang.Click
        ' The form is declared outside the Try so the Catch can still dispose it.
        Dim FrmInit As FrmInit = Nothing
        Try

            '下限設定エディタ呼び出し
            FrmInit = New FrmInit(g_PgmData3)     '下限設定フォーム
            Call FrmInit.ShowDialog(Me)
            ' Only an OK result triggers FrmInitResult, which receives the same sender and e as
            ' this handler.
            If FrmInit.DialogResult = Windows.Forms.DialogResult.OK Then
                Call FrmInitResult(sender, e)                           '下限設定後遷移処理
            End If

            '下限設定フォーム
            FrmInit.Dispose()

        Catch ex As Exception
            ' If anything throws, the form is disposed if it was created, and the exception
            ' message is then shown in a message box.
            If FrmInit IsNot Nothing Then FrmInit.Dispose()
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

End Class
End Namespace
