' Renders the printout one page per PrintPage event, moving through three modes in a fixed order:
' a step table (PRINT_LIST), then simulation graph images (PRINT_SIM), then time-axis graph pages
' (PRINT_GRAPH). The form fields PrintMode, PrintPageCnt, PrintPageMax, PrintPageNum and
' intSimTopStep carry progress between events. Each mode resets its own counters when it finishes
' and switches PrintMode with HasMorePages left True, so the next event starts the next mode on a
' fresh page. PrintPageNum accumulates finished pages so that the SIM and GRAPH page numbers
' continue from earlier modes. Only the last GRAPH page sets HasMorePages to False.
Imports System.Drawing.Printing

Partial Public Class FrmEdit
    Inherits System.Windows.Forms.Form

#Region "印刷処理"

    '------------------------------------------------------------------------------------
    '[機能]印刷処理用イベント
    '[引数]sender As System.Object, _
    '      e As System.Drawing.Printing.PrintPageEventArgs
    '[戻値]なし
    '------------------------------------------------------------------------------------
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' strTitle1 heads the LIST and SIM pages and strTitle2 heads the GRAPH pages. Both are
        ' built from resource strings looked up through rm.
        Dim strTitle1 As String
        Dim strTitle2 As String
        ' When the running assembly is named P-Inspector, the titles have no P_MAN prefix.
        ' Otherwise the prefix is added, and the file extension chooses between the EDIT_TI and
        ' EDIT_TI_X keys.
        If asm.GetName.Name.ToString = "P-Inspector" Then
            strTitle1 = rm.getString("EDIT_TI_X")
            strTitle2 = rm.getString("EDIT_TI_X_G")
        Else
            ' The comparison ignores case. A program file named "A.PGM" therefore gets the EDIT_TI
            ' titles, and any other extension gets the EDIT_TI_X titles.
            If System.IO.Path.GetExtension(g_PgmData1.strPgmNameFull).ToLower() <> ".pgm".ToLower Then
                strTitle1 = rm.getString("P_MAN") & "  " & rm.getString("EDIT_TI_X")
                strTitle2 = rm.getString("P_MAN") & "  " & rm.getString("EDIT_TI_X_G")
            Else
                strTitle1 = rm.getString("P_MAN") & "  " & rm.getString("EDIT_TI")
                strTitle2 = rm.getString("P_MAN") & "  " & rm.getString("EDIT_TI_G")
            End If
        End If
        ' In a .NET custom format, "/" is the culture's date separator, so the printed date can
        ' show another separator on other locales.
        Dim strToday As String = Now.ToString("yyyy/MM/dd")
        ' Both fonts use the family name held in the FONT resource: 7 points for titles and page
        ' numbers, 6 points for table cells. The thick pen draws outer borders and the thin pen
        ' draws inner rules.
        Dim prFont As New System.Drawing.Font(rm.GetString("FONT").ToString(), 7)
        Dim prFontSmall As New System.Drawing.Font(rm.GetString("FONT").ToString(), 6)
        Dim prpenTbl As New System.Drawing.Pen(Color.Black, 0.75)
        Dim prpenLine As New System.Drawing.Pen(Color.Black, 0.25)
        ' Every mode leaves through Exit Sub, and the Finally block still runs on those exits, so
        ' the fonts and pens are disposed on every page.
        Try
        ' The left edge sits 30 units left of the margin. MarginBounds is in hundredths of an
        ' inch, so this is 0.3 inch, and the table and images are widened by that amount.
        Dim sngMarginBoundsLeft As Single = e.MarginBounds.Left - 30
        Dim sngMarginBoundsTop As Single = e.MarginBounds.Top
        Dim sngMarginBoundsRight As Single = e.MarginBounds.Right
        Dim sngMarginBoundsBottom As Single = e.MarginBounds.Bottom
        Dim i, k As Integer
        Dim iLoopCnt As Integer
        ' The value -1 is only a placeholder; GetMaxStep overwrites it before use. iMax is the
        ' highest step row in str_Data, and rows are numbered from 1.
        Dim iMax As Integer = -1
        Dim intCol() As Integer

        ' lngPress chooses which str_Data columns appear in the table: 15 columns when it is 1, 19
        ' otherwise. Entry 0 stands for the step-number cell and is never read from the data.
        If g_PrgInit.PrgInit.lngPress = 1 Then
            intCol = New Integer() {0, 1, 3, 5, 6, 7, 11, 14, 16, 17, 18, 19, 20, 27, 28}
        Else
            intCol = New Integer() {0, 1, 2, 7, 8, 9, 10, 11, 13, 19, 20, 21, 22, 23, 24, 25, 26, 27, 28}
        End If
        ' The array holds intCol.Length + 2 entries, filled with the x positions of the column
        ' lines. After the cell loop, index intCol.Length is the right edge of the table.
        Dim sngVertical(intCol.Length + 1) As Integer
        ' iMax is computed before the Select because both LIST and SIM page counts depend on it.
        iMax = GetMaxStep()
        Select Case PrintMode
            Case enmPrintMode.PRINT_LIST
                'タイトルを印刷 (中央)  ###160205 辞書方式に
                Dim round As Integer = e.MarginBounds.Top \ 2

                ' Centering takes half the measured title width and subtracts it from the midpoint
                ' between the left and right edges. The \ operator is integer division, so the
                ' position is a whole unit.
                Dim title1Width As Integer = e.Graphics.MeasureString(strTitle1, prFont, c_MaxPixel).Width \ 2
                e.Graphics.DrawString(strTitle1, prFont, Brushes.Black, (sngMarginBoundsLeft + sngMarginBoundsRight) \ 2 - title1Width, round)

                'タイトルの日付
                Dim title2Width As Integer = e.Graphics.MeasureString(strToday, prFont, c_MaxPixel).Width
                ' The date is right-aligned on the same baseline as the title by subtracting its
                ' full width from the right margin.
                e.Graphics.DrawString(strToday, prFont, Brushes.Black, sngMarginBoundsRight - title2Width, round)

                ' Each LIST page holds 30 rows, for example iMax = 45 gives Ceiling(1.5) = 2
                ' pages. If iMax is 0, the page count is 0, the While body is skipped, and only
                ' the footer page prints.
                PrintPageMax = Math.Ceiling(iMax / 30)            'ページ数計算

                'タイトル・縦線の間隔計算

                MakeVerticalSkip(e, e.MarginBounds.Left - 30, sngVertical, prFontSmall, 5, intCol)

                'ヘッダの印刷
                'ヘッダのヘッダを印刷
                WritePgmInfo(e, 16, prFont, sngVertical(0), sngMarginBoundsTop, IIf(PrintPageCnt = 0, True, False))

                'テーブルの内容書込み
                '項目部
                While (PrintPageCnt < PrintPageMax)

                    'ヘッダ

                    k = 0
                    ''ヘッダを印刷
                    WriteTblPrintHeader(e, intCol _
                                    , sngVertical, 16, sngMarginBoundsTop, prpenLine, prpenTbl)

                    ' The rows for page PrintPageCnt start at PrintPageCnt*30 + 1. With
                    ' PrintPageCnt = 1, rows 31 onward are drawn, up to iMax.
                    For iLoopCnt = 1 + (PrintPageCnt * 30) To iMax
                        ' The loop leaves once 30 rows are drawn. On an early exit, iLoopCnt - 1
                        ' equals the last printed row, not iMax. The check further down relies on
                        ' this to tell the final page from the others.
                        If iLoopCnt > (PrintPageCnt + 1) * 30 Then Exit For

                        ' A thick left border is drawn for each row, 16 units tall, matching the
                        ' row height added at the end of the row.
                        e.Graphics.DrawLine(prpenTbl, sngVertical(0), sngMarginBoundsTop _
                                            , sngVertical(0), sngMarginBoundsTop + 16)            '罫線始点

                        ' The first cell shows the step number itself, 2 units below the row top.
                        ' That is why the column loop below starts at index 1.
                        e.Graphics.DrawString(iLoopCnt, prFontSmall, Brushes.Black, _
                               sngVertical(0) + k, _
                               sngMarginBoundsTop + 2)
                        ' Most cases print their cell only under a condition. A cell that is
                        ' skipped stays blank, but its left rule is still drawn after the Select.
                        For i = 1 To intCol.Length - 1
                            Select Case intCol(i)
                                ' These columns print only when the lngHumi option is 1. Like most
                                ' optional columns, they are also left blank when column 1 of the
                                ' step is NAS, empty or "NOTHING".
                                Case 2, 13
                                    If g_PrgInit.PrgInit.lngHumi = 1 Then
                                        If g_PgmData1.str_Data(iLoopCnt, 1) <> rm.getString("NAS") _
                                            AndAlso g_PgmData1.str_Data(iLoopCnt, 1) <> "" _
                                            AndAlso g_PgmData1.str_Data(iLoopCnt, 1) <> "NOTHING" Then e.Graphics.DrawString(g_PgmData1.str_Data(iLoopCnt, intCol(i)), prFontSmall, Brushes.Black, _
                                                        sngVertical(i) + k, _
                                                           sngMarginBoundsTop + 2)
                                    End If
                                Case 8
                                    If g_PrgInit.PrgInit.lngSample = 1 Then
                                        If g_PgmData1.str_Data(iLoopCnt, 1) <> rm.getString("NAS") _
                                            AndAlso g_PgmData1.str_Data(iLoopCnt, 1) <> "" _
                                     AndAlso g_PgmData1.str_Data(iLoopCnt, 1) <> "NOTHING" Then e.Graphics.DrawString(g_PgmData1.str_Data(iLoopCnt, intCol(i)), prFontSmall, Brushes.Black, _
                                                        sngVertical(i) + k, _
                                                        sngMarginBoundsTop + 2)
                                    End If
                                ' Columns 9 and 10 need the lngSample option and also column 8 of
                                ' the same step equal to ON_F, so they print only where column 8
                                ' is switched on.
                                Case 9, 10
                                    If g_PrgInit.PrgInit.lngSample = 1 Then
                                        If g_PgmData1.str_Data(iLoopCnt, 8) = rm.getString("ON_F") Then
                                            If g_PgmData1.str_Data(iLoopCnt, 1) <> rm.getString("NAS") _
                                                AndAlso g_PgmData1.str_Data(iLoopCnt, 1) <> "" _
                                                AndAlso g_PgmData1.str_Data(iLoopCnt, 1) <> "NOTHING" Then e.Graphics.DrawString(g_PgmData1.str_Data(iLoopCnt, intCol(i)), prFontSmall, Brushes.Black, _
                                                            sngVertical(i) + k, _
                                                            sngMarginBoundsTop + 2)
                                        End If
                                    End If
                                Case 21
                                    If g_PrgInit.PrgInit.lngWind = 1 Then
                                        If g_PgmData1.str_Data(iLoopCnt, 1) <> rm.getString("NAS") _
                                            AndAlso g_PgmData1.str_Data(iLoopCnt, 1) <> "" _
                                            AndAlso g_PgmData1.str_Data(iLoopCnt, 1) <> "NOTHING" Then e.Graphics.DrawString(g_PgmData1.str_Data(iLoopCnt, intCol(i)), prFontSmall, Brushes.Black, _
                                                            sngVertical(i) + k, _
                                                            sngMarginBoundsTop + 2)
                                    End If
                                Case 22
                                    If g_PrgInit.PrgInit.lngRef = 1 Then
                                        If g_PgmData1.str_Data(iLoopCnt, 1) <> rm.getString("NAS") _
                                            AndAlso g_PgmData1.str_Data(iLoopCnt, 1) <> "" _
                                            AndAlso g_PgmData1.str_Data(iLoopCnt, 1) <> "NOTHING" Then e.Graphics.DrawString(g_PgmData1.str_Data(iLoopCnt, intCol(i)), prFontSmall, Brushes.Black, _
                                                            sngVertical(i) + k, _
                                                            sngMarginBoundsTop + 2)
                                    End If
                                Case 23
                                    If g_PrgInit.PrgInit.lngHeater = 1 Then
                                        If g_PgmData1.str_Data(iLoopCnt, 1) <> rm.getString("NAS") _
                                            AndAlso g_PgmData1.str_Data(iLoopCnt, 1) <> "" _
                                            AndAlso g_PgmData1.str_Data(iLoopCnt, 1) <> "NOTHING" Then e.Graphics.DrawString(g_PgmData1.str_Data(iLoopCnt, intCol(i)), prFontSmall, Brushes.Black, _
                                                            sngVertical(i) + k, _
                                                            sngMarginBoundsTop + 2)
                                    End If
                                Case 24
                                    If g_PrgInit.PrgInit.lngDehu = 1 Then
                                        If g_PgmData1.str_Data(iLoopCnt, 1) <> rm.getString("NAS") _
                                            AndAlso g_PgmData1.str_Data(iLoopCnt, 1) <> "" _
                                            AndAlso g_PgmData1.str_Data(iLoopCnt, 1) <> "NOTHING" Then e.Graphics.DrawString(g_PgmData1.str_Data(iLoopCnt, intCol(i)), prFontSmall, Brushes.Black, _
                                                            sngVertical(i) + k, _
                                                            sngMarginBoundsTop + 2)
                                    End If
                                Case 25
                                    If g_PrgInit.PrgInit.lngSubHu = 1 Then
                                        If g_PgmData1.str_Data(iLoopCnt, 1) <> rm.getString("NAS") _
                                            AndAlso g_PgmData1.str_Data(iLoopCnt, 1) <> "" _
                                            AndAlso g_PgmData1.str_Data(iLoopCnt, 1) <> "NOTHING" Then e.Graphics.DrawString(g_PgmData1.str_Data(iLoopCnt, intCol(i)), prFontSmall, Brushes.Black, _
                                                            sngVertical(i) + k, _
                                                            sngMarginBoundsTop + 2)
                                    End If
                                Case 26
                                    If g_PrgInit.PrgInit.lngAutoDrain = 1 Then
                                        If g_PgmData1.str_Data(iLoopCnt, 1) <> rm.getString("NAS") _
                                            AndAlso g_PgmData1.str_Data(iLoopCnt, 1) <> "" _
                                            AndAlso g_PgmData1.str_Data(iLoopCnt, 1) <> "NOTHING" Then e.Graphics.DrawString(g_PgmData1.str_Data(iLoopCnt, intCol(i)), prFontSmall, Brushes.Black, _
                                                            sngVertical(i) + k, _
                                                            sngMarginBoundsTop + 2)
                                    End If
                                ' Columns 27 and 28 print when strTS is set and is not OFF_F, and
                                ' column 1 is neither empty nor "NOTHING". The empty Then branch
                                ' leaves the cell blank in one case: lngCompact is 1, lngType is 0
                                ' or 5, and column 1 is NAS. Unlike the other columns, NAS alone
                                ' does not hide these two.
                                Case 27, 28
                                    If g_PrgInit.PrgInit.strTS <> "" Then
                                        If g_PrgInit.PrgInit.strTS <> rm.getString("OFF_F") Then
                                            If g_PgmData1.str_Data(iLoopCnt, 1) <> "" _
                                            AndAlso g_PgmData1.str_Data(iLoopCnt, 1) <> "NOTHING" Then
                                                If g_PrgInit.PrgInit.lngCompact = 1 _
                                                    AndAlso (g_PrgInit.PrgInit.lngType = 0 Or g_PrgInit.PrgInit.lngType = 5) _
                                                    AndAlso g_PgmData1.str_Data(iLoopCnt, 1) = rm.getString("NAS") Then '精密ではないならば
                                                Else
                                                    e.Graphics.DrawString(g_PgmData1.str_Data(iLoopCnt, intCol(i)), prFontSmall, Brushes.Black, _
                                                        sngVertical(i) + k, _
                                                        sngMarginBoundsTop + 2)
                                                End If
                                            End If
                                        End If
                                    End If
                                ' Columns 3 and 14 are left blank when column 5 of the step is
                                ' AIREXPOSURE, VACUUMING, INERT or OFF_F.
                                Case 3, 14
                                    If Not (g_PgmData1.str_Data(iLoopCnt, 5) = rm.getString("AIREXPOSURE") _
                                            OrElse g_PgmData1.str_Data(iLoopCnt, 5) = rm.getString("VACUUMING") _
                                                OrElse g_PgmData1.str_Data(iLoopCnt, 5) = rm.getString("INERT") _
                                                OrElse g_PgmData1.str_Data(iLoopCnt, 5) = rm.getString("OFF_F")) Then       'エアー
                                        e.Graphics.DrawString(g_PgmData1.str_Data(iLoopCnt, intCol(i)), prFontSmall, Brushes.Black, _
                                                            sngVertical(i) + k, _
                                                            sngMarginBoundsTop + 2)
                                    End If
                                ' Under lngPress = 1, column 7 is hidden on INERT steps, while
                                ' columns 16 to 18 below are hidden on every step that is not
                                ' INERT. Each step therefore shows one of the two groups.
                                Case 7  '印圧
                                    If Not (g_PrgInit.PrgInit.lngPress = 1 _
                                            AndAlso g_PgmData1.str_Data(iLoopCnt, 5) = rm.getString("INERT")) Then       '印圧
                                        e.Graphics.DrawString(g_PgmData1.str_Data(iLoopCnt, intCol(i)), prFontSmall, Brushes.Black, _
                                                            sngVertical(i) + k, _
                                                            sngMarginBoundsTop + 2)
                                    End If
                                Case 16, 17, 18 '開閉
                                    If Not (g_PrgInit.PrgInit.lngPress = 1 _
                                            AndAlso g_PgmData1.str_Data(iLoopCnt, 5) <> rm.getString("INERT")) Then       '印圧
                                        e.Graphics.DrawString(g_PgmData1.str_Data(iLoopCnt, intCol(i)), prFontSmall, Brushes.Black, _
                                                            sngVertical(i) + k, _
                                                            sngMarginBoundsTop + 2)
                                    End If
                                ' When lngCompact is 1, these columns print only if bit 0 of the
                                ' step's lngStepInf is set. When lngCompact is 0, they always
                                ' print.
                                Case 11, 19, 20 '開閉
                                    If g_PrgInit.PrgInit.lngCompact = 0 Or (g_PgmData1.DataStepInf(iLoopCnt).lngStepInf And 1) = 1 Then
                                        e.Graphics.DrawString(g_PgmData1.str_Data(iLoopCnt, intCol(i)), prFontSmall, Brushes.Black, _
                                                            sngVertical(i) + k, _
                                                            sngMarginBoundsTop + 2)
                                    End If
                                Case Else
                                    e.Graphics.DrawString(g_PgmData1.str_Data(iLoopCnt, intCol(i)), prFontSmall, Brushes.Black, _
                                            sngVertical(i) + k, _
                                            sngMarginBoundsTop + 2)
                            End Select

                            ' After leaving the loop, i equals intCol.Length, which the closing
                            ' border and the row and table rules below use as the right-edge
                            ' index.
                            e.Graphics.DrawLine(prpenLine, sngVertical(i), sngMarginBoundsTop _
                                                , sngVertical(i), sngMarginBoundsTop + 16)
                        Next

                        'tail Print
                        e.Graphics.DrawLine(prpenTbl, sngVertical(i), sngMarginBoundsTop _
                                            , sngVertical(i), sngMarginBoundsTop + 16)                    '罫線始点
                        ' Each row draws a thin rule along its own top. The thick line after the
                        ' loop closes the bottom of the last row on the page.
                        e.Graphics.DrawLine(prpenLine, sngVertical(0), sngMarginBoundsTop _
                                            , sngVertical(i), sngMarginBoundsTop)
                        ' The row height of 16 must match the header row height passed to
                        ' WriteTblPrintHeader, or rows would overlap the header.
                        sngMarginBoundsTop += 16
                    Next

                    e.Graphics.DrawLine(prpenTbl, sngVertical(0), sngMarginBoundsTop _
                                            , sngVertical(i), sngMarginBoundsTop)                    '罫線始点
                    ' This step leaves an extra 16-unit gap before the footer block that may
                    ' follow on the same page.
                    sngMarginBoundsTop += 16

                    PrintPageCnt += 1

                    ' The page number is centered horizontally and placed halfway between the
                    ' bottom margin and the page bottom. LIST pages show PrintPageCnt alone,
                    ' without PrintPageNum.
                    e.Graphics.DrawString(PrintPageCnt, prFont, Brushes.Black, _
                                         (sngMarginBoundsLeft + sngMarginBoundsRight) \ 2, _
                                         (e.PageBounds.Height + sngMarginBoundsBottom) \ 2)


                    '印刷するデータがまだある場合、次ページへ
                    '印刷するデータがまだない場合、次ステップへ

                    e.HasMorePages = True

                    ' The footer goes on this page only if the final row was printed and 16 + 192
                    ' = 208 units still fit above the bottom margin. Example with iMax = 45: the
                    ' first page exits at row 31, so 30 ≠ 45. The second page ends with iLoopCnt =
                    ' 46, so the test passes when space allows.
                    If iLoopCnt - 1 = iMax AndAlso sngMarginBoundsTop + 16 + 192 <= sngMarginBoundsBottom Then

                        WritePgmInfoLast(e, 16, prFont, sngVertical(0), sngMarginBoundsTop)

                        ' Before switching to SIM, the LIST pages are added to PrintPageNum, the
                        ' page counters are cleared, and the simulation is restarted from step 0.
                        PrintPageNum += PrintPageCnt
                        PrintPageMax = 0
                        PrintPageCnt = 0
                        e.HasMorePages = True
                        PrintMode = enmPrintMode.PRINT_SIM
                        intSimTopStep = 0
                        Exit Sub
                    End If
                    ' The body runs at most once per event. If the footer did not fit, the next
                    ' event finds PrintPageCnt = PrintPageMax, skips the While, and reaches the
                    ' footer below on a page of its own.
                    Exit Sub
                End While
                'フッダ

                WritePgmInfoLast(e, 16, prFont, sngVertical(0), sngMarginBoundsTop)

                ' The footer-only page also counts toward the LIST pages added to PrintPageNum.
                PrintPageCnt += 1

                e.Graphics.DrawString(PrintPageCnt, prFont, Brushes.Black, _
                                   (sngMarginBoundsLeft + sngMarginBoundsRight) \ 2, _
                                       (e.PageBounds.Height + sngMarginBoundsBottom) \ 2)

                PrintPageNum += PrintPageCnt
                PrintPageMax = 0
                PrintPageCnt = 0
                e.HasMorePages = True
                PrintMode = enmPrintMode.PRINT_SIM
                intSimTopStep = 0
                Exit Sub
            Case enmPrintMode.PRINT_GRAPH
                ' The count filled in by SetNoCntTotalHour decides how many graph pages are
                ' printed.
                Dim NumGroupedImages As Long
                sngMarginBoundsLeft = e.MarginBounds.Left - 30
                sngMarginBoundsTop = e.MarginBounds.Top
                sngMarginBoundsRight = e.MarginBounds.Right
                sngMarginBoundsBottom = e.MarginBounds.Bottom
                ' Static keeps bakTime across PrintPage events, so the axis settings saved on the
                ' first graph page can be put back after the last one.
                Static bakTime As New Mdl_GraphEdit.g_GraphJiku

                ' On the first graph page, the time axis is saved and its start is moved to 0.
                ' Later pages scroll forward from that start.
                If PrintPageCnt = 0 Then
                    bakTime = Mdl_GraphEdit.g_GEI.GJTime
                    Mdl_GraphEdit.g_GEI.GJTime.sng_Min = 0
                End If
                'タイトルを印刷 (中央)  ###160205 辞書方式に

                Dim round As Integer = e.MarginBounds.Top \ 2

                Dim title1Width As Integer = e.Graphics.MeasureString(strTitle2, prFont, c_MaxPixel).Width \ 2
                e.Graphics.DrawString(strTitle2, prFont, Brushes.Black, (sngMarginBoundsLeft + sngMarginBoundsRight) \ 2 - title1Width, round)

                'タイトルの日付
                Dim title2Width As Integer = e.Graphics.MeasureString(strToday, prFont, c_MaxPixel).Width
                e.Graphics.DrawString(strToday, prFont, Brushes.Black, sngMarginBoundsRight - title2Width, round)


                NumGroupedImages = 0
                '印刷ページ数を取得
                If (SetNoCntTotalHour(NumGroupedImages)) Then
                    ' Each page covers 30 * 60 * 1000 = 1,800,000 of the counted total, for
                    ' example 4,000,000 gives Ceiling(2.22) = 3 pages. When SetNoCntTotalHour
                    ' returns False, PrintPageMax keeps the 0 that SIM left, and the job ends
                    ' after this one page.
                    PrintPageMax = Math.Ceiling(NumGroupedImages / (30 * 60 * 1000))
                End If

                ' The visible window runs from sng_Min over one scroll width, sng_Scr. The graph
                ' is rebuilt for that window before Pic_GE.BackgroundImage is drawn.
                Mdl_GraphEdit.g_GEI.GJTime.sng_Max = Mdl_GraphEdit.g_GEI.GJTime.sng_Min + Mdl_GraphEdit.g_GEI.GJTime.sng_Scr
                Call Mdl_GraphEdit.GraphDataInit()                                              'グラフデータの初期化
                Mdl_GraphEdit.GE_PaintStab(Pic_GE)                                                  'グラフ表示項目の表示/非表示設定

                ' The image is scaled by the smaller of the width and height ratios, so it keeps
                ' its shape and fits the margins. For example, an 810 by 900 area and a 1200 by
                ' 800 image give ratios 0.675 and 1.125, so 0.675 is used and the image prints at
                ' 810 by 540.
                Dim BesBairitsuX As Double = (sngMarginBoundsRight - sngMarginBoundsLeft) / (Pic_GE.BackgroundImage.Width)
                Dim BesBairitsuY As Double = (sngMarginBoundsBottom - sngMarginBoundsTop) / (Pic_GE.BackgroundImage.Height)
                Dim Bairitsu As Double = IIf(BesBairitsuX < BesBairitsuY, BesBairitsuX, BesBairitsuY)

                e.Graphics.DrawImage(Pic_GE.BackgroundImage, _
                                     sngMarginBoundsLeft, sngMarginBoundsTop, _
                                     CInt(Pic_GE.BackgroundImage.Width * Bairitsu), _
                                     CInt(Pic_GE.BackgroundImage.Height * Bairitsu))

                PrintPageCnt += 1

                ' Adding PrintPageNum continues the page numbering from the LIST and SIM pages.
                e.Graphics.DrawString(PrintPageCnt + PrintPageNum, prFont, Brushes.Black, _
                                          (sngMarginBoundsLeft + sngMarginBoundsRight) \ 2, _
                                          (e.PageBounds.Height + sngMarginBoundsBottom) \ 2)

                ' While pages remain, the window moves forward by one scroll width for the next
                ' event.
                If PrintPageCnt < PrintPageMax Then
                    Mdl_GraphEdit.g_GEI.GJTime.sng_Min += Mdl_GraphEdit.g_GEI.GJTime.sng_Scr
                    e.HasMorePages = True
                Else
                    ' After the last page, every counter is cleared and the saved axis is
                    ' restored, so the on-screen graph returns to its previous range. The total
                    ' time box is then refreshed.
                    PrintPageNum = 0
                    PrintPageMax = 0
                    PrintPageCnt = 0
                    Mdl_GraphEdit.g_GEI.GJTime = bakTime

                    txt_SumTime.Text = GetSumTime()
                    ' This is the only place that ends the print job.
                    e.HasMorePages = False
                End If
                Exit Sub
            Case enmPrintMode.PRINT_SIM
                sngMarginBoundsLeft = e.MarginBounds.Left - 30
                sngMarginBoundsTop = e.MarginBounds.Top
                sngMarginBoundsRight = e.MarginBounds.Right
                sngMarginBoundsBottom = e.MarginBounds.Bottom
                'タイトルを印刷 (中央)

                Dim round As Integer = e.MarginBounds.Top \ 2

                Dim title1Width As Integer = e.Graphics.MeasureString(strTitle1, prFont, c_MaxPixel).Width \ 2
                e.Graphics.DrawString(strTitle1, prFont, Brushes.Black, (sngMarginBoundsLeft + sngMarginBoundsRight) \ 2 - title1Width, round)

                'タイトルの日付
                Dim title2Width As Integer = e.Graphics.MeasureString(strToday, prFont, c_MaxPixel).Width
                e.Graphics.DrawString(strToday, prFont, Brushes.Black, sngMarginBoundsRight - title2Width, round)

                ' Each SIM page holds intSimPrintCount images of intSimStepCount steps each. For
                ' example, iMax = 45 with 10 steps per image and 3 images per page gives
                ' Ceiling(45 / 30) = 2 pages.
                PrintPageMax = Math.Ceiling(CDbl(iMax) / (intSimStepCount * intSimPrintCount))   '1ページ及び画像数

                ' The image count is the remaining steps divided by steps per image, capped at the
                ' per-page count. In the example, page 1 gets Ceiling(45 / 10) = 5, capped to 3.
                ' Page 2, starting at step 30, gets Ceiling(15 / 10) = 2.
                Dim imageCnt As Single = Math.Ceiling(CDbl(iMax - intSimTopStep) / intSimStepCount)
                If imageCnt > intSimPrintCount Then imageCnt = intSimPrintCount

                ' The graph is positioned at intSimTopStep before the first image on the page is
                ' drawn.
                GraphMove(pic_GraphPrint, intSimTopStep, intSimStepCount)     '指定ページへ移動

                Dim BesBairitsuX As Double = (sngMarginBoundsRight - sngMarginBoundsLeft) / (pic_GraphPrint.Image.Width)
                ' The height ratio subtracts the 30-unit gaps between stacked images and divides
                ' by their combined height, so all imageCnt images fit within the margins.
                Dim BesBairitsuY As Double = (sngMarginBoundsBottom - sngMarginBoundsTop - 30 * (imageCnt - 1)) / (pic_GraphPrint.Image.Height * imageCnt)
                Dim Bairitsu As Double = IIf(BesBairitsuX < BesBairitsuY, BesBairitsuX, BesBairitsuY)

                For i = 1 To imageCnt
                    e.Graphics.DrawImage(pic_GraphPrint.Image, _
                                         sngMarginBoundsLeft, sngMarginBoundsTop, _
                                         CInt(pic_GraphPrint.Image.Width * Bairitsu), _
                                         CInt(pic_GraphPrint.Image.Height * Bairitsu))
                    ' Each image is placed below the previous one with a 30-unit gap.
                    ' intSimTopStep then advances one image's worth of steps, and the next event
                    ' continues from that step.
                    sngMarginBoundsTop += CInt(pic_GraphPrint.Image.Height * Bairitsu) + 30
                    intSimTopStep += intSimStepCount  'シミュレーション更新
                    ' The graph is moved to the new top step only while that step is at most 99.
                    If intSimTopStep <= 99 Then GraphMove(pic_GraphPrint, intSimTopStep, intSimStepCount)     '指定ページへ移動
                Next i

                PrintPageCnt += 1
                e.Graphics.DrawString(PrintPageCnt + PrintPageNum, prFont, Brushes.Black, _
                                (sngMarginBoundsLeft + sngMarginBoundsRight) \ 2, _
                                (e.PageBounds.Height + sngMarginBoundsBottom) \ 2)

                ' Both branches keep HasMorePages True. When SIM finishes, its pages are added to
                ' PrintPageNum and the next event starts the GRAPH pages.
                If PrintPageCnt < PrintPageMax Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = True
                    PrintPageNum += PrintPageCnt
                    PrintPageMax = 0
                    PrintPageCnt = 0
                    PrintMode = enmPrintMode.PRINT_GRAPH
                End If
                Exit Sub
        End Select
        Finally
            prFont.Dispose()
            prFontSmall.Dispose()
            prpenTbl.Dispose()
            prpenLine.Dispose()
        End Try

    End Sub

#End Region
End Class
