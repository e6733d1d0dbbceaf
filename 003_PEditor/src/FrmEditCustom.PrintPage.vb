' Draws each printed page of a three-part print job from the form's PrintPage event, with
' PrintMode choosing the part. The step list prints 30 table rows of step data per page, applying
' a visibility rule to each column, and then hands over to the step-information part. That part
' stacks scaled strips of pic_GraphPrint and then hands over to the graph part, which prints one
' time window of Pic_GE per page. PrintPageCnt, PrintPageMax, PrintPageNum, PrintMode and
' intSimTopStep carry state from one call to the next, so each call relies on the values the
' previous call left. Only the graph part's last page sets HasMorePages to False; every other page
' asks for another.
#Region " Imports "

Option Strict Off
Imports System
Imports System.IO
Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Text.Encoding
#End Region
Namespace EditCustom

Partial Public Class FrmEditCustom
    Inherits System.Windows.Forms.Form

    'ステップ印刷データ



    ''' <summary>プリント実行時発生するイベント</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, _
               ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Const cnt_TBL = 18                          '項目数
        ' Rows per page in the step list. The loop bounds use this constant, but the PrintPageMax
        ' calculation in the list mode uses a literal 30, so both must change together.
        Const cnt_PAGE = 30                         '1頁60行(各x 2)

        Dim strTitle As String
        Dim strTitleG As String

        ' The running assembly's name picks the titles. Under P-Inspector the plain X titles are
        ' used. Otherwise the P_MAN text is prefixed and the program file's extension picks the
        ' title pair. strTitle heads the list and step-information pages, and strTitleG heads the
        ' graph pages.
        If Module1.asm.GetName.Name.ToString = "P-Inspector" Then
            strTitle = rm.getString("EDIT_TI_X")
            strTitleG = rm.getString("EDIT_TI_X_G")
        Else
            ' Both sides are lower-cased, so .PGM and .pgm both take the EDIT_TI titles. Any other
            ' extension, including none, takes the EDIT_TI_X titles.
            If Path.GetExtension(g_PgmData2.strPgmNameFull).ToLower <> ".pgm".ToLower Then
                strTitle = rm.getString("P_MAN") & "  " & rm.getString("EDIT_TI_X")
                strTitleG = rm.getString("P_MAN") & "  " & rm.getString("EDIT_TI_X_G")
            Else
                strTitle = rm.getString("P_MAN") & "  " & rm.getString("EDIT_TI")
                strTitleG = rm.getString("P_MAN") & "  " & rm.getString("EDIT_TI_G")
            End If
        End If

        ' The / in the format is replaced by the current culture's date separator.
        Dim strPrtDate As String = Now.ToString("yyyy/MM/dd")

        ' Fonts and pens are created on every page call and disposed at the end of the method, so
        ' none of them live from one page to the next.
        Dim font_M = New Font(rm.GetString("FONT").ToString, 7)
        Dim font_S = New Font(rm.GetString("FONT").ToString, 6)
        Dim pen_L As New System.Drawing.Pen(Color.Black, 0.75F)
        Dim pen_S As New System.Drawing.Pen(Color.Black, 0.25F)
        ' Tables and images start 30 units left of the left margin. The other edges follow the
        ' margin bounds.
        Dim f_Left As Single = e.MarginBounds.Left - 30
        Dim f_Top As Single = e.MarginBounds.Top
        Dim f_Right As Single = e.MarginBounds.Right
        Dim f_Bottom As Single = e.MarginBounds.Bottom
        Dim cntSR, i As Integer
        ' Number of steps that hold data, taken from GetMaxStep. It sets the page count of both
        ' the list part and the step-information part.
        Dim iMaxStep As Integer = -1

        '表にする項目
        Dim z_ItemNo() As Integer = {0, 1, 2, 3,
             4, 7, 8, 9, 10, 11, 13, 14, 15,
             19, 20, 21, 22, 27, 28}       '20090408
        '各項目の印刷X座標を作成
        Dim z_PrtX(z_ItemNo.Length + 1) As Integer  'x₀～xn+1まで

        'データ件数
        iMaxStep = GetMaxStep()

        '印刷モードに応じた処理を行います。
        Select Case PrintMode

            ' Each call draws one list page, and PrintPageCnt is the zero-based index of that
            ' page. With 45 steps PrintPageMax is 2: page 0 draws steps 1 to 30, and page 1 draws
            ' steps 31 to 45 plus the closing program information if it fits.
            Case enmPrintMode.PRINT_LIST                   'リスト印刷モード
                ' Title and date sit halfway down the top margin, above the table.
                Dim pY As Integer = e.MarginBounds.Top \ 2          'タイトルの戻り限界値
                ' Half the measured title width is subtracted from the centre of the printable
                ' band, which centres the title. c_MaxPixel caps the measuring width.
                Dim iDisp As Integer = e.Graphics.MeasureString(strTitle, font_M, c_MaxPixel).Width \ 2 'タイトルの半分の長さを拾ってくる

                '●印刷処理
                '-------------
                '■タイトル①(「試験項目ステップデータ」)
                e.Graphics.DrawString(strTitle, font_M, Brushes.Black, (f_Left + f_Right) \ 2 - iDisp, pY) '後ろ半分
                '-------------
                '■タイトル②(「印刷日付」を印刷するヘッダー部)
                iDisp = e.Graphics.MeasureString(strPrtDate, font_M, c_MaxPixel).Width
                ' The date is right-aligned by subtracting its full measured width from the right
                ' margin.
                e.Graphics.DrawString(strPrtDate, font_M, Brushes.Black, f_Right - iDisp, pY)
                '-------------
                'ページ数最大值を初期化している
                PrintPageMax = Math.Ceiling(iMaxStep / 30)

                '-------------
                '各項目の印刷X座標を作成
                MakeVerticalSkip(e, e.MarginBounds.Left - 30, z_PrtX, font_S, 5, z_ItemNo)

                '-------------
                'PGMデータを印刷
                Dim yPos = CInt(f_Top)
                ' Program information heads every list page, including the extra page for the
                ' closing information. The last argument is True only on the first page.
                WritePgmInfo(e, 16, font_M, z_PrtX(0), yPos, IIf(PrintPageCnt = 0, True, False))

                '-------------
                '印刷データ(ステップデータ)項目をセル内に印刷するまでを担うコード
                If PrintPageCnt < PrintPageMax Then     '印刷ページカウンタがとる印刷ページ数に満たない場合、
                    ' y advances 16 units per row. y2 shifts the text horizontally inside its cell
                    ' and y3 shifts it vertically.
                    Dim y As Integer = yPos         '縦座標(y) = 印字開始行(f_Top = 上余白(f_Top))
                    Dim y2 As Integer = 0           'データ項目名の印刷位置の縦方向補正
                    Dim y3 = 2

                    '-------------
                    '印刷するセルの作成(データ項目名と印刷するセルを作成する)
                    WriteTblPrintHeader(e, z_ItemNo, z_PrtX, 16, y, pen_S, pen_L)

                    'ステップiからステップ(i + cnt_Page - 1)まで、項目数分印刷する
                    '-------------
                    'ステップ数分印刷繰り返し
                    'In stepに16を加えながら処理することにより、印刷領域が１ページごとに30行移動する
                    For cntSR = PrintPageCnt * cnt_PAGE + 1 To iMaxStep
                        ' Limits the page to steps PrintPageCnt*30+1 through (PrintPageCnt+1)*30.
                        ' On exit cntSR is one past the last step drawn, and the end-of-data test
                        ' further down relies on that.
                        If cntSR > (PrintPageCnt + 1) * cnt_PAGE Then '30行を超えた段階でページを改める
                            Exit For                '30行超えた時点で、脱出。(16ステップおき繰り返し処理)
                        End If

                        'セル内に指定項目を描画するコード
                        e.Graphics.DrawLine(pen_L, z_PrtX(0), y, z_PrtX(0), y + 16)
                        ' Entry 0 of z_ItemNo is drawn as the step number itself, so the column
                        ' loop starts at 1.
                        e.Graphics.DrawString(cntSR, font_S, Brushes.Black, z_PrtX(0) + y2, y + y3)
                        ' After this loop i equals z_ItemNo.Length. In z_PrtX, which has Length+2
                        ' entries, that index is the table's right edge, and the lines drawn after
                        ' the loop use it.
                        For i = 1 To z_ItemNo.Length - 1
                            Select Case z_ItemNo(i)                                                 'ステップデータと出力先
                                Case 2, 13                                               '・絶対湿度
                                    If g_PrgInit.PrgInit.lngHumi = 1 Then
                                        ' Most optional columns also need column 1 of the step to
                                        ' be neither empty nor the text NOTHING, so a step without
                                        ' that entry shows only its unconditional columns.
                                        If g_PgmData2.str_Data(cntSR, 1) <> "" AndAlso g_PgmData2.str_Data(cntSR, 1) <> "NOTHING" Then
                                            e.Graphics.DrawString(g_PgmData2.str_Data(cntSR, z_ItemNo(i)), font_S, _
                                                          Brushes.Black, z_PrtX(i) + y2, y + y3)
                                        End If
                                    End If
                                Case 8                                               'サンプル音



                                    If g_PrgInit.PrgInit.lngSample = 1 Then '追加 2009/03/19
                                        ' Column 8 is also hidden when column 1 equals the NAS
                                        ' resource text.
                                        If g_PgmData2.str_Data(cntSR, 1) <> rm.getString("NAS") Then 'リテイク表示部 ⅹに設定されているときは印刷しない 追加2009/03/19
                                            If g_PgmData2.str_Data(cntSR, 1) <> "" AndAlso g_PgmData2.str_Data(cntSR, 1) <> "NOTHING" Then
                                                e.Graphics.DrawString(g_PgmData2.str_Data(cntSR, z_ItemNo(i)), font_S, _
                                                              Brushes.Black, z_PrtX(i) + y2, y + y3)
                                            End If
                                        End If
                                    End If
                                Case 9, 10
                                    'OFFになっている欄については印刷しない
                                    If g_PrgInit.PrgInit.lngSample = 1 Then
                                        ' Columns 9 and 10 print only when column 8 of the same
                                        ' step holds the ON_F resource text, so they follow that
                                        ' step's column 8 switch.
                                        If g_PgmData2.str_Data(cntSR, 8) = rm.getString("ON_F") AndAlso _
                                        g_PgmData2.str_Data(cntSR, 1) <> rm.getString("NAS") Then 'リテイク表示部 ⅹに設定されているときは印刷しない 追加2009/03/19
                                            If g_PgmData2.str_Data(cntSR, 1) <> "" AndAlso g_PgmData2.str_Data(cntSR, 1) <> "NOTHING" Then
                                                e.Graphics.DrawString(g_PgmData2.str_Data(cntSR, z_ItemNo(i)), font_S, _
                                                              Brushes.Black, z_PrtX(i) + y2, y + y3)
                                            End If
                                        End If
                                    End If
                                Case 21                                                         '制御vol*******************2013/09/30追加
                                    'OFFになっている欄については印刷しない
                                    If g_PrgInit.PrgInit.lngWind = 1 Then
                                        If g_PgmData2.str_Data(cntSR, 1) <> "" AndAlso g_PgmData2.str_Data(cntSR, 1) <> "NOTHING" Then
                                            e.Graphics.DrawString(g_PgmData2.str_Data(cntSR, z_ItemNo(i)), font_S, _
                                                          Brushes.Black, z_PrtX(i) + y2, y + y3)
                                        End If
                                    End If
                                Case 22
                                    'OFFになっている欄については印刷しない
                                    If g_PrgInit.PrgInit.lngRef = 1 Then
                                        If g_PgmData2.str_Data(cntSR, 1) <> "" AndAlso g_PgmData2.str_Data(cntSR, 1) <> "NOTHING" Then
                                            e.Graphics.DrawString(g_PgmData2.str_Data(cntSR, z_ItemNo(i)), font_S, _
                                                          Brushes.Black, z_PrtX(i) + y2, y + y3)
                                        End If
                                    End If
                                Case 27, 28                                              'サイクルスイッチ
                                    ' Columns 27 and 28 depend on the strTS setting rather than a
                                    ' numeric flag. It must be non-empty and must differ from the
                                    ' OFF_F resource text.
                                    If g_PrgInit.PrgInit.strTS <> "" Then 'OFFにして出力しない時追加 20090408
                                        If g_PrgInit.PrgInit.strTS <> rm.getString("OFF_F") Then 'OFFにして出力しない時追加20090408
                                            If g_PgmData2.str_Data(cntSR, 1) <> "" AndAlso g_PgmData2.str_Data(cntSR, 1) <> "NOTHING" Then
                                                e.Graphics.DrawString(g_PgmData2.str_Data(cntSR, z_ItemNo(i)), font_S, _
                                                          Brushes.Black, z_PrtX(i) + y2, y + y3)
                                            End If
                                        End If
                                    End If
                                ' Columns 3, 14, 4 and 15 check only their own setting flag and
                                ' ignore column 1.
                                Case 3, 14
                                    If g_PrgInit.PrgInit.lngPress = 1 Then                                        '温度
                                        e.Graphics.DrawString(g_PgmData2.str_Data(cntSR, z_ItemNo(i)), font_S, _
                                                              Brushes.Black, z_PrtX(i) + y2, y + y3)
                                    End If
                                Case 4, 15
                                    If g_PrgInit.PrgInit.lngWallTemp = 1 Then                                                 '絶対湿度
                                        e.Graphics.DrawString(g_PgmData2.str_Data(cntSR, z_ItemNo(i)), font_S, _
                                                              Brushes.Black, z_PrtX(i) + y2, y + y3)
                                    End If
                                Case 11, 19, 20
                                    ' Columns 11, 19 and 20 always print when lngCompact is 0.
                                    ' Otherwise they print only for steps whose lngStepInf has bit
                                    ' 0 set, so a value of 5 prints them and 4 does not.
                                    If (g_PrgInit.PrgInit.lngCompact = 0) Or _
                                        (((g_PgmData2.DataStepInf(cntSR).lngStepInf) And 1) = 1) Then 'データコンパクトON
                                        e.Graphics.DrawString(g_PgmData2.str_Data(cntSR, z_ItemNo(i)), font_S, _
                                                              Brushes.Black, z_PrtX(i) + y2, y + y3)
                                    End If
                                ' Columns without a rule, such as 1 and 7, always print.
                                Case Else
                                    e.Graphics.DrawString(g_PgmData2.str_Data(cntSR, z_ItemNo(i)), font_S, _
                                    Brushes.Black, z_PrtX(i) + y2, y + y3)
                            End Select
                            ' A thin divider is drawn at each column's left edge whether or not a
                            ' value printed, so hidden values still leave an empty cell.
                            e.Graphics.DrawLine(pen_S, z_PrtX(i), y, z_PrtX(i), y + 16)

                        Next i
                        ' A thick line closes the row on the right, and a thin line across its top
                        ' separates it from the row above.
                        e.Graphics.DrawLine(pen_L, z_PrtX(i), y, z_PrtX(i), y + 16)
                        e.Graphics.DrawLine(pen_S, z_PrtX(0), y, z_PrtX(i), y)
                        y = y + 16
                    Next cntSR
                    ' A thick line under the last row closes the table.
                    e.Graphics.DrawLine(pen_L, z_PrtX(0), y, z_PrtX(i), y)
                    y = y + 16

                    PrintPageCnt += 1                                           'ページカウンタ+1

                    ' The page number is centred horizontally, halfway between the bottom margin
                    ' and the paper edge. List pages count from 1 and do not add PrintPageNum.
                    e.Graphics.DrawString(PrintPageCnt, font_M, Brushes.Black, _
                                           (f_Left + f_Right) \ 2, _
                                           (e.PageBounds.Height + f_Bottom) \ 2)

                    ' Another page is always requested, because more steps, the closing
                    ' information or the step-information part still follow.
                    e.HasMorePages = True                                       '印刷データが指定ページより小さい場合、ページを追加
                                                                                'データ最終行のデータ印刷後、余白に下余白を加えた數が用紙の高さより小さいときTRUE 
                    If cntSR - 1 = iMaxStep AndAlso y + 208 <= f_Bottom Then
                        ' Reached only when this page drew the last step and at least 208 units
                        ' remain above the bottom margin. The closing information then shares this
                        ' page, and PrintPageNum takes the list's page count for later numbering.
                        ' The next call starts the step-information part from step 0.
                        WritePgmInfoLast(e, 16, font_M, z_PrtX(0), y)           'add 2010.02.12
                        PrintPageNum += PrintPageCnt
                        PrintPageMax = 0
                        PrintPageCnt = 0       'ページ数カウンタを初期化(continue)
                        e.HasMorePages = True   'ページを追加

                        PrintMode = enmPrintMode.PRINT_SIM                      'Edit20120705 
                        '----データの改行無し項目を印刷--- Edit20120705
                        intSimTopStep = 0

                    End If
                Else
                    ' Reached on the call after the last data page when the closing information
                    ' did not fit, or at once when there are no steps and PrintPageMax is 0. The
                    ' closing information then gets its own page, and that page is counted in
                    ' PrintPageNum.
                    WritePgmInfoLast(e, 16, font_M, z_PrtX(0), yPos)           'add 2010.02.12
                    PrintPageCnt += 1

                    e.Graphics.DrawString(PrintPageCnt, font_M, Brushes.Black, _
                                          (f_Left + f_Right) \ 2, _
                                          (e.PageBounds.Height + f_Bottom) \ 2)
                    PrintPageNum += PrintPageCnt
                    PrintPageMax = 0
                    PrintPageCnt = 0           'ページ数カウンタを初期化(exit)
                    e.HasMorePages = True     'ページを追加

                    PrintMode = enmPrintMode.PRINT_SIM                      'Edit20120705 
                    '----データの改行無し項目を印刷--- Edit20120705
                    intSimTopStep = 0

                End If
                '---------------------------------------------------------------------------------
            Case enmPrintMode.PRINT_GRAPH                   'グラフ印刷モード
                '---空印刷をしない為、右の処理を追加---edit20120705-----------------------------
                '<---- グラフ印刷を変更
                f_Left = e.MarginBounds.Left - 30
                f_Top = e.MarginBounds.Top
                f_Right = e.MarginBounds.Right
                f_Bottom = e.MarginBounds.Bottom

                ' Static keeps the axis saved on the first graph page across calls, so the last
                ' page can restore it.
                Static OrgTimeRange As g_GraphJiku
                '2011/08/25
                If PrintPageCnt = 0 Then
                    ' The first graph page saves the current time axis and moves the window start
                    ' to 0, so the graph always prints from the beginning whatever range the
                    ' screen shows.
                    OrgTimeRange = g_GEI.GJTime
                    g_GEI.GJTime.sng_Min = 0
                End If
                'markフォーマットを修正する-------------------------------------
                Dim pY As Integer = e.MarginBounds.Top \ 2          'タイトルの戻り限界値
                Dim iDisp As Integer = e.Graphics.MeasureString(strTitleG, font_M, c_MaxPixel).Width \ 2 'タイトルの半分の長さを拾ってくる

                '●印刷処理

                '■タイトル①(「試験項目ステップデータ」)
                e.Graphics.DrawString(strTitleG, font_M, Brushes.Black, (f_Left + f_Right) \ 2 - iDisp, pY) '後ろ半分
                '-------------
                '■タイトル②(「印刷日付」を印刷するヘッダー部)
                iDisp = e.Graphics.MeasureString(strPrtDate, font_M, c_MaxPixel).Width
                e.Graphics.DrawString(strPrtDate, font_M, Brushes.Black, f_Right - iDisp, pY)

                'markフォーマットここまで---------------------------------------
                Dim lngMaxTime As Long = 0
                ' Page count is SetNoCntTotalHour's total divided by 1,800,000 and rounded up, so
                ' a total of 4,000,000 gives 3 pages. When the call returns False, PrintPageMax
                ' keeps its previous value. After the step-information part that value is 0, so
                ' only one graph page prints.
                If SetNoCntTotalHour(lngMaxTime) Then PrintPageMax = Math.Ceiling(lngMaxTime / 1800000.0)     '2011.03.17
                'グラフスケールを段落の高さ・4時間分に設定
                g_GEI.GJTime.sng_Max = g_GEI.GJTime.sng_Min + g_GEI.GJTime.sng_Scr
                ' Each page's window runs from sng_Min for one sng_Scr. GraphDataInit and
                ' GE_PaintStab redraw Pic_GE for that window before its background image is copied
                ' to the page.
                GraphDataInit()
                GE_PaintStab(Pic_GE)

                ' Both sides are scaled by the smaller of the width and height ratios, so the
                ' image fits the margins undistorted. Ratios of 0.8 and 0.6 give 0.6.
                Dim f_RatW As Double = (f_Right - f_Left) / Pic_GE.BackgroundImage.Width
                Dim f_RatH As Double = (f_Bottom - f_Top) / Pic_GE.BackgroundImage.Height
                Dim f_Rat As Double = IIf(f_RatW < f_RatH, f_RatW, f_RatH)

                e.Graphics.DrawImage(Pic_GE.BackgroundImage, f_Left, f_Top, _
                       CInt(Pic_GE.BackgroundImage.Width * f_Rat), CInt(Pic_GE.BackgroundImage.Height * f_Rat))

                PrintPageCnt += 1                                           'ページカウンタ+1

                ' Graph pages add PrintPageNum, so numbering continues after the list and
                ' step-information pages.
                e.Graphics.DrawString(PrintPageCnt + PrintPageNum, font_M, Brushes.Black, _
                                       (f_Left + f_Right) \ 2, _
                                       (e.PageBounds.Height + f_Bottom) \ 2)

                If PrintPageCnt < PrintPageMax Then '印刷データが指定ページより小さい場合、ページを追加
                    ' Shifts the window one screen width on for the next page.
                    g_GEI.GJTime.sng_Min += g_GEI.GJTime.sng_Scr
                    e.HasMorePages = True
                    'ページ数カウンタを初期化
                Else
                    ' The last graph page ends the whole job. It clears the counters, restores the
                    ' saved axis, refreshes the summed time box and sets HasMorePages to False.
                    PrintPageNum = 0
                    PrintPageMax = 0
                    PrintPageCnt = 0
                    g_GEI.GJTime = OrgTimeRange
                    txt_SumTime.Text = GetSumTime()
                    e.HasMorePages = False
                End If
            Case enmPrintMode.PRINT_SIM                     'ステップ情報印刷モード
                'ステップ情報印刷
                '用紙に４枚と想定して
                f_Left = e.MarginBounds.Left - 30
                f_Top = e.MarginBounds.Top
                f_Right = e.MarginBounds.Right
                f_Bottom = e.MarginBounds.Bottom
                'markタイトル印字時の処理-----------------------------------------------------------------------
                Dim pY As Integer = e.MarginBounds.Top \ 2          'タイトルの戻り限界値
                Dim iDisp As Integer = e.Graphics.MeasureString(strTitle, font_M, c_MaxPixel).Width \ 2 'タイトルの半分の長さを拾ってくる

                '●印刷処理

                '■タイトル①(「試験項目ステップデータ」)
                e.Graphics.DrawString(strTitle, font_M, Brushes.Black, (f_Left + f_Right) \ 2 - iDisp, pY) '後ろ半分
                '-------------
                '■タイトル②(「印刷日付」を印刷するヘッダー部)
                iDisp = e.Graphics.MeasureString(strPrtDate, font_M, c_MaxPixel).Width
                e.Graphics.DrawString(strPrtDate, font_M, Brushes.Black, f_Right - iDisp, pY)

                'markタイトル印字時の処理（ここまで）-----------------------------------------------------------

                PrintPageMax = Math.Ceiling(iMaxStep / (intSimStepCount * intSimPrintCount)) 'edit 20120709

                ' Counts the strips still to print from intSimTopStep, each strip covering
                ' intSimStepCount steps, capped at intSimPrintCount per page. With 45 steps, 10
                ' steps per strip and 4 strips per page, PrintPageMax is 2. Page one prints 4
                ' strips starting at steps 0, 10, 20 and 30, and page two prints ceil(5/10)=1
                ' strip.
                Dim nAfterCount As Single = Math.Ceiling((iMaxStep - intSimTopStep) / intSimStepCount)
                '最後のループ処理に、intSimPrintCountを超えない処理を加える
                If nAfterCount > intSimPrintCount Then
                    nAfterCount = intSimPrintCount
                End If

                '改行無しデータを１ループ外に足す
                Dim f_RatW As Double
                Dim f_RatH As Double
                Dim f_Rat As Double

                'pic_GraphPrintを110ステップどけていたものを10に変更
                GraphMove(pic_GraphPrint, intSimTopStep, intSimStepCount)
                ' The scale comes from the first strip's image and is reused for every strip on
                ' the page.
                f_RatW = (f_Right - f_Left) / pic_GraphPrint.Image.Width
                f_RatH = (f_Bottom - f_Top) / pic_GraphPrint.Image.Height
                f_Rat = IIf(f_RatW < f_RatH, f_RatW, f_RatH)

                ' Strips are stacked downwards with a 30-unit gap. intSimTopStep advances by one
                ' strip each time and carries over into the next page.
                For cntSR = 1 To nAfterCount
                    '110ずつ印刷データを動かす
                    e.Graphics.DrawImage(pic_GraphPrint.Image, f_Left, f_Top, _
                           CInt(pic_GraphPrint.Image.Width * f_Rat), CInt(pic_GraphPrint.Image.Height * f_Rat))

                    f_Top += CInt(pic_GraphPrint.Image.Height * f_Rat) + 30
                    intSimTopStep += intSimStepCount
                    ' GraphMove runs only for start steps up to 99; beyond that the image keeps
                    ' its last position.
                    If intSimTopStep <= 99 Then
                        GraphMove(pic_GraphPrint, intSimTopStep, intSimStepCount)
                    End If
                Next

                PrintPageCnt += 1                                           'ページカウンタ+1---------------------------------------------------------------------------------
                '------------------------------------------------------------------------------------------------------
                e.Graphics.DrawString(PrintPageCnt + PrintPageNum, font_M, Brushes.Black, _
                                       (f_Left + f_Right) \ 2, _
                                       (e.PageBounds.Height + f_Bottom) \ 2)
                ' Another step-information page follows until PrintPageMax pages are printed.
                ' After that, PrintPageNum takes this part's pages and the graph part starts on
                ' the next page.
                If PrintPageCnt < PrintPageMax Then 'd指定ページ数未満の時』
                    e.HasMorePages = True
                Else
                    '改行無しをステップ印刷か、下のコード追加。
                    e.HasMorePages = True
                    PrintPageNum += PrintPageCnt
                    PrintPageMax = 0
                    PrintPageCnt = 0
                    PrintMode = enmPrintMode.PRINT_GRAPH
                End If
        End Select
        ' Reached after every mode, so each page call releases what it created.
        font_M.Dispose()
        font_S.Dispose()
        pen_L.Dispose()
        pen_S.Dispose()
    End Sub

End Class
End Namespace
