' Prints the heading block of a parameter table and a block of program details onto a page being
' printed. Both routines draw on the PrintPageEventArgs graphics and take a ByRef vertical
' position, which they move down so the caller can keep printing below. WriteTblPrintHeader finds
' each column through ColParamOrder (parameter id per column) and iVerticlePos (x position per
' column), and labels come from rm.GetString by key. Both read g_PrgInit.PrgInit.lngPress: when it
' is 1, the header adds the inert group title and the total time also shows seconds.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Text
Imports System.Drawing.Printing
Namespace EditTri
Partial Public Class FrmEditTri
    Inherits System.Windows.Forms.Form

#Region "印刷関連"

    '---------------------------------------------------------------------------------------------
    '機能      : パラメータ印刷用　テーブル見出し印刷処理
    '
    '戻り値    : 無し
    '
    '機能説明  : パラメータ表の見出しの印刷
    '
    '備考      : 
    '
    '履歴      : 2006.08.25 添付文書入力仕様書_A3_work2.xls⑤「印刷機能」に対応
    '---------------------------------------------------------------------------------------------
    Private Sub WriteTblPrintHeader(ByVal e As System.Drawing.Printing.PrintPageEventArgs, _
                                          ByVal ColParamOrder() As Integer, _
                                          ByVal iVerticlePos() As Integer, _
                                          ByVal c_BaseLineSkip As Integer, _
                                          ByRef top As Integer, _
                                          ByVal pBlackNormal As Pen, ByVal pBlackFat As Pen)
        '//-----------------------------------------------------------------
        '//テーブル項目タイトル設定
        '//-----------------------------------------------------------------
        Dim colTitle0 As String = rm.GetString("STEP_N")                                        '//ステップ
        ' Group titles go on the first header row, one per group of columns.
        Dim colTitle1 As String = rm.GetString("POINT")                                         '//分割
        Dim colTitle2 As String = rm.GetString("INERT")                                         '//イナート
        Dim colTitle3 As String = rm.GetString("SLOPES")                                          '//傾斜設定
        Dim colTitle4 As String = rm.GetString("DET_SEL")                   '//設定選択

        ' Thirty slots indexed by parameter id, the value held in ColParamOrder, so a column whose
        ' id is n gets label colData0(n); slots not assigned below stay Nothing, and an id outside
        ' 0 to 29 throws on indexing.
        Dim colData0() As String = New String(29) {}

        colData0(1) = rm.GetString("TEMP")    '//設定温度
        colData0(2) = rm.GetString("HUMI")       '//設定湿度
        colData0(7) = rm.GetString("TIME")         '//運転時間
        ' Same key as slot 1, as slots 13 and 14 share keys with 2 and 3, so two different
        ' parameter ids print the same label.
        colData0(11) = rm.GetString("TEMP")   '//設定温度
        colData0(13) = rm.GetString("HUMI")      '//設定湿度
        colData0(22) = rm.GetString("REF")
        colData0(19) = rm.GetString("SOAK")
        colData0(8) = rm.GetString("SAMPLE")    '//内部センサ
        colData0(9) = rm.GetString("DEVMAX")     '//偏差上限
        colData0(10) = rm.GetString("DEVMIN")     '//偏差下限

        colData0(20) = rm.GetString("PAUSE")       '//パース
        colData0(21) = rm.GetString("WIND")     '//冷却風
        colData0(23) = rm.GetString("HEATER")     '//ヒータ
        colData0(24) = rm.GetString("DEHU")    '//除湿
        colData0(25) = rm.GetString("SUBHU")     '//補助加湿
        'CL4 用追加
        colData0(26) = rm.GetString("AUTODRAIN")     '//自動ドレン'//20060725
        colData0(27) = rm.GetString("TSON")     '//TSON
        colData0(28) = rm.GetString("TSOFF")     '//TSOFF

        '//CL4 用追加 20060810
        colData0(3) = rm.GetString("PRESS")     '//設定圧力 20061012
        colData0(5) = rm.GetString("PRESSCTRL")     '//圧力制御 20061012
        colData0(6) = rm.GetString("VENT")     '//VENT 20060810
        colData0(14) = rm.GetString("PRESS")     '//設定圧力 20061012
        colData0(16) = rm.GetString("INERTCNT")     '//インナート開始遅れ 20061012
        colData0(17) = rm.GetString("INERTMAX")        '//インナート上限 20061012
        colData0(18) = rm.GetString("INERTMIN")        '//インナート下限 20061012

        '//-----------------------------------------------------------------
        '//テーブル設定
        '//-----------------------------------------------------------------
        Using objFont As New Font(rm.GetString("FONT").ToString, 6)
        ' Added to x of each label, currently zero so text starts right on the column rule.
        Dim hdrTblOffset As Integer = 0          '//欄内文字横方向オフセット
        ' Added to y, not x, so every label sits 2 units below the top rule of its row.
        Dim tblOffset As Integer = 2             '//項目行への文字横方向オフセット
        '//-----------------------------------------------------------------
        '//テーブルのタイトル描画
        '//-----------------------------------------------------------------
        Dim y As Integer = top
        Dim j As Integer
        ' The right edge is taken as the second-to-last entry of iVerticlePos for every horizontal
        ' rule and the right border.
        e.Graphics.DrawLine(pBlackFat, iVerticlePos(0), y, iVerticlePos(iVerticlePos.Length - 2), y)
        ' Array.IndexOf gives the first column holding id 0, or -1. The title is drawn at that
        ' column's left x, and its vertical rule spans only the first row, so a group title covers
        ' every column up to the next group start.
        j = Array.IndexOf(ColParamOrder, 0)    '//パラメータのステップ
        If j < 0 Then
            Throw New Exception("A target row is not found. ")
        End If
        e.Graphics.DrawString(colTitle0, objFont, Brushes.Black, iVerticlePos(j) + hdrTblOffset, y + tblOffset)
        e.Graphics.DrawLine(pBlackNormal, iVerticlePos(j), top, iVerticlePos(j), y + c_BaseLineSkip)

        j = Array.IndexOf(ColParamOrder, 1)    '//パラメータの分割
        If j < 0 Then
            Throw New Exception("A target row is not found. ")
        End If
        e.Graphics.DrawString(colTitle1, objFont, Brushes.Black, iVerticlePos(j) + hdrTblOffset, y + tblOffset)
        e.Graphics.DrawLine(pBlackNormal, iVerticlePos(j), top, iVerticlePos(j), y + c_BaseLineSkip)

        ' The inert group is looked up only when lngPress is 1; otherwise id 16 need not be in
        ' ColParamOrder.
        If g_PrgInit.PrgInit.lngPress = 1 Then
            j = Array.IndexOf(ColParamOrder, 16)    '//パラメータのイナート
            If j < 0 Then
                Throw New Exception("A target row is not found. ")
            End If
            e.Graphics.DrawString(colTitle2, objFont, Brushes.Black, iVerticlePos(j) + hdrTblOffset, y + tblOffset)
            e.Graphics.DrawLine(pBlackNormal, iVerticlePos(j), top, iVerticlePos(j), y + c_BaseLineSkip)
        End If

        ' Order of lookups does not matter; each draw depends only on the column found for its id.
        j = Array.IndexOf(ColParamOrder, 11)    '//パラメータの傾斜設定
        If j < 0 Then
            Throw New Exception("A target row is not found. ")
        End If
        e.Graphics.DrawString(colTitle3, objFont, Brushes.Black, iVerticlePos(j) + hdrTblOffset, y + tblOffset)
        e.Graphics.DrawLine(pBlackNormal, iVerticlePos(j), top, iVerticlePos(j), y + c_BaseLineSkip)

        j = Array.IndexOf(ColParamOrder, 19)    '//パラメータの設定選択
        If j < 0 Then
            Throw New Exception("A target row is not found. ")
        End If
        e.Graphics.DrawString(colTitle4, objFont, Brushes.Black, iVerticlePos(j) + hdrTblOffset, y + tblOffset)
        e.Graphics.DrawLine(pBlackNormal, iVerticlePos(j), top, iVerticlePos(j), y + c_BaseLineSkip)

        ' Example with top = 100 and c_BaseLineSkip = 12: titles fill 100 to 112, sub-labels 112
        ' to 124, the closing double rule lands at 124 and 126, and top returns as 126.
        y = y + c_BaseLineSkip
        ' Starts at iVerticlePos(1), leaving column 0 open so the step title cell spans both
        ' header rows.
        e.Graphics.DrawLine(pBlackNormal, iVerticlePos(1), y, iVerticlePos(iVerticlePos.Length - 2), y)

        ' Column 0 gets no sub-label. iVerticlePos must be at least as long as ColParamOrder, or
        ' iVerticlePos(j) throws.
        For j = 1 To ColParamOrder.Length - 1
            e.Graphics.DrawString(colData0(ColParamOrder(j)), objFont, Brushes.Black, iVerticlePos(j) + hdrTblOffset, y + tblOffset)
            e.Graphics.DrawLine(pBlackNormal, iVerticlePos(j), y, iVerticlePos(j), y + c_BaseLineSkip)
        Next
        '//-----------------------------------------------------------------
        '//テーブルのタイトル以下描画
        '//-----------------------------------------------------------------
        y = y + c_BaseLineSkip
        ' Closes the second header row across the full width.
        e.Graphics.DrawLine(pBlackNormal, iVerticlePos(0), y, iVerticlePos(iVerticlePos.Length - 2), y)
        ' A second rule 2 units lower makes a double line under the header.
        y = y + 2
        e.Graphics.DrawLine(pBlackNormal, iVerticlePos(0), y, iVerticlePos(iVerticlePos.Length - 2), y)

        ' Fat left and right borders run from the original top to the double line, framing both
        ' rows.
        e.Graphics.DrawLine(pBlackFat, iVerticlePos(0), top, iVerticlePos(0), y)
        e.Graphics.DrawLine(pBlackFat, iVerticlePos(iVerticlePos.Length - 2), top, iVerticlePos(iVerticlePos.Length - 2), y)
        '//-----------------------------------------------------------------
        '//次ページ印刷頭位置設定
        '//-----------------------------------------------------------------
        top = y
        End Using
    End Sub

    '----------------------------------------------------------------------------------------------
    '機能      : パラメータ印刷用　プログラム情報印刷処理。
    '
    '戻り値    : 無し。
    '
    '機能説明  : 
    '
    '備考      : 
    '
    '履歴      : 2006.05.07 初版
    '----------------------------------------------------------------------------------------------
    Private Sub WritePgmInfo(ByVal e As System.Drawing.Printing.PrintPageEventArgs, _
                                   ByVal c_BaseLineSkip As Integer, _
                                   ByVal objFont As Font, _
                                   ByVal X As Integer, _
                                   ByRef Y As Integer, _
                                   ByVal VirtualRun As Boolean)

        Dim strWork As String
        Dim strWork1 As String
        Dim strWork2 As String
        ' Each label gets a full-width colon so the value follows directly.
        Dim sFileName As String = rm.GetString("FILE_NAME") & "："
        Dim sPgmName As String = rm.GetString("PG_NAME") & "："
        Dim sPgmNo As String = rm.GetString("PG_NO") & "："
        Dim sPgmMemo As String = rm.GetString("PG_MEMO") & "："
        Dim sPgmSUM As String = rm.GetString("PG_SUM") & "："
        Dim sHOUR As String = " " & rm.GetString("HOUR")
        Dim sMIN As String = " " & rm.GetString("MIN")
        Dim sSEC As String = " " & rm.GetString("SEC")

        ' Y advances whether or not VirtualRun is True, so a call with False moves Y down four
        ' rows without drawing, letting the caller work out the block's height.
        If VirtualRun Then e.Graphics.DrawString(sFileName + Path.GetFileName(g_PgmData3.strPgmNameFull).Trim(), objFont, Brushes.Black, X, Y)
        Y = Y + c_BaseLineSkip
        ' Program name, then program number on the same line; & turns the number into text.
        If VirtualRun Then e.Graphics.DrawString(sPgmName + Me.txt_PrgName.Text.Trim() + " " + sPgmNo & g_PgmData3.DataIdxInf.lngPgmNo, objFont, Brushes.Black, X, Y)
        Y = Y + c_BaseLineSkip
        If VirtualRun Then e.Graphics.DrawString(sPgmMemo + Me.txt_PrgMemo.Text.Trim(), objFont, Brushes.Black, X, Y)
        Y = Y + c_BaseLineSkip

        ' lng_SumTime is split as hours, minutes, seconds: 3725 gives "1", "02", "05". Hours are
        ' not padded and are not wrapped at 24; Option Strict Off lets the Long quotient go
        ' straight into a String.
        strWork = g_PgmData3.lng_SumTime \ 3600 ' (60 * 60)
        strWork1 = Format((g_PgmData3.lng_SumTime Mod 3600) \ 60, "00")
        strWork2 = Format((g_PgmData3.lng_SumTime Mod 3600) Mod 60, "00")
        strWork = sPgmSUM + strWork + sHOUR _
                                   + " " + strWork1 + sMIN
        ' Seconds are appended only when lngPress is 1; otherwise the line ends at minutes.
        If g_PrgInit.PrgInit.lngPress = 1 Then
            strWork = strWork + " " + strWork2 + sSEC
        End If
        If VirtualRun Then e.Graphics.DrawString(strWork, objFont, Brushes.Black, X, Y)
        ' Leaves Y one row below the time line, four rows below where it started.
        Y = Y + c_BaseLineSkip

    End Sub
#End Region
End Class
End Namespace
