' Paints the graph editor's full picture into a PictureBox's background image in one pass of
' GE_PaintStab, reading point series from g_GD, scales from g_GEI, options from g_PrgInit and
' count ranges from g_PgmData1. Drawing runs in layers: optional gray count-area bands, a dotted
' grid, the Temp, Humi and Press series with dots and segments, a white mask around the plot
' rectangle, the frame and axis labels, then a count legend below the plot. Along the way it
' rewrites FrmEdit's range, total-time and grid labels and changes the color, width and dash style
' of the shared series pens. Last, a surface from AutoGraphics is cleared and DrawExplanatoryAll
' is called.
Partial Module Mdl_GraphEdit
    '/* ----------------------------------------------- */
    '/* グラフエディタ機能 Pressキャンバス表示関連     */
    '/* ----------------------------------------------- */
    '/* ----------------------------------------------- */
    '/* グラフ表示                                      */
    '/* ----------------------------------------------- */
    Public Sub GE_PaintStab( _
    ByVal picSource As PictureBox)
        Dim int_P As Integer
        Dim int_C As Integer
        Dim int_Typ As Integer
        Dim sng_per_x As Single
        Dim g As Graphics
        Dim fnt As Font
        Dim pn_fixed As Pen
        Dim pn_segment As Pen
        Dim br_str As Brush
        ' These four have two roles. First they hold the plot rectangle: left x 50, right x 800,
        ' top y 20 and bottom y 320. Inside the series loop they hold the previous and current
        ' point coordinates. They are set back to the rectangle after that loop.
        Dim lng_gx_prev As Long
        Dim lng_gy1_prev As Long
        Dim int_gy2_prev As Integer
        Dim int_gy2_now As Integer
        Dim apts() As Point
        Dim str_Wk As String
        Dim sngWk As Single
        Dim sngWk2 As Single

        Dim int_DrawCount0 As Integer
        Dim int_DrawCount1 As Integer
        Dim lngCount0 As Long
        Dim lngCount1 As Long
        ' The grid and the time axis are split by this divisor.
        Dim lngOffset As Integer = 10 'ガイド表示オフセット

        Try

            With g_GD(0)
                ' If the first series has no point array, nothing is drawn and the picture box is
                ' left as it was.
                If .GDI Is Nothing Then
                    Exit Sub
                End If
            End With

            ' All static drawing goes onto the surface from AutoGraphicsBackgroundImage; only the
            ' final steps switch to AutoGraphics.
            g = AutoGraphicsBackgroundImage(picSource)
            fnt = New Font(rm.getString("FONT").ToString, 8)
            pn_fixed = New Pen(Color.DarkGray)
            pn_fixed.DashStyle = Drawing2D.DashStyle.Dot

            lng_gx_prev = 50
            lng_gy1_prev = 800
            int_gy2_prev = 20
            int_gy2_now = 320

            ' The box is hidden while drawing. It is shown again at the end, or in the Catch
            ' block, so an error does not leave it hidden.
            picSource.Visible = False

            '背景をホワイトでクリア
            g.Clear(Color.White)

            lngCount0 = -1
            lngCount1 = -1
            Dim lngCrossLeft As Long
            Dim boolCount As Boolean = False
            Dim rectCount0 As Rectangle
            Dim rectCount1 As Rectangle
            Dim regionCross As Region
            ' When Humi or Press is being edited, the series are walked 0, 1, 2; otherwise 2, 1,
            ' 0. This order decides which series is painted last and lies on top. int_Typ holds
            ' the step here and is then reused as the loop variable, because the step is read once
            ' when the For starts.
            If g_GEI.int_Kind = enmKind.kindHumi OrElse g_GEI.int_Kind = enmKind.kindPress Then
                int_DrawCount0 = 0
                int_DrawCount1 = 2
                int_Typ = 1
            Else
                int_DrawCount0 = 2
                int_DrawCount1 = 0
                int_Typ = -1
            End If

            If g_bleCntAreaPaintFlag Then
                'Pressカウントエリア塗りつぶし
                If g_PgmData1.DataIdxInf.Count(0).lngCount > 0 AndAlso g_PgmData1.DataIdxInf.Count(0).lngCountSet = 0 Then
                    If g_PgmData1.DataIdxInf.Count(0).lngFrom > 0 Then
                        lngCount0 = GetGraphTime(g_GD(0).GDI(g_PgmData1.DataIdxInf.Count(0).lngFrom - 1).sngTime) + 1
                    Else
                        lngCount0 = GetGraphTime(g_GD(0).GDI(g_PgmData1.DataIdxInf.Count(0).lngFrom).sngTime)
                    End If
                    Dim lngWidth As Integer
                    lngWidth = GetGraphTime(g_GD(0).GDI(g_PgmData1.DataIdxInf.Count(0).lngTo).sngTime) - lngCount0 + 1

                    ' The band covers the full plot height, y 20 to 320.
                    rectCount0 = New Rectangle(CInt(lngCount0), 20, CInt(lngWidth), 300)
                    g.FillRectangle(Brushes.LightGray, rectCount0)
                    boolCount = True

                End If
                ' The second count range is computed the same way from series 0's times.
                If g_PgmData1.DataIdxInf.Count(1).lngCount > 0 AndAlso g_PgmData1.DataIdxInf.Count(1).lngCountSet = 0 Then
                    If g_PgmData1.DataIdxInf.Count(1).lngFrom > 0 Then
                        lngCount1 = GetGraphTime(g_GD(0).GDI(g_PgmData1.DataIdxInf.Count(1).lngFrom - 1).sngTime) + 1
                    Else
                        lngCount1 = GetGraphTime(g_GD(0).GDI(g_PgmData1.DataIdxInf.Count(1).lngFrom).sngTime)
                    End If
                    Dim lngWidth As Integer
                    lngWidth = GetGraphTime(g_GD(0).GDI(g_PgmData1.DataIdxInf.Count(1).lngTo).sngTime) - lngCount1 + 1

                    rectCount1 = New Rectangle(CInt(lngCount1), 20, CInt(lngWidth), 300)
                    g.FillRectangle(Brushes.LightGray, rectCount1)
                    boolCount = True
                End If
                'Pressカウントエリアの重なっている部分を塗りつぶす
                If (g_PgmData1.DataIdxInf.Count(0).lngCount > 0) And (g_PgmData1.DataIdxInf.Count(1).lngCount > 0) And _
                   (g_PgmData1.DataIdxInf.Count(0).lngCountSet = 0) And (g_PgmData1.DataIdxInf.Count(1).lngCountSet = 0) Then
                    ' Where both bands are active, their intersection is filled in darker gray.
                    ' rectCount0 and rectCount1 are both assigned only under this same condition.
                    regionCross = New Region(rectCount0)
                    regionCross.Intersect(rectCount1)
                    g.FillRegion(Brushes.Gray, regionCross)
                    regionCross.Dispose()
                End If
            End If

            '縦罫線・補助線表示（1分:1Pixel)
            For int_C = 0 To 750 Step CInt(gc_sngGA_Width / lngOffset)

                ' Vertical grid lines run from x 50 to 800, one every gc_sngGA_Width/10 pixels.
                ' For instance, a width of 750 gives a step of 75 and eleven lines.
                sng_per_x = lng_gx_prev + CInt(int_C)
                g.DrawLine(pn_fixed, sng_per_x, int_gy2_prev, sng_per_x, int_gy2_now)

            Next int_C

            '横罫線・補助線表示
            For int_C = 0 To 300 Step CInt(gc_sngGA_Height / lngOffset)

                ' Horizontal grid lines run from y 20 to 320, one every gc_sngGA_Height/10 pixels,
                ' and sng_per_x holds a y value here. A height of 300 would give 30-pixel spacing.
                sng_per_x = int_gy2_prev + CInt(int_C)
                g.DrawLine(pn_fixed, lng_gx_prev, sng_per_x, lng_gy1_prev, sng_per_x)

            Next int_C

            ' The array is passed to EditLIne, and whatever it holds afterwards is what DrawLines
            ' strokes.
            ReDim apts(0)

            'enmKind.kindTemp To enmKind.kindPress>>Temp,Humi,Press
            For int_Typ = int_DrawCount0 To int_DrawCount1 Step int_Typ
                'Mode>>Press?Temp?Humi?
                If Not (int_Typ = 1 AndAlso g_PrgInit.PrgInit.lngHumi <> 1) Then
                    'Pressチェック＝True?
                    If Not (int_Typ = 2 AndAlso g_PrgInit.PrgInit.lngPress <> 1) Then
                        'Pressカウント>=0? (Pressカウント位置<0)?
                        If g_GD(int_Typ).intCnt >= 0 Then

                            ' Points 0 to intCnt are drawn in order, and each point's coordinates
                            ' become the start of the next segment.
                            For int_P = 0 To g_GD(int_Typ).intCnt
                                With g_GD(int_Typ).GDI(int_P)

                                    If int_Typ = enmKind.kindTemp Then
                                        ' The series pens are shared objects, so setting Color,
                                        ' Width and DashStyle here changes them for every later
                                        ' user; Humi and Press both use g_objHumiPen. The series
                                        ' being edited gets a strong color and the others a light
                                        ' one. Temp sample points (intSample 1 with sampling
                                        ' enabled) switch to orange or moccasin.
                                        pn_segment = g_objTempPen
                                        If g_GEI.int_Kind = enmKind.kindTemp Then
                                            If .intSample = 1 AndAlso g_PrgInit.PrgInit.lngSample = 1 Then
                                                pn_segment.Color = Color.Orange
                                                br_str = Brushes.Orange
                                            Else
                                                pn_segment.Color = Color.Red
                                                br_str = Brushes.Red
                                            End If
                                        Else

                                            If .intSample = 1 AndAlso g_PrgInit.PrgInit.lngSample = 1 Then
                                                pn_segment.Color = Color.Moccasin
                                                br_str = Brushes.Moccasin
                                            Else
                                                pn_segment.Color = Color.LightCoral
                                                br_str = Brushes.LightCoral
                                            End If
                                        End If
                                    ElseIf int_Typ = enmKind.kindPress Then
                                        pn_segment = g_objHumiPen
                                        If g_GEI.int_Kind = enmKind.kindPress Then
                                            pn_segment.Color = Color.Green
                                            br_str = Brushes.Green
                                        Else
                                            pn_segment.Color = Color.LightGreen
                                            br_str = Brushes.LightGreen
                                        End If
                                    Else
                                        pn_segment = g_objHumiPen
                                        If g_GEI.int_Kind = enmKind.kindHumi Then
                                            pn_segment.Color = Color.Blue
                                            br_str = Brushes.Blue
                                        Else
                                            pn_segment.Color = Color.LightBlue
                                            br_str = Brushes.LightBlue
                                        End If
                                    End If

                                    pn_segment.Width = 2
                                    pn_segment.DashStyle = Drawing2D.DashStyle.Solid

                                    ' Screen coordinates come from GetGraphTime and GetGraphData.
                                    ' Until the end of this iteration, lng_gx_prev/int_gy2_prev
                                    ' are the current point and lng_gy1_prev/int_gy2_now are the
                                    ' previous one.
                                    lng_gx_prev = GetGraphTime(.sngTime)

                                    int_gy2_prev = GetGraphData(.sngData, CType(int_Typ, enmKind))

                                    ' For the first point, the y can come from the matching start
                                    ' value on FrmEdit instead of the point's own data. This
                                    ' happens when its series' start-info setting is 2 and point 1
                                    ' is not flagged bleNot.
                                    If int_P = 0 Then
                                        If int_Typ = enmKind.kindTemp And Not g_GD(int_Typ).GDI(int_P + 1).bleNot = True And g_PgmData1.DataIdxInf.lngStartInfTemp = 2 Then
                                            int_gy2_prev = GetGraphData(CSng(FrmEdit.NUD_StartTemp.Value), CType(int_Typ, enmKind))
                                        ElseIf int_Typ = enmKind.kindHumi And Not g_GD(int_Typ).GDI(int_P + 1).bleNot = True And g_PgmData1.DataIdxInf.lngStartInfHumi = 2 Then
                                            int_gy2_prev = GetGraphData(CSng(FrmEdit.NUD_StartHumi.Value), CType(int_Typ, enmKind))
                                        ElseIf int_Typ = enmKind.kindPress And Not g_GD(int_Typ).GDI(int_P + 1).bleNot = True And g_PgmData1.DataIdxInf.lngStartInfPress = 2 Then
                                            int_gy2_prev = GetGraphData(CSng(FrmEdit.NUD_StartPress.Value), CType(int_Typ, enmKind))
                                        End If
                                    End If

                                    ' Normal points get a 6-pixel dot centered on the point, but
                                    ' point 0 gets one only if it is flagged bleNot. A bleNot
                                    ' point after the first gets a larger 10-pixel purple circle
                                    ' instead.
                                    If (int_P > 0 AndAlso .bleNot = False) OrElse (int_P = 0 AndAlso .bleNot = True) Then
                                        '描画ポイント（Blue・Red)
                                        g.FillEllipse(br_str, lng_gx_prev - 3, int_gy2_prev - 3, 6, 6)
                                    ElseIf .bleNot Then
                                        'Drawing purple circles
                                        g.FillEllipse(Brushes.Purple, lng_gx_prev - 5, int_gy2_prev - 5, 10, 10)
                                    End If

                                    ' Segments start at point 1 and join the previous point to
                                    ' this one. A bleNot point's segment is a purple dotted line,
                                    ' with True passed for both flags. Otherwise EditLIne gets the
                                    ' point's bleIncl and False. Either way, the line is drawn
                                    ' only when EditLIne returns True.
                                    If .bleNot Then
                                        If int_P > 0 AndAlso EditLIne(lng_gy1_prev, int_gy2_now, lng_gx_prev, int_gy2_prev, True, True, apts) Then
                                            pn_segment.DashStyle = Drawing2D.DashStyle.Dot
                                            pn_segment.Color = Color.Purple
                                            g.DrawLines(pn_segment, apts)
                                        End If
                                    Else
                                        '描画エリア内に含まれる＝True?
                                        If int_P > 0 AndAlso EditLIne(lng_gy1_prev, int_gy2_now, lng_gx_prev, int_gy2_prev, .bleIncl, False, apts) Then
                                            g.DrawLines(pn_segment, apts)
                                        End If
                                    End If


                                    ' The pen is reset to its series' base color after the purple
                                    ' or light variants, so the shared pen is left in a known
                                    ' color.
                                    If int_Typ = enmKind.kindTemp Then
                                        pn_segment.Color = Color.Red
                                    ElseIf int_Typ = enmKind.kindPress Then
                                        pn_segment.Color = Color.Green
                                    Else
                                        pn_segment.Color = Color.Blue
                                    End If

                                    ' The current point becomes the previous one for the next
                                    ' segment. These values carry over between series, but
                                    ' segments are drawn only from int_P > 0, so no line joins two
                                    ' series.
                                    lng_gy1_prev = lng_gx_prev
                                    int_gy2_now = int_gy2_prev
                                End With
                            Next int_P

                        End If
                    End If
                End If
            Next int_Typ

            ' The plot rectangle is restored after the loop reused these variables.
            lng_gx_prev = 50
            lng_gy1_prev = 800
            int_gy2_prev = 20
            int_gy2_now = 320

            'エリア外部を白でヌリツブシ
            With picSource
                ' White strips above, below, left and right of the rectangle mask any dots and
                ' segments that fell outside it.
                g.FillRectangle(Brushes.White, 0, 0, .Width, int_gy2_prev)
                g.FillRectangle(Brushes.White, 0, int_gy2_now, .Width, .Height)
                g.FillRectangle(Brushes.White, 0, 0, lng_gx_prev, .Height)
                g.FillRectangle(Brushes.White, lng_gy1_prev, 0, .Width, .Height)

            End With
            ' The four corners are traced as an open polyline: top-left down to bottom-left,
            ' across to bottom-right, then up to top-right. Only the left, bottom and right edges
            ' are drawn.
            ReDim apts(3)

            apts(0).X = CInt(lng_gx_prev)
            apts(0).Y = int_gy2_prev
            apts(1).X = CInt(lng_gx_prev)
            apts(1).Y = int_gy2_now
            apts(2).X = CInt(lng_gy1_prev)
            apts(2).Y = int_gy2_now
            apts(3).X = CInt(lng_gy1_prev)
            apts(3).Y = int_gy2_prev

            g.DrawLines(Pens.Black, apts)

            ' The Temp axis title sits left of the plot, while the Humi and Press titles share the
            ' same spot to the right.
            g.DrawString(rm.getString("TEMP"), fnt, Brushes.Black, 10, int_gy2_prev + 10)
            g.DrawString("[" & rm.getString("ONDO") & "]", fnt, Brushes.Black, 10, int_gy2_prev + 25)

            If g_PrgInit.PrgInit.lngHumi = 1 Then
                g.DrawString(rm.getString("HUMI"), fnt, Brushes.Black, lng_gy1_prev + 10, int_gy2_prev + 10)
                g.DrawString("[" & rm.getString("PRH") & "]", fnt, Brushes.Black, lng_gy1_prev + 10, int_gy2_prev + 25)
            End If
            If g_PrgInit.PrgInit.lngPress = 1 Then
                g.DrawString(rm.getString("PRESS"), fnt, Brushes.Black, lng_gy1_prev + 10, int_gy2_prev + 10)
                g.DrawString("[" & rm.getString("HPA") & "]", fnt, Brushes.Black, lng_gy1_prev + 10, int_gy2_prev + 25)
            End If

            ' Six value labels run from top to bottom of the plot. Each y is 20 + 300·C/100 − 7,
            ' and the value is Min + Scr·(100−C)/100, so the top shows Min+Scr and the bottom
            ' shows Min. With Min 0 and Scr 50, C 20 gives y 73 and the label 40.0.
            For int_C = 0 To 100 Step 20

                sng_per_x = int_gy2_prev + (300 * (int_C / 100)) - 7
                '温度設定
                sngWk = g_GEI.GJTemp.sng_Min + (g_GEI.GJTemp.sng_Scr * ((100 - int_C) / 100))
                str_Wk = sngWk.ToString("#0.0")
                g.DrawString(str_Wk, fnt, Brushes.Black, 17, sng_per_x)

                ' The Humi and Press scales are both drawn at x 800, right of the plot.
                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    '湿度設定
                    sngWk = g_GEI.GJHumi.sng_Min + (g_GEI.GJHumi.sng_Scr * ((100 - int_C) / 100))
                    str_Wk = sngWk.ToString("#0.0")
                    g.DrawString(str_Wk, fnt, Brushes.Black, lng_gy1_prev, sng_per_x)
                End If
                If g_PrgInit.PrgInit.lngPress = 1 Then
                    '圧力設定
                    sngWk = g_GEI.GJPress.sng_Min + (g_GEI.GJPress.sng_Scr * ((100 - int_C) / 100))
                    str_Wk = sngWk.ToString("#0.0")
                    g.DrawString(str_Wk, fnt, Brushes.Black, lng_gy1_prev, sng_per_x)
                End If

            Next int_C

            '横方向設定
            For sng_per_x = 0 To 100 Step 100 / lngOffset * 2
                ' The step 100/10*2 = 20 gives six time labels at 0, 20, … 100 percent of the
                ' width, each shifted 15 pixels left. The time is Min + Scr·percent/100 seconds,
                ' shown as whole hours on one line and leftover minutes below. For example, 5400
                ' seconds gives 1 hour and 30 minutes.
                sngWk = lng_gx_prev + (gc_sngGA_Width * (sng_per_x / 100)) - 15
                sngWk2 = g_GEI.GJTime.sng_Min + (g_GEI.GJTime.sng_Scr * (sng_per_x / 100))

                str_Wk = (sngWk2 \ 3600).ToString("0") & " " & rm.getString("HOUR")
                g.DrawString(str_Wk, fnt, Brushes.Black, sngWk, int_gy2_now + 3)
                str_Wk = "  " & ((sngWk2 Mod 3600) \ 60).ToString("0") & " " & rm.getString("MIN")
                g.DrawString(str_Wk, fnt, Brushes.Black, sngWk, int_gy2_now + 15)
            Next sng_per_x

            ' The box is shown again once the background image is complete.
            picSource.Visible = True

            With FrmEdit
                ' Range labels read min, KARA text, max. The Humi and Press labels are emptied and
                ' their captions disabled when that series is off.
                .Lab_GE_TempH.Text = g_GEI.GJTemp.sng_Min.ToString("#0") & " " & rm.getString("KARA") & " " & g_GEI.GJTemp.sng_Max.ToString("#0")
                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    .Lab_GE_HumiH_H.Enabled = True
                    .Lab_GE_HumiH.Text = g_GEI.GJHumi.sng_Min.ToString("#0") & " " & rm.getString("KARA") & " " & g_GEI.GJHumi.sng_Max.ToString("#0")
                Else
                    .Lab_GE_HumiH_H.Enabled = False
                    .Lab_GE_HumiH.Text = ""
                End If
                If g_PrgInit.PrgInit.lngPress = 1 Then
                    .Lab_GE_PressH_T.Enabled = True
                    .Lab_GE_PressH.Text = g_GEI.GJPress.sng_Min.ToString("#0") & " " & rm.getString("KARA") & " " & g_GEI.GJPress.sng_Max.ToString("#0")
                Else
                    .Lab_GE_PressH_T.Enabled = False
                    .Lab_GE_PressH.Text = ""
                End If

                ' The total time is the last point of series 0, in seconds. For example, 3725
                ' shows 1 hour 02 minutes, plus 05 seconds only when Press is enabled. With no
                ' points, the NAS text is shown.
                If g_GD(0).intCnt > -1 Then
                    sngWk = g_GD(0).GDI(g_GD(0).intCnt).sngTime

                    .txt_SumTimeG.Text = (sngWk \ 3600).ToString("##,##0") & " " & rm.getString("HOUR") & " " & _
                    ((sngWk Mod 3600) \ 60).ToString("00") & " " & rm.getString("MIN")
                    If g_PrgInit.PrgInit.lngPress = 1 Then
                        .txt_SumTimeG.Text = .txt_SumTimeG.Text & " " & ((sngWk Mod 3600) Mod 60).ToString("00") & " " & rm.getString("SEC")
                    End If
                Else
                    .txt_SumTimeG.Text = rm.getString("NAS")
                End If
                ' The scroll span is shown in whole hours only.
                sngWk = g_GEI.GJTime.sng_Scr
                .Lab_GE_ScrTime.Text = ((sngWk \ 3600)).ToString("#,##0") & " " & rm.getString("HOUR")

                .Lab_GE_TempGrid.Text = g_GEI.GJTemp.sng_Grid.ToString("#0") & " " & rm.getString("ONDO") & rm.getString("GRID")
                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    .Lab_GE_HumiGrid_T.Enabled = True
                    .Lab_GE_HumiGrid.Text = g_GEI.GJHumi.sng_Grid.ToString("#0") & " " & rm.getString("PRH") & rm.getString("GRID")
                Else
                    .Lab_GE_HumiGrid_T.Enabled = False
                    .Lab_GE_HumiGrid.Text = ""
                End If
                If g_PrgInit.PrgInit.lngPress = 1 Then
                    .Lab_GE_PressGrid_T.Enabled = True
                    .Lab_GE_PressGrid.Text = g_GEI.GJPress.sng_Grid.ToString("#0") & " " & rm.getString("HPA") & rm.getString("GRID")
                Else
                    .Lab_GE_PressGrid_T.Enabled = False
                    .Lab_GE_PressGrid.Text = ""
                End If
                ' The time grid is stored in seconds and shown in minutes.
                .Lab_GE_TimeGrid.Text = (g_GEI.GJTime.sng_Grid \ 60).ToString("#0") & " " & rm.getString("MIN") & rm.getString("GRID")

            End With

            ' The legend table is widened by the width of a three-digit number on each side, so
            ' its edges fall left of x 50 and right of x 800.
            sngWk = g.MeasureString(999, fnt, CInt(750)).Width
            lng_gx_prev -= sngWk
            lng_gy1_prev += sngWk

            ' These are the widths of each count's text. They are used to center the count on its
            ' band's start x and to place the first marker after it.
            sngWk = g.MeasureString(g_PgmData1.DataIdxInf.Count(0).lngCount, fnt, CInt(750)).Width
            sngWk2 = g.MeasureString(g_PgmData1.DataIdxInf.Count(1).lngCount, fnt, CInt(750)).Width
            ' Index 0 is an empty filler so that rows 1 and 2 match the loop below.
            Dim strCnt() As String = New String() {"", rm.GetString("PG_CNT1"), rm.GetString("PG_CNT2")}

            If boolCount Then

                ' The legend has two 12-pixel rows starting 30 pixels under the plot. Each row's
                ' title is right-aligned against the table using a width measured on a sample
                ' string.
                Dim yPos As Integer = int_gy2_now + 30
                Dim WidthCount As Single = g.MeasureString(CStr(2L) & "(" & rm.GetString("PG_CNT4") & ")", fnt, 1024).Width

                For int_P = 1 To 2
                    g.DrawString(strCnt(int_P) & "(" & rm.GetString("PG_CNT4") & ")", fnt, Brushes.Black, lng_gx_prev - WidthCount, yPos + ((12 * (int_P - 1))))
                    g.DrawLine(Pens.Black, lng_gx_prev, yPos + (12 * (int_P - 1)), lng_gy1_prev, yPos + (12 * (int_P - 1)))
                Next
                ' The For leaves int_P at 3. Stepping back to 2 makes the bottom line and both
                ' side borders span the two rows, from yPos to yPos+24.
                int_P -= 1
                g.DrawLine(Pens.Black, lng_gx_prev, yPos + (12 * (int_P)), lng_gy1_prev, yPos + (12 * (int_P)))
                g.DrawLine(Pens.Black, lng_gx_prev, yPos, lng_gx_prev, yPos + (12 * (int_P)))
                g.DrawLine(Pens.Black, lng_gy1_prev, yPos, lng_gy1_prev, yPos + (12 * (int_P)))

                ' Each count is centered on its band's start x, and drawn only when that x lies
                ' between gc_sngGA_Left and 800. Row 0 shows Count(0) and row 1 shows Count(1).
                If lngCount0 >= gc_sngGA_Left AndAlso lngCount0 <= 800 Then g.DrawString(CStr(g_PgmData1.DataIdxInf.Count(0).lngCount), fnt, Brushes.Black, CSng(lngCount0 - (sngWk \ 2)), CSng(yPos))
                If lngCount1 >= gc_sngGA_Left AndAlso lngCount1 <= 800 Then g.DrawString(CStr(g_PgmData1.DataIdxInf.Count(1).lngCount), fnt, Brushes.Black, CSng(lngCount1 - (sngWk2 \ 2)), CSng(yPos + (12)))

                Dim WidthCntStr As Single = g.MeasureString(rm.GetString("GR_CNT_STR"), fnt, CInt(750)).Width
                Dim WidthCntStrEnd As Single = g.MeasureString(rm.GetString("GR_CNT_STREND"), fnt, CInt(750)).Width

                ' For each active count, every point from lngFrom up to lngTo gets a marker
                ' centered on its x, starting instead at lngFrom+1 when lngFrom is not positive.
                ' The last point gets GR_CNT_STREND. posLeft starts just right of the count
                ' number.
                For counter = 0 To 1
                    If g_PgmData1.DataIdxInf.Count(counter).lngCount > 0 AndAlso g_PgmData1.DataIdxInf.Count(counter).lngCountSet = 0 Then

                        Dim posLeft As Integer
                        Dim posY As Single
                        Dim widthChar As Single
                        Dim Message As String

                        If counter = 0 Then
                            posLeft = CInt(lngCount0 + (CLng(sngWk \ 2) + 1))
                            posY = yPos
                        Else
                            posLeft = CInt(lngCount1 + (CLng(sngWk2 \ 2) + 1))
                            posY = yPos + 12
                        End If

                        Dim lngPos As Long
                        If g_PgmData1.DataIdxInf.Count(counter).lngFrom > 0 Then
                            lngPos = g_PgmData1.DataIdxInf.Count(counter).lngFrom
                        Else
                            lngPos = CLng(g_PgmData1.DataIdxInf.Count(counter).lngFrom + 1)
                        End If

                        For int_P = CSng(lngPos) To CSng(g_PgmData1.DataIdxInf.Count(counter).lngTo)
                            If int_P = g_PgmData1.DataIdxInf.Count(counter).lngTo Then
                                widthChar = WidthCntStrEnd
                                Message = rm.GetString("GR_CNT_STREND")
                            Else
                                widthChar = WidthCntStr
                                Message = rm.GetString("GR_CNT_STR")
                            End If

                            ' A marker is drawn only if it lies within the plot's horizontal range
                            ' and does not start before posLeft, which marks the right edge of the
                            ' previous marker. As a result, crowded points skip their labels.
                            lngCrossLeft = CInt(GetGraphTime(g_GD(0).GDI(int_P).sngTime) - (CLng(widthChar) \ 2))

                            If lngCrossLeft >= gc_sngGA_Left AndAlso lngCrossLeft <= 800 AndAlso lngCrossLeft >= posLeft Then
                                g.DrawString(Message, fnt, Brushes.Black, lngCrossLeft, posY)
                            End If

                            ' posLeft advances even when the marker was skipped. For example, a
                            ' 10-pixel marker at x 200 sets it to 206.
                            posLeft = CInt(GetGraphTime(g_GD(0).GDI(int_P).sngTime) + (CLng(widthChar) \ 2) + 1)
                        Next

                    End If
                Next

            End If

            ' The finished drawing stays in the background image. The surface from AutoGraphics is
            ' cleared to Transparent before the refresh and the call to DrawExplanatoryAll.
            g = AutoGraphics(picSource)
            g.Clear(Color.Transparent)
            picSource.Refresh()

            Call DrawExplanatoryAll(picSource)

        Catch ex As Exception
            ' Any error restores visibility and is reported in a warning box; drawing stops at the
            ' point where it failed.
            picSource.Visible = True
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Only the font and the grid pen are created here. The series pens are shared globals
            ' and are not disposed.
            If fnt IsNot Nothing Then fnt.Dispose()
            If pn_fixed IsNot Nothing Then pn_fixed.Dispose()
        End Try

    End Sub

End Module
