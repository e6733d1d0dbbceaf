' Renders the editor's print job one page per PrintPage event, as a state machine over the
' form-level fields PrintMode, PrintPageCnt, PrintPageMax, PrintPageNum and intSimTopStep, which
' keep their values between events. In list mode it prints the step table at 30 steps per page and
' finishes with a closing program-info block, then switches to simulation mode. Simulation mode
' prints stacked step-graph strips rendered by GraphMove, then switches to graph mode, which
' prints the time-axis graph one scroll window per page. The job ends only after the last graph
' page, or when PrintMode is none of the three. PrintPageNum accumulates each finished phase's
' page count so that later phases continue the numbering.
Namespace EditTri
Partial Public Class FrmEditTri
    Inherits System.Windows.Forms.Form

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' Both titles come from the resource manager: strTitle1 heads the list and simulation
        ' pages, and strTitle2 heads the graph pages.
        Dim strTitle1 As String
        Dim strTitle2 As String

        ' When the running assembly is named P-Inspector, the titles carry no P_MAN prefix;
        ' otherwise the prefix is added and the title keys depend on the program file's extension.
        If asm.GetName.Name.ToString = "P-Inspector" Then
            strTitle1 = rm.getString("EDIT_TI_X")
            strTitle2 = rm.getString("EDIT_TI_X_G")
        Else
            ' The extension comparison is case-insensitive, so a file ending in .PGM takes the
            ' EDIT_TI keys and any other extension takes the EDIT_TI_X keys.
            If System.IO.Path.GetExtension(g_PgmData3.strPgmNameFull).ToLower <> ".pgm".ToLower Then
                ''もし、拡張子が".pgm"でない場合は通常のエディット
                strTitle1 = rm.getString("P_MAN") & "  " & rm.getString("EDIT_TI_X")    'P_MAN
                strTitle2 = rm.getString("P_MAN") & "  " & rm.getString("EDIT_TI_X_G")    'P_MAN
            Else
                strTitle1 = rm.getString("P_MAN") & "  " & rm.getString("EDIT_TI")    'P_MAN
                strTitle2 = rm.getString("P_MAN") & "  " & rm.getString("EDIT_TI_G")    'P_MAN
            End If
        End If

        ' Today's date, right-aligned in the header of every page.
        Dim strData1 As String = DateTime.Now.ToString("yyyy/MM/dd")
        ' Both fonts use the face named by the FONT resource; font1 (size 7) is for titles, dates,
        ' program info and page numbers, and font2 (size 6) is for table cells.
        Dim font1 As Font = New Font(rm.GetString("FONT").ToString, 7)
        Dim font2 As Font = New Font(rm.GetString("FONT").ToString, 6)

        ' pen1 draws the heavier outer table lines and pen2 the thin cell lines; the pens and
        ' fonts are disposed in the Finally block, which also runs on every Exit Sub below.
        Dim pen1 As New Pen(Color.Black, 0.75F)
        Dim pen2 As New Pen(Color.Black, 0.25F)
        Try

        ' The left edge is pulled 30 units left of the printer margin to widen the printable area;
        ' each mode repeats the same adjustment.
        Dim PrintMarginX1 As Single = e.MarginBounds.Left - 30
        Dim PrintMarginY1 As Single = e.MarginBounds.Top
        Dim PrintMarginX2 As Single = e.MarginBounds.Right
        Dim PrintMarginY2 As Single = e.MarginBounds.Bottom

        Dim i As Integer
        Dim j As Integer

        Dim MaxStep As Integer = -1

        Dim intTitleNum As Integer()

        ' Each entry is a column index into the second dimension of g_PgmData3.str_Data, and entry
        ' 0 is the step-number column; the set of columns depends on whether lngPress is 1.
        If g_PrgInit.PrgInit.lngPress = 1 Then
            intTitleNum = New Integer() {0, 1, 3, 5, 6, 7, 11, 14, 16, 17, 18, 19, 20, 27, 28}
        Else
            intTitleNum = New Integer() {0, 1, 2, 7, 8, 9, 10, 11, 13, 19, 20, 21, 22, 23, 24, 25, 26, 27, 28}
        End If

        ' VB sizes the array by its upper bound, so it has two more elements than intTitleNum;
        ' after the cell loop, j equals intTitleNum.Length and intWidth(j) is read as the table's
        ' right edge.
        Dim intWidth(intTitleNum.Length + 1) As Integer

        ' MaxStep is the last step number printed by the list, and both the list and simulation
        ' page counts are based on it.
        MaxStep = GetMaxStep()

        Select Case PrintMode
            Case enmPrintMode.PRINT_LIST
                Dim ms As Integer
                Dim mx As Integer


                ''第一頁
                '------------------------
                ms = e.MarginBounds.Top \ 2
                ' The header sits halfway into the top margin: the title is centred between the
                ' adjusted left edge and the right margin by subtracting half its measured width,
                ' and the date is right-aligned to the right margin.
                mx = e.Graphics.MeasureString(strTitle1, font1, c_MaxPixel).Width \ 2
                e.Graphics.DrawString(strTitle1, font1, System.Drawing.Brushes.Black, ((PrintMarginX1 + PrintMarginX2) \ 2) - mx, ms)

                mx = e.Graphics.MeasureString(strData1, font1, c_MaxPixel).Width
                e.Graphics.DrawString(strData1, font1, System.Drawing.Brushes.Black, PrintMarginX2 - mx, ms)


                ''1行が30ステップずつ
                PrintPageMax = CSng(Math.Ceiling(MaxStep / 30))

                ' MakeVerticalSkip receives intWidth and the column list; the rest of this case
                ' reads intWidth(j) as the x position of column j's left edge.
                Call MakeVerticalSkip(e, _
                                      e.MarginBounds.Left - 30, _
                                      intWidth, _
                                      font2, 5, _
                                      intTitleNum)


                ' mx is reused as a y coordinate: the program info starts at the top margin and
                ' gets its first-page form only when PrintPageCnt is 0, and the table later starts
                ' at whatever y mx holds after the call.
                mx = CInt(PrintMarginY1)
                WritePgmInfo(e, 16, font1, _
                             intWidth(0), mx, _
                             IIf(PrintPageCnt = 0, True, False))


                ''プログラムデータの表示
                '----------------------------
                Dim tppxY As Integer
                Dim tpia1Value As Integer
                Dim tpia2Value As Integer
                With e.Graphics
                    ' PrintPageMax is ceil(MaxStep / 30); for example, MaxStep 65 gives 3 list
                    ' pages covering steps 1-30, 31-60 and 61-65. Once that count is reached, the
                    ' Else branch prints a page holding only the closing program info.
                    If PrintPageCnt < PrintPageMax Then

                        tppxY = mx
                        tpia1Value = 0
                        ' These offsets place each cell's text 0 units right of and 2 units below
                        ' the top-left corner of its 16-unit row.
                        tpia2Value = 2

                        ''タイトル行の表示
                        '---------------------------
                        Call WriteTblPrintHeader(e, _
                                                 intTitleNum, intWidth, _
                                                 16, tppxY, _
                                                 pen2, pen1)

                        ' A page's step range is PrintPageCnt*30+1 to (PrintPageCnt+1)*30, clipped
                        ' at MaxStep; on the second page (PrintPageCnt 1) it is 31 to 60.
                        For i = CInt(PrintPageCnt * 30 + 1) To MaxStep
                            If i > (PrintPageCnt + 1) * 30 Then Exit For

                            ''ステップデータの表示
                            '---------------------------

                            ''ステップの表示
                            .DrawLine(pen1, intWidth(0), tppxY, intWidth(0), tppxY + 16)
                            .DrawString(i, font2, System.Drawing.Brushes.Black, intWidth(0) + tpia1Value, tppxY + tpia2Value)

                            ' The loop starts at 1 because column 0 is the step number drawn just
                            ' above.
                            For j = 1 To intTitleNum.Length - 1

                                Select Case intTitleNum(j)
                                    ' Each optional column below is left blank unless its feature
                                    ' flag in g_PrgInit.PrgInit is 1 and the step's column-1 value
                                    ' is non-empty, is not the literal NOTHING and is not the NAS
                                    ' resource string.
                                    Case 2, 13 ''湿度
                                        ''湿度を使用する場合　かつ　湿度のデータがある場合印刷を行う
                                        If g_PrgInit.PrgInit.lngHumi = 1 AndAlso g_PgmData3.str_Data(i, 1) <> rm.getString("NAS") AndAlso g_PgmData3.str_Data(i, 1) <> "" AndAlso g_PgmData3.str_Data(i, 1) <> "NOTHING" Then
                                            .DrawString(g_PgmData3.str_Data(i, intTitleNum(j)), font2, System.Drawing.Brushes.Black, intWidth(j) + tpia1Value, tppxY + tpia2Value)
                                        End If

                                    Case 8 ''サンプル CO2データの判定
                                        ''CO2を使用する場合　かつ　CO2のデータがある場合印刷を行う
                                        If g_PrgInit.PrgInit.lngSample = 1 AndAlso g_PgmData3.str_Data(i, 1) <> rm.getString("NAS") AndAlso g_PgmData3.str_Data(i, 1) <> "" AndAlso g_PgmData3.str_Data(i, 1) <> "NOTHING" Then
                                            .DrawString(g_PgmData3.str_Data(i, intTitleNum(j)), font2, System.Drawing.Brushes.Black, intWidth(j) + tpia1Value, tppxY + tpia2Value)
                                        End If

                                    ' Besides the sample flag and the column-1 checks, these two
                                    ' cells print only when the step's column 8 equals the ON_F
                                    ' resource string.
                                    Case 9, 10 ''サンプル  CO2の濃度と時間の判定
                                        ''CO2を使用する場合　CO2断の場合　かつ　CO2のデータがある場合印刷を行う
                                        If g_PrgInit.PrgInit.lngSample = 1 AndAlso _
                                           g_PgmData3.str_Data(i, 8) = rm.getString("ON_F") AndAlso _
                                           g_PgmData3.str_Data(i, 1) <> rm.getString("NAS") AndAlso _
                                           g_PgmData3.str_Data(i, 1) <> "" AndAlso _
                                           g_PgmData3.str_Data(i, 1) <> "NOTHING" Then
                                            .DrawString(g_PgmData3.str_Data(i, intTitleNum(j)), font2, System.Drawing.Brushes.Black, intWidth(j) + tpia1Value, tppxY + tpia2Value)
                                        End If

                                    Case 21 ''風速
                                        ''風速を使用する場合　かつ　風速のデータがある場合印刷を行う
                                        If g_PrgInit.PrgInit.lngWind = 1 AndAlso g_PgmData3.str_Data(i, 1) <> rm.getString("NAS") AndAlso g_PgmData3.str_Data(i, 1) <> "" AndAlso g_PgmData3.str_Data(i, 1) <> "NOTHING" Then
                                            .DrawString(g_PgmData3.str_Data(i, intTitleNum(j)), font2, System.Drawing.Brushes.Black, intWidth(j) + tpia1Value, tppxY + tpia2Value)
                                        End If

                                    Case 22 ''リファレンス
                                        ''リファレンスを使用する場合　かつ　リファレンスのデータがある場合印刷を行う
                                        If g_PrgInit.PrgInit.lngRef = 1 AndAlso g_PgmData3.str_Data(i, 1) <> rm.getString("NAS") AndAlso g_PgmData3.str_Data(i, 1) <> "" AndAlso g_PgmData3.str_Data(i, 1) <> "NOTHING" Then
                                            .DrawString(g_PgmData3.str_Data(i, intTitleNum(j)), font2, System.Drawing.Brushes.Black, intWidth(j) + tpia1Value, tppxY + tpia2Value)
                                        End If

                                    Case 23 ''ヒータ
                                        ''ヒータを使用する場合　かつ　ヒータのデータがある場合印刷を行う
                                        If g_PrgInit.PrgInit.lngHeater = 1 AndAlso g_PgmData3.str_Data(i, 1) <> rm.getString("NAS") AndAlso g_PgmData3.str_Data(i, 1) <> "" AndAlso g_PgmData3.str_Data(i, 1) <> "NOTHING" Then
                                            .DrawString(g_PgmData3.str_Data(i, intTitleNum(j)), font2, System.Drawing.Brushes.Black, intWidth(j) + tpia1Value, tppxY + tpia2Value)
                                        End If

                                    Case 24 ''デヒューミディファイア
                                        ''除湿する場合　かつ　デヒューミディファイアのデータがある場合印刷を行う
                                        If g_PrgInit.PrgInit.lngDehu = 1 AndAlso g_PgmData3.str_Data(i, 1) <> rm.getString("NAS") AndAlso g_PgmData3.str_Data(i, 1) <> "" AndAlso g_PgmData3.str_Data(i, 1) <> "NOTHING" Then
                                            .DrawString(g_PgmData3.str_Data(i, intTitleNum(j)), font2, System.Drawing.Brushes.Black, intWidth(j) + tpia1Value, tppxY + tpia2Value)
                                        End If

                                    Case 25 ''サブヒュミディファイ ア
                                        ''除湿する場合　かつ　サブヒュミディファイアのデータがある場合印刷を行う
                                        If g_PrgInit.PrgInit.lngSubHu = 1 AndAlso g_PgmData3.str_Data(i, 1) <> rm.getString("NAS") AndAlso g_PgmData3.str_Data(i, 1) <> "" AndAlso g_PgmData3.str_Data(i, 1) <> "NOTHING" Then
                                            .DrawString(g_PgmData3.str_Data(i, intTitleNum(j)), font2, System.Drawing.Brushes.Black, intWidth(j) + tpia1Value, tppxY + tpia2Value)
                                        End If

                                    Case 26 ''オートドレイン
                                        If g_PrgInit.PrgInit.lngAutoDrain = 1 AndAlso g_PgmData3.str_Data(i, 1) <> rm.getString("NAS") AndAlso g_PgmData3.str_Data(i, 1) <> "" AndAlso g_PgmData3.str_Data(i, 1) <> "NOTHING" Then
                                            .DrawString(g_PgmData3.str_Data(i, intTitleNum(j)), font2, System.Drawing.Brushes.Black, intWidth(j) + tpia1Value, tppxY + tpia2Value)
                                        End If

                                    ' These cells need strTS to be non-empty and not the OFF_F
                                    ' string; here, a column-1 value equal to NAS blanks the cell
                                    ' only on a compact unit of type 0.
                                    Case 27, 28
                                        If g_PrgInit.PrgInit.strTS <> "" AndAlso _
                                           g_PrgInit.PrgInit.strTS <> rm.getString("OFF_F") AndAlso _
                                           g_PgmData3.str_Data(i, 1) <> "" AndAlso _
                                           g_PgmData3.str_Data(i, 1) <> "NOTHING" Then

                                            If g_PrgInit.PrgInit.lngCompact = 1 AndAlso _
                                               g_PrgInit.PrgInit.lngType = 0 AndAlso _
                                               g_PgmData3.str_Data(i, 1) = rm.getString("NAS") Then

                                            Else
                                                .DrawString(g_PgmData3.str_Data(i, intTitleNum(j)), font2, System.Drawing.Brushes.Black, intWidth(j) + tpia1Value, tppxY + tpia2Value)
                                            End If


                                        End If

                                    ' The cell is left blank when the step's column 5 holds the
                                    ' AIREXPOSURE, VACUUMING, INERT or OFF_F resource string.
                                    Case 3, 14
                                        If Not (g_PgmData3.str_Data(i, 5) = rm.getString("AIREXPOSURE") OrElse _
                                                g_PgmData3.str_Data(i, 5) = rm.getString("VACUUMING") OrElse _
                                                g_PgmData3.str_Data(i, 5) = rm.getString("INERT") OrElse _
                                                g_PgmData3.str_Data(i, 5) = rm.getString("OFF_F")) Then
                                            .DrawString(g_PgmData3.str_Data(i, intTitleNum(j)), font2, System.Drawing.Brushes.Black, intWidth(j) + tpia1Value, tppxY + tpia2Value)
                                        End If

                                    ' The cell is left blank only when lngPress is 1 and the
                                    ' step's column 5 is INERT.
                                    Case 7 ''気圧
                                        If Not (g_PrgInit.PrgInit.lngPress = 1 AndAlso g_PgmData3.str_Data(i, 5) = rm.getString("INERT")) Then
                                            .DrawString(g_PgmData3.str_Data(i, intTitleNum(j)), font2, System.Drawing.Brushes.Black, intWidth(j) + tpia1Value, tppxY + tpia2Value)
                                        End If

                                    ' With lngPress 1, these cells print only when column 5 equals
                                    ' INERT; these indices appear only in the lngPress 1 column
                                    ' list.
                                    Case 16, 17, 18
                                        ''INERT以外のとき
                                        If Not (g_PrgInit.PrgInit.lngPress = 1 AndAlso _
                                           g_PgmData3.str_Data(i, 5) <> rm.getString("INERT")) Then
                                            .DrawString(g_PgmData3.str_Data(i, intTitleNum(j)), font2, System.Drawing.Brushes.Black, intWidth(j) + tpia1Value, tppxY + tpia2Value)
                                        End If

                                    ' These cells print on non-compact units, or on compact ones
                                    ' when bit 0 of the step's lngStepInf is set; Or evaluates
                                    ' both sides, so DataStepInf(i) is read either way.
                                    Case 11, 19, 20
                                        If g_PrgInit.PrgInit.lngCompact = 0 Or (g_PgmData3.DataStepInf(i).lngStepInf And &H1) = &H1 Then
                                            .DrawString(g_PgmData3.str_Data(i, intTitleNum(j)), font2, System.Drawing.Brushes.Black, intWidth(j) + tpia1Value, tppxY + tpia2Value)
                                        End If

                                    ' All other columns print without conditions.
                                    Case Else
                                        .DrawString(g_PgmData3.str_Data(i, intTitleNum(j)), font2, System.Drawing.Brushes.Black, intWidth(j) + tpia1Value, tppxY + tpia2Value)
                                End Select

                                ''ステップデータのセル枠を描画
                                .DrawLine(pen2, intWidth(j), tppxY, intWidth(j), tppxY + 16)
                            Next

                            ' After the loop, j is intTitleNum.Length, so this heavy line closes
                            ' the row's right edge.
                            .DrawLine(pen1, intWidth(j), tppxY, intWidth(j), tppxY + 16)

                            ' A thin line along the row's top edge; the table's final bottom edge
                            ' is drawn after the last row.
                            .DrawLine(pen2, intWidth(0), tppxY, intWidth(j), tppxY)

                            tppxY = tppxY + 16
                        Next

                        .DrawLine(pen1, intWidth(0), tppxY, intWidth(j), tppxY)

                        ' Leaves one empty row below the table before the space check for the
                        ' closing block.
                        tppxY = tppxY + 16


                        ''ページ番号の印字
                        PrintPageCnt += 1
                        ' The page number is drawn starting at the horizontal centre point,
                        ' vertically midway between the bottom margin and the page bottom; list
                        ' pages show PrintPageCnt alone, without PrintPageNum added.
                        .DrawString(PrintPageCnt, font1, System.Drawing.Brushes.Black, (PrintMarginX1 + PrintMarginX2) \ 2, (e.PageBounds.Height + PrintMarginY2) \ 2)

                        ' A list page is always followed by more pages, because the simulation and
                        ' graph phases come after it.
                        e.HasMorePages = True

                        ''最後のページを印刷
                        If i - 1 = MaxStep AndAlso tppxY + 208 <= PrintMarginY2 Then

                            ' This is reached when the loop ran past MaxStep instead of stopping
                            ' at the 30-row limit (after rows 61-65, i is 66, so i-1 equals 65)
                            ' and at least 208 units remain above the bottom margin; the closing
                            ' info then fits here and the phase ends without an extra page.
                            WritePgmInfoLast(e, 16, font1, intWidth(0), tppxY)

                            ' PrintPageNum carries the list's page total into the later phases,
                            ' and the counters are reset so the simulation phase starts its own
                            ' count.
                            PrintPageNum += PrintPageCnt

                            PrintPageMax = 0
                            PrintPageCnt = 0

                            e.HasMorePages = True

                            ' The next PrintPage event prints the simulation strips from step 0.
                            PrintMode = enmPrintMode.PRINT_SIM
                            intSimTopStep = 0
                            Exit Sub
                        End If
                    Else

                        ' This closing page is used when the table ended without room for the
                        ' program info; the info starts at the y that WritePgmInfo left in mx.
                        WritePgmInfoLast(e, 16, font1, intWidth(0), mx)

                        PrintPageCnt += 1

                        .DrawString(PrintPageCnt, font1, System.Drawing.Brushes.Black, (PrintMarginX1 + PrintMarginX2) \ 2, (e.PageBounds.Height + PrintMarginY2) \ 2)


                        PrintPageNum += PrintPageCnt

                        PrintPageMax = 0
                        PrintPageCnt = 0

                        e.HasMorePages = True

                        PrintMode = enmPrintMode.PRINT_SIM
                        intSimTopStep = 0
                        Exit Sub
                    End If
                End With


            Case enmPrintMode.PRINT_GRAPH

                PrintMarginX1 = e.MarginBounds.Left - 30
                PrintMarginY1 = e.MarginBounds.Top
                PrintMarginX2 = e.MarginBounds.Right
                PrintMarginY2 = e.MarginBounds.Bottom

                ' Static keeps jikubackup across PrintPage events, so the axis saved on the first
                ' graph page can be assigned back after the last one.
                Static jikubackup As g_GraphJiku = New g_GraphJiku

                Dim SL As Integer
                Dim SX As Integer

                ' On the first graph page, the time axis is saved and scrolled so it starts at 0.
                If PrintPageCnt = 0 Then
                    jikubackup = g_GEI.GJTime
                    g_GEI.GJTime.sng_Min = 0.0F
                End If


                ' Same header layout as the list pages, using the graph title.
                SL = e.MarginBounds.Top \ 2
                SX = e.Graphics.MeasureString(strTitle2, font1, c_MaxPixel).Width \ 2
                e.Graphics.DrawString(strTitle2, font1, System.Drawing.Brushes.Black, ((PrintMarginX1 + PrintMarginX2) \ 2) - SX, SL)

                SX = e.Graphics.MeasureString(strData1, font1, c_MaxPixel).Width
                e.Graphics.DrawString(strData1, font1, System.Drawing.Brushes.Black, PrintMarginX2 - SX, SL)

                ''印刷頁数を求める
                Dim wkTimeAll As Long = 0
                If SetNoCntTotalHour(wkTimeAll) Then
                    ' The page count is ceil(total / 1800000); for example, a total of 4000000
                    ' gives 3 pages. If SetNoCntTotalHour returns False, PrintPageMax keeps its
                    ' current value.
                    PrintPageMax = CSng(Math.Ceiling(wkTimeAll / 1800000))
                End If

                ' Each page shows one window of width sng_Scr, starting at sng_Min.
                g_GEI.GJTime.sng_Max = g_GEI.GJTime.sng_Min + g_GEI.GJTime.sng_Scr
                GraphDataInit()

                ' GraphDataInit and GE_PaintStab prepare the current window, and the page then
                ' copies Pic_GE.BackgroundImage.
                GE_PaintStab(Pic_GE)

                Dim zoomx As Double
                Dim zoomy As Double
                Dim zoomr As Double


                zoomx = (PrintMarginX2 - PrintMarginX1) / Pic_GE.BackgroundImage.Width
                zoomy = (PrintMarginY2 - PrintMarginY1) / Pic_GE.BackgroundImage.Height

                ' The smaller ratio fits the image inside the margins without distortion; for
                ' example, a 1000x500 image in a 700x900 area gives zoomx 0.7 and zoomy 1.8, so
                ' 0.7 is used.
                zoomr = CDbl(IIf(zoomx < zoomy, zoomx, zoomy))

                ''画像の描画
                e.Graphics.DrawImage(Pic_GE.BackgroundImage, PrintMarginX1, PrintMarginY1, _
                                     CInt(Pic_GE.BackgroundImage.Width * zoomr), _
                                     CInt(Pic_GE.BackgroundImage.Height * zoomr))


                PrintPageCnt += 1
                ' Graph pages continue the numbering after the list and simulation pages.
                e.Graphics.DrawString(PrintPageCnt + PrintPageNum, font1, System.Drawing.Brushes.Black, (PrintMarginX1 + PrintMarginX2) \ 2, (e.PageBounds.Height + PrintMarginY2) \ 2)

                ''全ページ印刷の場合
                If PrintPageCnt < PrintPageMax Then
                    ' Scrolls the window by one screen width for the next page.
                    g_GEI.GJTime.sng_Min += g_GEI.GJTime.sng_Scr
                    e.HasMorePages = True
                Else
                    ' Last page of the whole job: the counters are reset, the saved axis is
                    ' restored, the total-time text box is refreshed and HasMorePages is cleared,
                    ' which ends the print run.
                    PrintPageNum = 0
                    PrintPageMax = 0
                    PrintPageCnt = 0
                    g_GEI.GJTime = jikubackup

                    txt_SumTime.Text = GetSumTime()

                    e.HasMorePages = False
                End If

              '印刷モードがシミュレート
            Case enmPrintMode.PRINT_SIM

                ''印刷マージンの設定
                PrintMarginX1 = e.MarginBounds.Left - 30
                PrintMarginY1 = e.MarginBounds.Top
                PrintMarginX2 = e.MarginBounds.Right
                PrintMarginY2 = e.MarginBounds.Bottom

                Dim SL As Integer
                Dim SX As Integer

                ''------------------------
                ''第１頁
                ''------------------------

                ''ヘッダーの描画
                '-----------------------------------------
                ''プログラム名の描画

                ''実行日付の描画
                SL = e.MarginBounds.Top \ 2
                SX = e.Graphics.MeasureString(strTitle1, font1, c_MaxPixel).Width \ 2

                e.Graphics.DrawString(strTitle1, font1, System.Drawing.Brushes.Black, ((PrintMarginX1 + PrintMarginX2) \ 2) - SX, SL)

                SX = e.Graphics.MeasureString(strData1, font1, c_MaxPixel).Width
                e.Graphics.DrawString(strData1, font1, System.Drawing.Brushes.Black, PrintMarginX2 - SX, SL)

                ''----------------------------------------------------------


                ''印刷頁数を求める（１０ｃｍあたりのステップ数を求める）sngMax 
                ''１ページに表示するステップ数　５(intSimStepCount) * 僅か(intSimPrintCount)
                PrintPageMax = Math.Ceiling(MaxStep / (intSimStepCount * intSimPrintCount))

                ''1頁当たりの印刷ステップ数
                Dim intPStep As Single


                ''1ページ当たりの印刷ステップ数
                intPStep = Math.Ceiling((MaxStep - intSimTopStep) / intSimStepCount)

                ' intPStep is the number of strips of intSimStepCount steps on this page, capped
                ' at intSimPrintCount. For example, MaxStep 23, intSimStepCount 5 and
                ' intSimPrintCount 3 give PrintPageMax 2, three strips (from steps 0, 5 and 10) on
                ' page one, and ceil(8 / 5) = 2 strips on page two.
                If intPStep > intSimPrintCount Then
                    intPStep = intSimPrintCount
                End If

                ''現在プリントされているイメージをクローンし、グラフをすべて再描画する
                Dim zoomx As Double
                Dim zoomy As Double
                Dim zoomr As Double

                ''グラフイメージを作成し、描画したものをイメージに戻す
                GraphMove(pic_GraphPrint, intSimTopStep, intSimStepCount)

                ''１０cm当たりの大きさをもとめる
                zoomx = (PrintMarginX2 - PrintMarginX1) / pic_GraphPrint.Image.Width
                ' The vertical ratio reserves 30 units between each pair of the intPStep strips
                ' and divides the remaining height among them, so all strips fit within the
                ' margins.
                zoomy = (PrintMarginY2 - PrintMarginY1 - 30 * (intPStep - 1)) / (pic_GraphPrint.Image.Height * intPStep)

                ''倍率の小さいほうを求める
                zoomr = CDbl(IIf(zoomx < zoomy, zoomx, zoomy))

                ' Each pass draws the image GraphMove last rendered, moves down by its scaled
                ' height plus the 30-unit gap, and advances intSimTopStep to the next strip;
                ' intSimTopStep keeps its value across pages, so the next page continues where
                ' this one stopped.
                For i = 1 To CInt(intPStep)
                    ''画像の描画
                    e.Graphics.DrawImage(pic_GraphPrint.Image, PrintMarginX1, PrintMarginY1, CInt(pic_GraphPrint.Image.Width * zoomr), CInt(pic_GraphPrint.Image.Height * zoomr))
                    ''余白の描画
                    PrintMarginY1 = PrintMarginY1 + CInt(pic_GraphPrint.Image.Size.Height * zoomr) + 30
                    intSimTopStep += intSimStepCount

                    ' The next strip is rendered only while intSimTopStep is at most 99; beyond
                    ' that, the previous image stays in pic_GraphPrint.
                    If intSimTopStep <= 99 Then
                        GraphMove(pic_GraphPrint, intSimTopStep, intSimStepCount)

                    End If
                Next

                ''ページカウントのプリント
                PrintPageCnt += 1
                ' Simulation pages are numbered after the list pages.
                e.Graphics.DrawString(PrintPageCnt + PrintPageNum, font1, System.Drawing.Brushes.Black, (PrintMarginX1 + PrintMarginX2) \ 2, (e.PageBounds.Height + PrintMarginY2) \ 2)

                ''全ページ印刷の場合
                If PrintPageCnt < PrintPageMax Then
                    e.HasMorePages = True
                Else
                    ' A graph page still follows the last simulation page, so HasMorePages stays
                    ' True and PrintMode moves on; with PrintPageCnt at 0, the graph phase saves
                    ' and resets its time axis.
                    e.HasMorePages = True
                    PrintPageNum = PrintPageNum + PrintPageCnt
                    PrintPageMax = 0
                    PrintPageCnt = 0

                    PrintMode = enmPrintMode.PRINT_GRAPH

                End If
            ' Any other mode prints nothing and leaves HasMorePages at its default of False,
            ' ending the job.
            Case Else
                Exit Sub

        End Select

        Finally
            font1.Dispose()
            font2.Dispose()
            pen1.Dispose()
            pen2.Dispose()
        End Try

    End Sub


End Class
End Namespace
