' Draws the printed table header and the program summary lines for the program editor's printout.
' WriteTblPrintHeader draws a two-row header grid: group captions sit over the columns whose
' parameter ids are 0, 1, 11 and 19, plus 16 when lngPress is 1, and a second row names every
' column after the first. WritePgmInfo prints the file name, program name and number, memo and
' total cycle time. Both read captions from rm and program state from g_PrgInit and g_PgmData1.
' Each method advances the caller's vertical position by reference, so calls can be chained down a
' page.
Imports System.Drawing.Printing
Imports System.IO

Partial Public Class FrmEdit
    Inherits System.Windows.Forms.Form

#Region "プリント用サブルーチン"
    ''' <summary>
    ''' ColParamOrder(i) is the parameter id shown in column i, and iVerticlePos(i) is that column's
    ''' left edge. The entry at Length-2 is the right edge used for every horizontal rule, so
    ''' iVerticlePos needs at least as many entries as ColParamOrder.
    ''' </summary>
    Private Sub WriteTblPrintHeader(ByVal e As PrintPageEventArgs, ByVal ColParamOrder() As Integer, ByVal iVerticlePos() As Integer,
                                    ByVal c_BaseLineSkip As Integer, ByRef top As Integer, ByVal pBlackNormal As Pen, ByVal pBlackFat As Pen)
        Dim sTemp As String = rm.GetString("STEP_N")
        Dim sPt As String = rm.GetString("POINT")
        Dim sIn As String = rm.GetString("INERT")
        Dim sSl As String = rm.GetString("SLOPES")
        Dim sDv As String = rm.GetString("DET_SEL")

        ' Indexed by parameter id, not by column position. The second-row loop looks up each
        ' column's caption through ColParamOrder, and ids that are never assigned here stay
        ' Nothing.
        Dim strHedder(29) As String
        'Step No. , PGM ," ", ," ", ," ",
        strHedder(1) = rm.GetString("TEMP")
        strHedder(2) = rm.GetString("HUMI")
        strHedder(7) = rm.GetString("TIME")
        'SV, ,PV, ,MV
        strHedder(11) = rm.GetString("TEMP")
        strHedder(13) = rm.GetString("HUMI")

        strHedder(22) = rm.GetString("REF")
        strHedder(19) = rm.GetString("SOAK")
        strHedder(8) = rm.GetString("SAMPLE")
        strHedder(9) = rm.GetString("DEVMAX")
        strHedder(10) = rm.GetString("DEVMIN")
        strHedder(20) = rm.GetString("PAUSE")
        strHedder(21) = rm.GetString("WIND")
        strHedder(23) = rm.GetString("HEATER")
        strHedder(24) = rm.GetString("DEHU")
        strHedder(25) = rm.GetString("SUBHU")
        strHedder(26) = rm.GetString("AUTODRAIN")
        strHedder(27) = rm.GetString("TSON")
        strHedder(28) = rm.GetString("TSOFF")
        strHedder(3) = rm.GetString("PRESS")
        strHedder(5) = rm.GetString("PRESSCTRL")
        strHedder(6) = rm.GetString("VENT")

        strHedder(14) = rm.GetString("PRESS")
        strHedder(16) = rm.GetString("INERTCNT")
        strHedder(17) = rm.GetString("INERTMAX")
        strHedder(18) = rm.GetString("INERTMIN")

        Dim objFont As Font = New Font(rm.GetString("FONT").ToString(), 6)
        Dim startSpace As Integer = 0
        Dim verticleMargin As Integer = 2
        Dim i As Integer

        Dim YPos As Integer = top
        '最上段罫線一段目**************************************************************************
        e.Graphics.DrawLine(pBlackFat, iVerticlePos(0), YPos, iVerticlePos(iVerticlePos.Length - 2), YPos)
        ' Each group caption is placed at the left edge of whichever column holds the group's
        ' first parameter id. A divider is drawn there through the first row only, and the method
        ' throws if that id is not among the columns.
        Dim q As Integer = Array.IndexOf(ColParamOrder, 0)
        If q < 0 Then Throw New Exception("A target row is not found. ")

        e.Graphics.DrawString(sTemp, objFont, Brushes.Black, iVerticlePos(q) + startSpace, YPos + verticleMargin)
        e.Graphics.DrawLine(pBlackNormal, iVerticlePos(q), top, iVerticlePos(q), YPos + c_BaseLineSkip)

        'Set-Point
        q = Array.IndexOf(ColParamOrder, 1)
        If q < 0 Then Throw New Exception("A target row is not found. ")
        e.Graphics.DrawString(sPt, objFont, Brushes.Black, iVerticlePos(q) + startSpace, YPos + verticleMargin)
        e.Graphics.DrawLine(pBlackNormal, iVerticlePos(q), top, iVerticlePos(q), YPos + c_BaseLineSkip)


        ' The inert group exists only when lngPress is 1, so id 16 may be missing from the columns
        ' otherwise without raising an error.
        If g_PrgInit.PrgInit.lngPress = 1 Then
            'Inert Condition
            q = Array.IndexOf(ColParamOrder, 16)
            If q < 0 Then Throw New Exception("A target row is not found. ")
            e.Graphics.DrawString(sIn, objFont, Brushes.Black, iVerticlePos(q) + startSpace, YPos + verticleMargin)
            e.Graphics.DrawLine(pBlackNormal, iVerticlePos(q), top, iVerticlePos(q), YPos + c_BaseLineSkip)
        End If
        'Slopes
        q = Array.IndexOf(ColParamOrder, 11)
        If q < 0 Then Throw New Exception("A target row is not found. ")
        e.Graphics.DrawString(sSl, objFont, Brushes.Black, iVerticlePos(q) + startSpace, YPos + verticleMargin)
        e.Graphics.DrawLine(pBlackNormal, iVerticlePos(q), top, iVerticlePos(q), YPos + c_BaseLineSkip)

        'Detctor Select
        q = Array.IndexOf(ColParamOrder, 19)
        If q < 0 Then Throw New Exception("A target row is not found. ")
        e.Graphics.DrawString(sDv, objFont, Brushes.Black, iVerticlePos(q) + startSpace, YPos + verticleMargin)
        e.Graphics.DrawLine(pBlackNormal, iVerticlePos(q), top, iVerticlePos(q), YPos + c_BaseLineSkip)

        YPos += c_BaseLineSkip

        ' This rule starts at column 1, leaving column 0 undivided across both rows, so the
        ' step-number cell spans the whole header height.
        e.Graphics.DrawLine(pBlackNormal, iVerticlePos(1), YPos, iVerticlePos(iVerticlePos.Length - 2), YPos)

        ' Column 0 is skipped because its only caption is the one already drawn in the first row.
        For i = 1 To ColParamOrder.Length - 1
            e.Graphics.DrawString(strHedder(ColParamOrder(i)), objFont, Brushes.Black, iVerticlePos(i) + startSpace, YPos + verticleMargin)
            e.Graphics.DrawLine(pBlackNormal, iVerticlePos(i), YPos, iVerticlePos(i), YPos + c_BaseLineSkip)
        Next

        YPos += c_BaseLineSkip
        'テーブル下罫線
        e.Graphics.DrawLine(pBlackNormal, iVerticlePos(0), YPos, iVerticlePos(iVerticlePos.Length - 2), YPos)
        YPos += 2
        e.Graphics.DrawLine(pBlackNormal, iVerticlePos(0), YPos, iVerticlePos(iVerticlePos.Length - 2), YPos)

        ' The thick outer borders are drawn last and span from the original top to the final YPos,
        ' so they cover both rows and the double rule.
        e.Graphics.DrawLine(pBlackFat, iVerticlePos(0), top, iVerticlePos(0), YPos)
        e.Graphics.DrawLine(pBlackFat, iVerticlePos(iVerticlePos.Length - 2), top, iVerticlePos(iVerticlePos.Length - 2), YPos)

        ' With top = 100 and c_BaseLineSkip = 20, the caller receives 142: two rows of 20 plus the
        ' 2-unit double rule.
        top = YPos
        ' Only this locally created font is disposed here. The font passed to WritePgmInfo belongs
        ' to its caller.
        objFont.Dispose()
    End Sub
    ''' <summary>
    ''' When VirtualRun is False nothing is drawn, but Y still advances by four line skips, so the
    ''' block's height is reserved the same way either way.
    ''' </summary>
    Private Sub WritePgmInfo(ByVal e As PrintPageEventArgs, ByVal c_BaseLineSkip As Integer, ByVal objFont As System.Drawing.Font, ByVal X As Integer, ByRef Y As Integer, ByVal VirtualRun As Boolean)
        Dim s_FileName As String = rm.GetString("FILE_NAME") & "："
        Dim s_PgmName As String = rm.GetString("PG_NAME") & "："
        Dim s_PgmNo As String = rm.GetString("PG_NO") & "："
        Dim s_PgmMemo As String = rm.GetString("PG_MEMO") & "："
        Dim s_sumTime As String = rm.GetString("PG_SUM") & "："
        Dim s_hour As String = " " & rm.GetString("HOUR")
        Dim s_min As String = " " & rm.GetString("MIN")
        Dim s_sec As String = " " & rm.GetString("SEC")

        If VirtualRun = True Then e.Graphics.DrawString(s_FileName & Path.GetFileName(g_PgmData1.strPgmNameFull).Trim, objFont, Brushes.Black, X, Y)  'プログラムファイル名
        Y += c_BaseLineSkip
        If VirtualRun = True Then e.Graphics.DrawString(s_PgmName & txt_PrgName.Text.Trim & " " & s_PgmNo & g_PgmData1.DataIdxInf.lngPgmNo, objFont, Brushes.Black, X, Y)  'プログラム名+プログラム番号
        Y += c_BaseLineSkip
        If VirtualRun = True Then e.Graphics.DrawString(s_PgmMemo & txt_PrgMemo.Text.Trim, objFont, Brushes.Black, X, Y)  'プログラムメモ
        Y += c_BaseLineSkip
        ' For lng_SumTime = 3725, hours = 1, minutes = "02" and seconds = "05". Hours are not
        ' zero-padded, and integer division (\) keeps every part whole.
        Dim sTimeHour As String = g_PgmData1.lng_SumTime \ 3600
        Dim sTimeMin As String = Format((g_PgmData1.lng_SumTime Mod 3600) \ 60, "00")
        Dim sTimeSec As String = Format((g_PgmData1.lng_SumTime Mod 3600) Mod 60, "00")
        Dim strCycleTime As String = s_sumTime & sTimeHour & s_hour & " " & sTimeMin & s_min
        ' Seconds are appended only when lngPress is 1, otherwise the total is shown in hours and
        ' minutes alone.
        If g_PrgInit.PrgInit.lngPress = 1 Then strCycleTime &= " " & sTimeSec & s_sec
        If VirtualRun = True Then e.Graphics.DrawString(strCycleTime, objFont, Brushes.Black, X, Y)
        Y += c_BaseLineSkip
    End Sub
#End Region
End Class
