' Computes the horizontal start positions of the printed step-table columns. MakeVerticalSkip
' fills a table of representative strings, one per column kind, by asking CompDrawStrWidth which
' of a column's header and its extreme or longest sample values draws widest in the print font. It
' then walks the caller's column order, adding each chosen string's measured width plus a fixed
' gap to the previous position. Both methods measure with the page's Graphics from the
' PrintPageEventArgs, so they have to run while a page is being printed.
Imports System.Drawing.Printing
Imports System.Text

Partial Public Class FrmEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Layout width handed to every MeasureString call here, so a string wider than this wraps and
    ''' its measured width stays within this many pixels.
    ''' </summary>
    Private Const c_MaxPixel As Integer = 1024          '最大ピクセル数
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 横方向に間隔をあけて文字列の描画位置を求める関数
    ''' </summary>
    ''' <param name="e"></param>
    ''' <param name="WritePos"></param>
    ''' <param name="Val">描画位置を格納する配列</param>
    ''' <param name="objFont">フォント</param>
    ''' <param name="VarticalSkip">文字列の間隔</param>
    ''' <param name="ColParamOrder"></param>
    ''' -----------------------------------------------------------------------------
    Private Sub MakeVerticalSkip( _
        ByVal e As System.Drawing.Printing.PrintPageEventArgs, _
        ByVal WritePos As Integer, _
        ByRef Val() As Integer, _
        ByVal objFont As Font, _
        ByVal VarticalSkip As Integer, _
        ByVal ColParamOrder() As Integer _
        )
        Dim i As Integer
        Dim lenStr As SizeF
        ' Indexed by column kind; ColParamOrder entries select from it, and only the slots
        ' assigned below hold a string.
        Dim StrTable(29) As String                  '項目名格納用(SV,PV,DEV等)
        Dim strTmp As String = ""

        ' Builds "1,2,...,16" as the sample for the TSON and TSOFF columns, which show numbers up
        ' to 16 separated by commas.
        For i = 1 To 16
            strTmp &= i
            If (i < 16) Then
                strTmp &= ","
            End If
        Next

        ' Stepによって探した文字列の描画幅を求める
        ' 文字列の種類の数だけ関数を呼ぶ
        StrTable(0) = CompDrawStrWidth(e, objFont, rm.GetString("STEP_N"), 99)
        ' Both ends of the range are formatted, since the negative value can be the wider one, for
        ' example because of its minus sign.
        StrTable(1) = CompDrawStrWidth(e, objFont, rm.GetString("TEMP"), Format(800, g_PgmData1.HedDBInf.strTempFormat), _
                                                                                    Format(-100, g_PgmData1.HedDBInf.strTempFormat))
        StrTable(2) = CompDrawStrWidth(e, objFont, rm.GetString("HUMI"), Format(100, g_PgmData1.HedDBInf.strHumiFormat), _
                                                                                Format(0, g_PgmData1.HedDBInf.strHumiFormat))

        ' The time sample joins the maximum values of the hour, minute and second controls with
        ' colons, so the column fits the largest time those controls allow.
        StrTable(7) = CompDrawStrWidth(e, objFont, rm.GetString("TIME"), frmPgmGraphData.NUD_Hour.Maximum & ":" & frmPgmGraphData.NUD_Minute.Maximum & ":" & frmPgmGraphData.NUD_Sec.Maximum)

        StrTable(11) = CompDrawStrWidth(e, objFont, rm.GetString("TEMP"), rm.GetString("ON_F"), rm.GetString("OFF_F"))
        StrTable(13) = CompDrawStrWidth(e, objFont, rm.GetString("HUMI"), rm.GetString("ON_F"), rm.GetString("OFF_F"))
        ' The reference column's widest value is taken to be four OFF labels joined by commas.
        StrTable(22) = CompDrawStrWidth(e, objFont, rm.GetString("REF"), rm.getString("OFF_F") & "," & _
                                                                                            rm.getString("OFF_F") & "," & _
                                                                                            rm.getString("OFF_F") & "," & _
                                                                                            rm.getString("OFF_F"))
        StrTable(19) = CompDrawStrWidth(e, objFont, rm.GetString("SOAK"), rm.GetString("ON_F"), rm.GetString("OFF_F"))
        StrTable(8) = CompDrawStrWidth(e, objFont, rm.GetString("SAMPLE"), rm.GetString("ON_F"), rm.GetString("OFF_F"))
        StrTable(9) = CompDrawStrWidth(e, objFont, rm.GetString("DEVMAX"), Format(50, g_PgmData1.HedDBInf.strTempFormat), _
                                                                            Format(0, g_PgmData1.HedDBInf.strTempFormat))
        StrTable(10) = CompDrawStrWidth(e, objFont, rm.GetString("DEVMIN"), Format(0, g_PgmData1.HedDBInf.strTempFormat), _
                                                                            Format(-50, g_PgmData1.HedDBInf.strTempFormat))
        StrTable(20) = CompDrawStrWidth(e, objFont, rm.GetString("PAUSE"), rm.GetString("ON_F"), rm.GetString("OFF_F"))
        StrTable(21) = CompDrawStrWidth(e, objFont, rm.GetString("WIND"), 10.ToString)
        StrTable(23) = CompDrawStrWidth(e, objFont, rm.GetString("HEATER"), 10.ToString)
        StrTable(24) = CompDrawStrWidth(e, objFont, rm.GetString("DEHU"), rm.getString("AUTO_F"))
        StrTable(25) = CompDrawStrWidth(e, objFont, rm.GetString("SUBHU"), rm.getString("AUTO_F"))
        StrTable(26) = CompDrawStrWidth(e, objFont, rm.GetString("AUTODRAIN"), rm.GetString("ON_F"), rm.GetString("OFF_F"))
        StrTable(27) = CompDrawStrWidth(e, objFont, rm.GetString("TSON"), strTmp)
        StrTable(28) = CompDrawStrWidth(e, objFont, rm.GetString("TSOFF"), strTmp)
        ' Pressure columns compare the value from P_Editor.GetPressMax and zero, both in the
        ' pressure format.
        StrTable(3) = CompDrawStrWidth(e, objFont, rm.GetString("PRESS"), Format(P_Editor.GetPressMax(), g_PgmData1.HedDBInf.strPressFormat), _
                                                                                Format(0, g_PgmData1.HedDBInf.strPressFormat))
        StrTable(5) = CompDrawStrWidth(e, objFont, rm.GetString("PRESSCTRL"), rm.GetString("USUALCTRL"), rm.GetString("AIREXPOSURE"), _
                                                                                rm.GetString("VACUUMING"), rm.GetString("INERT"))
        StrTable(6) = CompDrawStrWidth(e, objFont, rm.GetString("VENT"), rm.GetString("ON_F"), rm.GetString("OFF_F"))
        StrTable(14) = CompDrawStrWidth(e, objFont, rm.GetString("PRESS"), rm.GetString("ON_F"), rm.GetString("OFF_F"))
        StrTable(16) = CompDrawStrWidth(e, objFont, rm.GetString("INERTCNT"), Format(99, "#"), _
                                                                                Format(1, "#"))
        StrTable(17) = CompDrawStrWidth(e, objFont, rm.GetString("INERTMAX"), Format(P_Editor.GetPressMax(), g_PgmData1.HedDBInf.strPressFormat), _
                                                                                Format(0, g_PgmData1.HedDBInf.strPressFormat))
        StrTable(18) = CompDrawStrWidth(e, objFont, rm.GetString("INERTMIN"), Format(P_Editor.GetPressMax(), g_PgmData1.HedDBInf.strPressFormat), _
                                                                                Format(0, g_PgmData1.HedDBInf.strPressFormat))

        ' Val must hold at least ColParamOrder.Length + 1 entries: Val(i) is the left edge of the
        ' i-th printed column and Val(i + 1) the next one.
        Val(0) = WritePos

        ' Columns are laid out in ColParamOrder's sequence, not StrTable's, so reordering columns
        ' shifts positions without changing any column's width.
        For i = 0 To ColParamOrder.Length - 1
            lenStr = e.Graphics.MeasureString(StrTable(ColParamOrder(i)), objFont, c_MaxPixel)
            ' The sum is a Single rounded into the Integer array. Example: WritePos 50, widths
            ' 40.4 and 60.6 and a gap of 10 give Val = 50, 100, 171.
            Val(i + 1) = Val(i) + lenStr.Width + VarticalSkip
        Next
    End Sub
    
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 横方向に間隔をあけて描画するコメントの文字列を決める関数
    ''' パラメータリストの引数の中で値が一番長い文字列を求める
    ''' </summary>
    ''' <param name="objFont">フォント</param>
    ''' <param name="StrA">初期値</param>
    ''' <param name="StrArr">コメントの文字列すべての入った配列</param>
    ''' -----------------------------------------------------------------------------
    Private Function CompDrawStrWidth(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal objFont As Font, ByVal StrA As String, ByVal ParamArray StrArr() As String) As String
        Dim intLength As Integer = StrArr.Length
        Dim strTmp As String = StrA
        Dim LenA As Integer
        Dim LenB As Integer
        Dim i As Integer

        ' The header's width starts as the one to beat; widths are rounded to whole pixels when
        ' stored in these Integer variables.
        LenA = e.Graphics.MeasureString(StrA, objFont, c_MaxPixel).Width

        '配列の長さが1未満の時(欠如不明)
        If intLength < 1 Then
            ' With no sample values the header string itself is returned.
            Return StrA
        Else
            For i = 0 To intLength - 1
                LenB = e.Graphics.MeasureString(StrArr(i), objFont, c_MaxPixel).Width
                '新しく形成した文字列の方が描画に必要なピクセルが多かった時
                If LenA < LenB Then
                    strTmp = StrArr(i)
                    LenA = LenB
                End If
            Next
            ' The caller measures the returned string again to get the column width, so only which
            ' string wins matters here, not the rounded widths.
            Return strTmp
        End If
    End Function
End Class
