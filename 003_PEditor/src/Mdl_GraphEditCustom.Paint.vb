' Paints the custom program editor's graph into a PictureBox in one pass. Plot geometry is sized
' from the enabled channels, then these are drawn in order: count-region shading, a dotted grid,
' up to four data series, white masking outside the plot, the frame, captions, scale numbers and
' hour/minute labels. Points are placed with GetGraphTime and GetGraphData and joined through
' EditLIne, with X2/Y2 carrying the previous point. FrmEditCustom labels are filled, optional
' count lanes are drawn, and the routine ends by clearing the AutoGraphics surface, refreshing and
' calling DrawExplanatoryAll.
Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D
Imports VB = Microsoft.VisualBasic

Namespace EditCustom
Partial Module Mdl_GraphEditCustom

    ''' <summary>
    ''' Reads the shared series data g_GD, the settings in g_PrgInit and g_GEI, and the count
    ''' information in g_PgmData2. It also overwrites the module-level geometry gc_sngGA_Top,
    ''' gc_sngGA_Width and gc_sngGA_Height, so later code that uses them sees the layout chosen
    ''' here.
    ''' </summary>
    Public Sub GE_PaintStab(ByVal picSource As System.Windows.Forms.PictureBox)

        Dim Graph As System.Drawing.Graphics
        Dim DrawX As Integer
        Dim DrawY As Integer
        Dim DrawItem As Integer
        Dim X_Pos_0 As Single
        Dim Y_Pos_0 As Single
        Dim Pen As System.Drawing.Pen
        Dim DrawBrush As System.Drawing.Brush
        Dim ErrBrush As System.Drawing.Brush
        Dim ErrColor As System.Drawing.Color
        Dim DispCnt As Integer
        Dim X_Pos_0_S As Single
        Dim Y_Pos_1_S As Long
        Dim Draw_Pos() As Point
        Dim DispStr As String
        Dim t As Single
        Dim ScrValue As Double
        Dim ScrTime As Single
        Dim TmpTime As Long
        Dim Y_scr As Integer
        Dim intTimers As Integer
        Dim XMarg As Integer
        Dim YMarg As Integer
        Dim X1 As Long
        Dim X2 As Long
        Dim Y1 As Integer
        Dim Y2 As Integer
        Dim Gtime_Rgn_Sta As System.Drawing.Rectangle
        Dim Gtime_Rgn_Spt As System.Drawing.Rectangle
        Try

            ' Series 0 (temperature) is the time reference for the shading and the count markers,
            ' so nothing is painted until its point array exists.
            If g_GD(0).GDI Is Nothing Then Exit Sub

            ' 描画の始まり
            Graph = AutoGraphicsBackgroundImage(picSource)
            Dim Fnt As System.Drawing.Font

            ' The font family name comes from the resource string "FONT" at size 8. It is disposed
            ' only at the end of the successful path.
            Fnt = New Font(rm.getString("FONT").ToString, 8)


            'グリッド用のペン
            Pen = New System.Drawing.Pen(Color.DarkGray)
            Pen.DashStyle = Drawing2D.DashStyle.Dot    'Style = vbDot

            '1メモリ
            '壁の動きタイプ（現状な壁（1、2、4、5）、動く壁（3））
            Dim objWallType As enmPGDATA_TYPE = CInt(g_PrgInit.PrgInit.lngType)

            '作成するメモリ数
            Dim MemoCnt As Integer = 3
            ' Three memory rows are always counted, and each enabled humidity, pressure or
            ' wall-temperature channel adds two. With humidity and pressure both on the count is
            ' 7, which is above 6, so the two-row layout is chosen.
            If g_PrgInit.PrgInit.lngHumi <> 0 Then
                MemoCnt += 2

            End If
            If g_PrgInit.PrgInit.lngPress <> 0 Then
                MemoCnt += 2
            End If
            If g_PrgInit.PrgInit.lngWallTemp <> 0 Then
                MemoCnt += 2
            End If

            '３以下なら１段で表記
            gc_sngGA_Top = CSng(IIf(6 < MemoCnt, 45, 25))
            ' This is a bitwise And of the two flags. With both set to 1 the result is 1, so the
            ' plot narrows to 680 to leave room for a second right-hand scale. Otherwise it stays
            ' 730.
            gc_sngGA_Width = CSng(IIf((g_PrgInit.PrgInit.lngPress And g_PrgInit.PrgInit.lngHumi) <> 0, 680, 730))
            ' Both layouts keep the plot bottom at the same y: 45+275 and 25+295 both give 320.
            ' The taller top margin only moves the upper edge down.
            gc_sngGA_Height = CSng(IIf(6 < MemoCnt, 275, 295))

            ' X1/Y1 and X2/Y2 start as the plot corners. X2/Y2 are later reused as the "previous
            ' point" while the series are drawn, and all four are reset afterwards.
            X1 = CLng(gc_sngGA_Left)
            X2 = CLng(gc_sngGA_Left + gc_sngGA_Width)
            Y1 = CInt(gc_sngGA_Top)
            Y2 = CInt(gc_sngGA_Top + gc_sngGA_Height)

            XMarg = 10
            YMarg = 10

            ' The box stays hidden while the background is rebuilt and is shown again once the
            ' grid is done, and again in the error handler.
            picSource.Visible = False

            '背景色を白にする
            Graph.Clear(Color.White)

            'タイマカウント用背景
            '壁張替有り
            Dim Cnt_Gtime_Rgn_Sta2 As Long = -1
            ' A value of -1 means no region start was recorded. Because -1 is left of the plot,
            ' the later in-range tests skip the count label for an absent region.
            Dim Cnt_Gtime_Rgn_Spt2 As Long = -1
            Dim Cnt_Rgn As Boolean = False

            '描画順
            Dim DrawSta As Integer
            Dim DrawEnd As Integer
            Dim DrawStep As Integer
            ' Series are drawn 0 to 3 for the humidity and pressure kinds, and 3 down to 0 for the
            ' other kinds, so temperature is painted last and lies on top for those kinds.
            If g_GEI.int_Kind = enmKind.kindHumi OrElse g_GEI.int_Kind = enmKind.kindPress Then
                DrawSta = 0
                DrawEnd = 3
                DrawStep = 1
            Else
                DrawSta = 3
                DrawEnd = 0
                DrawStep = -1
            End If

            If g_bleCntAreaPaintFlag = True Then
                ' A region is shaded only when its count is positive and lngCountSet is 0. Index 0
                ' is the lane before the wall change and index 1 the lane after it.
                If g_PgmData2.DataIdxInf.Count(0).lngCount > 0 AndAlso g_PgmData2.DataIdxInf.Count(0).lngCountSet = 0 Then
                    '壁張替前処理時間が０じゃないときのみ

                    '壁張替有り、”有りから”,"無しへ"の処理時間カウントを記録する
                    If g_PgmData2.DataIdxInf.Count(0).lngFrom > 0 Then
                        ' When lngFrom is past the first point, the shading starts one pixel after
                        ' the preceding point's x. If that point maps to 100 and lngTo maps to
                        ' 160, the rectangle starts at 101 and is 160-101+1 = 60 wide.
                        Cnt_Gtime_Rgn_Sta2 = GetGraphTime(g_GD(0).GDI(g_PgmData2.DataIdxInf.Count(0).lngFrom - 1).sngTime) + 1
                    Else
                        Cnt_Gtime_Rgn_Sta2 = GetGraphTime(g_GD(0).GDI(g_PgmData2.DataIdxInf.Count(0).lngFrom).sngTime)
                    End If
                    Dim intMove_R As Integer = CInt(GetGraphTime(g_GD(0).GDI(g_PgmData2.DataIdxInf.Count(0).lngTo).sngTime) - Cnt_Gtime_Rgn_Sta2 + 1)
                    ' The rectangle spans the full plot height. Parts that spill left or right of
                    ' the plot are painted over later by the white masking.
                    Gtime_Rgn_Sta = New Rectangle(CInt(Cnt_Gtime_Rgn_Sta2), CInt(gc_sngGA_Top), intMove_R, CInt(gc_sngGA_Height))
                    Graph.FillRectangle(Brushes.LightGray, Gtime_Rgn_Sta)

                    Cnt_Rgn = True

                End If
                If g_PgmData2.DataIdxInf.Count(1).lngCount > 0 AndAlso g_PgmData2.DataIdxInf.Count(1).lngCountSet = 0 Then
                    '壁張替後処理時間が０じゃないときのみ

                    '壁張替有り、”有りから”,"無しへ"の処理時間カウントを記録する
                    If g_PgmData2.DataIdxInf.Count(1).lngFrom > 0 Then
                        Cnt_Gtime_Rgn_Spt2 = GetGraphTime(g_GD(0).GDI(g_PgmData2.DataIdxInf.Count(1).lngFrom - 1).sngTime) + 1
                    Else
                        Cnt_Gtime_Rgn_Spt2 = GetGraphTime(g_GD(0).GDI(g_PgmData2.DataIdxInf.Count(1).lngFrom).sngTime)
                    End If
                    Dim intMove_R As Integer = CInt(GetGraphTime(g_GD(0).GDI(g_PgmData2.DataIdxInf.Count(1).lngTo).sngTime) - Cnt_Gtime_Rgn_Spt2 + 1)
                    Gtime_Rgn_Spt = New Rectangle(CInt(Cnt_Gtime_Rgn_Spt2), CInt(gc_sngGA_Top), intMove_R, CInt(gc_sngGA_Height))
                    Graph.FillRectangle(Brushes.LightGray, Gtime_Rgn_Spt)

                    Cnt_Rgn = True

                End If


                ' Both regions were built under the same conditions checked here, so both
                ' rectangles are filled. Their intersection is painted darker gray to show where
                ' the two count ranges overlap.
                If g_PgmData2.DataIdxInf.Count(0).lngCount > 0 And g_PgmData2.DataIdxInf.Count(1).lngCount > 0 And g_PgmData2.DataIdxInf.Count(0).lngCountSet = 0 And g_PgmData2.DataIdxInf.Count(1).lngCountSet = 0 Then

                    Dim dupRgn As Region = New Region(Gtime_Rgn_Sta)
                    dupRgn.Intersect(Gtime_Rgn_Spt)
                    Graph.FillRegion(Brushes.Gray, dupRgn)
                    dupRgn.Dispose()

                    '前・後の処理時間が０以上となった場合

                End If

            End If


            Dim ScrPosition As Single
            Dim i As Integer

            '日付
            For DrawX = 0 To CInt(gc_sngGA_Width) Step CInt(gc_sngGA_Width / XMarg)
                X_Pos_0_S = X1 + DrawX
                'グリッド曲線
                Graph.DrawLine(Pen, X_Pos_0_S, Y1, X_Pos_0_S, Y2)
            Next

            '単位スケール
            For DrawY = 0 To CInt(gc_sngGA_Height) Step CInt(gc_sngGA_Height / YMarg)
                Y_Pos_1_S = Y1 + DrawY
                'グリッド曲線
                Graph.DrawLine(Pen, X1, Y_Pos_1_S, X2, Y_Pos_1_S)
            Next

            ' Only the local dotted grid pen is disposed here. From now on the Pen variable points
            ' at the shared series pens g_objTempPen and the others, whose color, width and dash
            ' style are changed in place.
            Pen.Dispose()

            picSource.Visible = True


            '温度、湿度、圧力、壁温度のグラフ
            '温度のグラフ
            '湿度、圧力がある場合は開始点を取得
            '既に終了点を取得している場合は、取得している終了点で開始点を修正する
            ReDim Draw_Pos(0)
            ' Draw_Pos starts as a one-element array and is passed to EditLIne for every segment.
            ' It is redimensioned again for the frame.
            For DrawItem = DrawSta To DrawEnd Step DrawStep
                'グラフの描画
                If DrawItem = 1 Then
                    ' Temperature (item 0) is always drawn. Humidity, pressure and wall
                    ' temperature are skipped unless their flag is exactly 1.
                    If g_PrgInit.PrgInit.lngHumi = 1 Then
                    Else
                        Continue For
                    End If
                ElseIf DrawItem = 2 Then
                    If g_PrgInit.PrgInit.lngPress = 1 Then
                    Else
                        Continue For
                    End If
                ElseIf DrawItem = 3 Then
                    If g_PrgInit.PrgInit.lngWallTemp = 1 Then
                    Else
                        Continue For
                    End If
                End If
                If g_GD(DrawItem).intCnt >= 0 Then
                    'グラフの描画
                    For DispCnt = 0 To g_GD(DrawItem).intCnt

                        ' Each point picks its pen and brushes from the series index. The editing
                        ' kind's own series gets the strong color, and the others get a pale
                        ' variant. The Err colors mark points flagged bleNot.
                        With g_GD(DrawItem).GDI(DispCnt)
                            If DrawItem = 0 Then
                                Pen = g_objTempPen
                                'サンプルコード？
                                If g_GEI.int_Kind = enmKind.kindTemp Then
                                    ' A temperature point is drawn orange or moccasin only when
                                    ' both the point's intSample and the program's lngSample are
                                    ' 1.
                                    If .intSample = 1 AndAlso g_PrgInit.PrgInit.lngSample = 1 Then
                                        Pen.Color = Color.Orange
                                        DrawBrush = Brushes.Orange
                                    Else
                                        Pen.Color = Color.Red
                                        DrawBrush = Brushes.Red
                                    End If
                                Else
                                    If .intSample = 1 AndAlso g_PrgInit.PrgInit.lngSample = 1 Then
                                        Pen.Color = Color.Moccasin
                                        DrawBrush = Brushes.Moccasin
                                    Else
                                        Pen.Color = Color.LightCoral
                                        DrawBrush = Brushes.LightCoral
                                    End If
                                End If

                                ErrBrush = Brushes.DarkRed
                                ErrColor = Color.DarkRed

                            ElseIf DrawItem = 1 Then
                                Pen = g_objHumiPen
                                If g_GEI.int_Kind = enmKind.kindHumi Then
                                    Pen.Color = Color.Blue
                                    DrawBrush = Brushes.Blue
                                Else
                                    Pen.Color = Color.LightBlue
                                    DrawBrush = Brushes.LightBlue
                                End If

                                ErrBrush = Brushes.Purple
                                ErrColor = Color.Purple

                            ElseIf DrawItem = 2 Then
                                Pen = g_objPressPen
                                If g_GEI.int_Kind = enmKind.kindPress Then
                                    Pen.Color = Color.LimeGreen
                                    DrawBrush = Brushes.LimeGreen
                                Else
                                    Pen.Color = Color.PaleGreen
                                    DrawBrush = Brushes.PaleGreen
                                End If
                                ErrBrush = Brushes.DarkGreen
                                ErrColor = Color.DarkGreen

                            Else
                                Pen = g_objWallTempPen
                                If g_GEI.int_Kind = enmKind.kindWallTemp Then
                                    Pen.Color = Color.Chocolate
                                    DrawBrush = Brushes.Chocolate
                                Else
                                    Pen.Color = Color.Tan
                                    DrawBrush = Brushes.Tan
                                End If
                                ErrBrush = Brushes.SaddleBrown
                                ErrColor = Color.SaddleBrown

                            End If
                            ' The shared pens are reset to width 2 and solid on every point,
                            ' because a previous bleNot segment may have left them dotted.
                            Pen.Width = 2
                            Pen.DashStyle = Drawing2D.DashStyle.Solid

                            '座標位置の算出
                            X_Pos_0 = GetGraphTime(.sngTime)
                            Y_Pos_0 = GetGraphData(.sngData, DrawItem)

                            ' The first point's y is replaced by the start value typed in the form
                            ' when the second point's bleNot is False and that series' start-info
                            ' flag equals 2. Otherwise the stored value is used.
                            If DispCnt = 0 Then
                                Dim DispCntPos As Single
                                DispCntPos = DispCnt
                                If DrawItem = 0 And g_GD(DrawItem).GDI(DispCntPos + 1).bleNot = False And g_PgmData2.DataIdxInf.lngStartInfTemp = 2 Then
                                    Y_Pos_0 = GetGraphData(CSng(FrmEditCustom.NUD_StartTemp.Value), DrawItem)
                                ElseIf DrawItem = 1 And g_GD(DrawItem).GDI(DispCntPos + 1).bleNot = False And g_PgmData2.DataIdxInf.lngStartInfHumi = 2 Then
                                    Y_Pos_0 = GetGraphData(CSng(FrmEditCustom.NUD_StartHumi.Value), DrawItem)
                                ElseIf DrawItem = 2 And g_GD(DrawItem).GDI(DispCntPos + 1).bleNot = False And g_PgmData2.DataIdxInf.lngStartInfPress = 2 Then
                                    Y_Pos_0 = GetGraphData(CSng(FrmEditCustom.NUD_StartPress.Value), DrawItem)
                                ElseIf DrawItem = 3 And g_GD(DrawItem).GDI(DispCntPos + 1).bleNot = False And g_PgmData2.DataIdxInf.lngStartInfWallTemp = 2 Then
                                    Y_Pos_0 = GetGraphData(CSng(FrmEditCustom.NUD_StartWallTemp.Value), DrawItem)
                                End If
                            End If
                            '点の表示

                            If (DispCnt > 0 AndAlso .bleNot = False) OrElse (DispCnt = 0 AndAlso .bleNot = True) Then
                                Graph.FillEllipse(DrawBrush, CSng(X_Pos_0 - 3), CSng(Y_Pos_0 - 3), 6, 6)
                            ElseIf .bleNot = True Then '通過タイマ
                                Graph.FillEllipse(ErrBrush, CSng(X_Pos_0 - 5), CSng(Y_Pos_0 - 5), 10, 10)
                            End If
                            '線の表示
                            If .bleNot = True Then
                                ' No segment is drawn for the first point. X2/Y2 still hold the
                                ' previous series' last point or the frame corner at that stage.
                                If DispCnt > 0 Then
                                    ' EditLIne receives the previous point (X2,Y2) and the current
                                    ' point and decides, through its return value, whether
                                    ' Draw_Pos is drawn. Segments into a bleNot point are dotted
                                    ' in the error color, with both flags passed as True.
                                    If EditLIne(X2, Y2, CInt(X_Pos_0), CInt(Y_Pos_0), True, True, Draw_Pos) = True Then
                                        Pen.DashStyle = Drawing2D.DashStyle.Dot
                                        Pen.Color = ErrColor
                                        Graph.DrawLines(Pen, Draw_Pos)
                                    End If
                                End If

                            Else
                                If DispCnt > 0 Then
                                    ' For normal points the point's bleIncl flag is passed
                                    ' through. The line uses the series pen as set above.
                                    If EditLIne(X2, Y2, CInt(X_Pos_0), CInt(Y_Pos_0), .bleIncl, False, Draw_Pos) = True Then

                                        Graph.DrawLines(Pen, Draw_Pos)

                                    End If
                                End If

                            End If


                            '最後に描画する
                            '描画場所の復旧とする

                            If DrawItem = 0 Then
                                ' The shared pen's color is restored to the series' base color, so
                                ' the pen is not left in a pale, sample or error color after this
                                ' point.
                                Pen.Color = Color.Red
                            ElseIf DrawItem = 2 Then
                                Pen.Color = Color.LimeGreen
                            ElseIf DrawItem = 1 Then
                                Pen.Color = Color.Blue
                            Else
                                Pen.Color = Color.Chocolate
                            End If

                            ' The current point becomes the start of the next segment.
                            X2 = CInt(X_Pos_0)
                            Y2 = CInt(Y_Pos_0)


                        End With

                    Next

                End If
            Next

            '画面ｸﾘｱ用の処理に戻す
            X1 = CLng(gc_sngGA_Left)
            ' The frame corners are restored, because the series loop used X2/Y2 as the previous
            ' point.
            X2 = CLng((gc_sngGA_Left + gc_sngGA_Width))
            Y1 = CInt(gc_sngGA_Top)
            Y2 = CInt((gc_sngGA_Top + gc_sngGA_Height))

            '外郭部の消去
            With picSource
                ' The four white fills erase anything drawn outside the plot rectangle, such as
                ' shading or lines past the edges. They must run after the series and before the
                ' frame and text. The top fill stops 15 pixels above the plot.
                Graph.FillRectangle(Brushes.White, 0, 0, .Width, Y1 - 15)

                Graph.FillRectangle(Brushes.White, 0, Y2, .Width, .Height)

                Graph.FillRectangle(Brushes.White, 0, 0, X1, .Height)

                Graph.FillRectangle(Brushes.White, X2, 0, .Width, .Height)

            End With

            '枠の描画
            ReDim Draw_Pos(3)
            Draw_Pos(0).X = CInt(X1)
            Draw_Pos(0).Y = CInt(Y1)
            Draw_Pos(1).X = CInt(X1)
            Draw_Pos(1).Y = CInt(Y2)
            Draw_Pos(2).X = CInt(X2)
            Draw_Pos(2).Y = CInt(Y2)
            Draw_Pos(3).X = CInt(X2)
            Draw_Pos(3).Y = CInt(Y1)

            Graph.DrawLines(Pens.Black, Draw_Pos)


            '温度目盛
            Graph.DrawString(CStr(rm.getString("TEMP")), Fnt, Brushes.Black, 5, Y1 + 10)
            Graph.DrawString("[" & CStr(rm.getString("ONDO")) & "]", Fnt, Brushes.Black, 5, Y1 + 25)

            '湿度
            If g_PrgInit.PrgInit.lngHumi = 1 Then
                Graph.DrawString(CStr(rm.getString("HUMI")), Fnt, Brushes.Black, X2 + 5, Y1 + 10)
                Graph.DrawString("[" & CStr(rm.getString("PRH")) & "]", Fnt, Brushes.Black, X2 + 5, Y1 + 25)
            End If
            '圧力
            If g_PrgInit.PrgInit.lngPress = 1 Then

                ' With humidity also on, the pressure scale moves 50 pixels right. A short tick
                ' and a vertical divider are drawn at X_Pos_0_S+50, which equals X2+50 in the
                ' 680-wide layout.
                If g_PrgInit.PrgInit.lngHumi <> 0 Then
                    Graph.DrawLine(Pens.Black, X_Pos_0_S + 40, Y2, X_Pos_0_S + 50, Y2)

                    Graph.DrawLine(Pens.Black, X_Pos_0_S + 50, Y1, X_Pos_0_S + 50, Y2)

                    '湿度がある場合は１段下げる
                    Graph.DrawString(CStr(rm.getString("PRESS")), Fnt, Brushes.Black, X2 + 55, Y1 + 10)

                    Graph.DrawString("[" & CStr(rm.getString("KPA")) & "]", Fnt, Brushes.Black, X2 + 55, Y1 + 25)
                Else
                    Graph.DrawString(CStr(rm.getString("PRESS")), Fnt, Brushes.Black, X2 + 5, Y1 + 10)
                    Graph.DrawString("[" & CStr(rm.getString("KPA")) & "]", Fnt, Brushes.Black, X2 + 5, Y1 + 25)
                End If
            End If


            '単位
            For Y_scr = 0 To CInt(100) Step 20
                ScrPosition = Y1 + gc_sngGA_Height * (Y_scr / 100) - 7
                ScrValue = (g_GEI.GJTemp.sng_Min + (g_GEI.GJTemp.sng_Scr * ((100 - Y_scr) / 100)))
                DispStr = ScrValue.ToString("#0.0")
                Graph.DrawString(DispStr, Fnt, Brushes.Black, 17, ScrPosition)
                '湿度
                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    ScrValue = (g_GEI.GJHumi.sng_Min + (g_GEI.GJHumi.sng_Scr * ((100 - Y_scr) / 100)))
                    DispStr = ScrValue.ToString("#0.0")
                    Graph.DrawString(DispStr, Fnt, Brushes.Black, X2, ScrPosition)
                End If
                If g_PrgInit.PrgInit.lngPress = 1 Then
                    ScrValue = (g_GEI.GJPress.sng_Min + (g_GEI.GJPress.sng_Scr * ((100 - Y_scr) / 100)))
                    DispStr = ScrValue.ToString("#0.0")
                    ' Under Option Strict Off the comparison (lngHumi = 1) becomes -1 when True
                    ' and 0 when False. The And therefore gives lngPress when humidity is 1, which
                    ' moves the pressure numbers to X2+50, and gives 0 otherwise.
                    If (g_PrgInit.PrgInit.lngPress And (g_PrgInit.PrgInit.lngHumi = 1)) <> 0 Then
                        Graph.DrawString(DispStr, Fnt, Brushes.Black, X2 + 50, ScrPosition)
                    Else
                        Graph.DrawString(DispStr, Fnt, Brushes.Black, X2, ScrPosition)
                    End If

                End If

            Next Y_scr

            '区分間隔（20刻み）
            For t = 0 To 100 Step CSng((100 / XMarg) * 2)

                ScrPosition = X1 + (gc_sngGA_Width * (t / 100)) - 15
                ' ScrTime is in seconds. Hours come from integer division by 3600, and minutes
                ' from the remainder divided by 60. For 5400 seconds the two rows read "1" hour
                ' and "30" minutes.
                ScrTime = g_GEI.GJTime.sng_Min + (g_GEI.GJTime.sng_Scr * (t / 100))

                TmpTime = CLng(ScrTime) \ 3600
                DispStr = TmpTime.ToString("0") & " " & CStr(rm.getString("HOUR"))

                Graph.DrawString(DispStr, Fnt, Brushes.Black, ScrPosition, Y2 + 3)

                TmpTime = CLng(ScrTime Mod 3600) \ 60
                '分２ケタ対応とする・・・
                DispStr = "  " & TmpTime.ToString("0") & " " & CStr(rm.getString("MIN"))

                Graph.DrawString(DispStr, Fnt, Brushes.Black, ScrPosition, Y2 + 15)

            Next


            picSource.Visible = True

            '倍率表示
            With FrmEditCustom
                '温度(KＡRA・ON)
                .Lab_GE_TempH.Text = g_GEI.GJTemp.sng_Min.ToString("#0") & " " & rm.getString("KARA") & " " & g_GEI.GJTemp.sng_Max.ToString("#0")
                '湿度(HUMI場合)
                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    .Lab_GE_HumiH_H.Enabled = True
                    .Lab_GE_HumiH.Text = g_GEI.GJHumi.sng_Min.ToString("#0") & " " & rm.getString("KARA") & " " & g_GEI.GJHumi.sng_Max.ToString("#0")
                Else
                    .Lab_GE_HumiH_H.Enabled = False
                    .Lab_GE_HumiH.Text = ""
                End If
                '圧力(PRESS場合)
                If g_PrgInit.PrgInit.lngPress = 1 Then
                    .Lab_GE_PressH_T.Enabled = True
                    .Lab_GE_PressH.Text = g_GEI.GJPress.sng_Min.ToString("#0") & " " & rm.getString("KARA") & " " & g_GEI.GJPress.sng_Max.ToString("#0")
                Else
                    .Lab_GE_PressH_T.Enabled = False
                    .Lab_GE_PressH.Text = ""
                End If
                '全体時間
                If g_GD(0).intCnt > -1 Then
                    ' The total time is the time of the last temperature point. Hours use
                    ' thousands grouping, and minutes are zero-padded. For 3725 seconds it reads 1
                    ' hour 02 min, and when pressure is on it adds 05 sec.
                    ScrTime = g_GD(0).GDI(g_GD(0).intCnt).sngTime
                    .txt_SumTimeG.Text = (CLng(ScrTime) \ 3600).ToString("##,##0") & " " & CStr(rm.getString("HOUR")) & " " &
                        (CLng(ScrTime Mod 3600) \ 60).ToString("00") & " " & CStr(rm.getString("MIN"))

                    If g_PrgInit.PrgInit.lngPress = 1 Then
                        '圧力
                        .txt_SumTimeG.Text = .txt_SumTimeG.Text & " " & (ScrTime Mod 3600 Mod 60).ToString("00") & " " & CStr(rm.getString("SEC"))
                    End If
                Else
                    .txt_SumTimeG.Text = CStr(rm.getString("NAS"))
                End If
                'スクロール表示時間
                ScrTime = g_GEI.GJTime.sng_Scr
                ' Only whole hours of the scroll span are shown. Any minutes are dropped by the
                ' integer division.
                .Lab_GE_ScrTime.Text = (CLng(ScrTime) \ 3600).ToString("#,##0") & " " & CStr(rm.getString("HOUR"))

                '目盛
                '1目盛幅
                '温度
                .Lab_GE_TempGrid.Text = g_GEI.GJTemp.sng_Grid.ToString("#0") & " " & CStr(rm.getString("ONDO")) & CStr(rm.getString("GRID"))
                'HUMI
                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    .Lab_GE_HumiGrid_T.Enabled = True
                    .Lab_GE_HumiGrid.Text = g_GEI.GJHumi.sng_Grid.ToString("#0") & " " & CStr(rm.getString("PRH")) & CStr(rm.getString("GRID"))
                Else
                    .Lab_GE_HumiGrid_T.Enabled = False
                    .Lab_GE_HumiGrid.Text = ""
                End If
                'press
                If g_PrgInit.PrgInit.lngPress = 1 Then
                    .Lab_GE_PressGrid_T.Enabled = True
                    .Lab_GE_PressGrid.Text = g_GEI.GJPress.sng_Grid.ToString("#0") & " " & CStr(rm.getString("KPA")) & CStr(rm.getString("GRID"))
                Else
                    .Lab_GE_PressGrid_T.Enabled = False
                    .Lab_GE_PressGrid.Text = ""
                End If
                ' The time grid step is held in seconds and shown as whole minutes.
                .Lab_GE_TimeGrid.Text = (CLng(g_GEI.GJTime.sng_Grid) \ 60).ToString("#0") & " " & CStr(rm.getString("MIN")) & CStr(rm.getString("GRID"))


                Dim DefFont As Font
                Dim tmpValue As Single


                DefFont = Fnt

                '温度目盛の幅
                tmpValue = Graph.MeasureString(CStr(999), DefFont, CInt(gc_sngGA_Width)).Width
                X1 = CLng(X1 - tmpValue)
                X2 = CLng(X2 + tmpValue)

                Dim v_width As Single
                Dim v_CntWidth1 As Single
                Dim gc_pg_cnt(2) As String
                ' The widths of the two count numbers are measured so that each number can be
                ' centred on its region's start. The same widths also set where the first marker
                ' in each lane may begin.
                v_width = Graph.MeasureString(CStr(g_PgmData2.DataIdxInf.Count(0).lngCount), DefFont, CInt(gc_sngGA_Width)).Width
                v_CntWidth1 = Graph.MeasureString(CStr(g_PgmData2.DataIdxInf.Count(1).lngCount), DefFont, CInt(gc_sngGA_Width)).Width

                gc_pg_cnt(0) = ""
                gc_pg_cnt(1) = CStr(rm.GetString("PG_CNT1"))
                gc_pg_cnt(2) = CStr(rm.GetString("PG_CNT2"))
                '前提条件　ひとつの前後タイマがあればプログラム間のタイマは存在する
                Dim ConstMemberPosition As Single
                ' Count lanes are drawn only if at least one region was shaded above. The lanes
                ' sit 30 pixels below the plot and are 12 pixels apart.
                If Cnt_Rgn = True Then
                    ConstMemberPosition = Y2 + 30
                    '壁張替用の文字表示
                    Dim chk4strsize As Single = Graph.MeasureString(CStr(2) & "(" & CStr(rm.GetString("PG_CNT4")) & ")", DefFont, 1024).Width

                    '文字表示
                    For DrawItem = 1 To 2
                        Graph.DrawString(gc_pg_cnt(DrawItem) & "(" & CStr(rm.GetString("PG_CNT4")) & ")", Fnt, Brushes.Black, X1 - chk4strsize, ConstMemberPosition + (12 * (DrawItem - 1)))

                        '横線
                        Graph.DrawLine(Pens.Black, X1, ConstMemberPosition + (12 * (DrawItem - 1)), X2, ConstMemberPosition + (12 * (DrawItem - 1)))

                    Next
                    ' After the For loop DrawItem is 3. Subtracting 1 gives 2, so the closing rule
                    ' lies at Y2+30+24, and the side lines run 24 pixels down from the first lane.
                    DrawItem -= 1
                    Graph.DrawLine(Pens.Black, X1, ConstMemberPosition + (12 * DrawItem), X2, ConstMemberPosition + (12 * DrawItem))
                    Graph.DrawLine(Pens.Black, X1, ConstMemberPosition, X1, ConstMemberPosition + (12 * DrawItem))
                    Graph.DrawLine(Pens.Black, X2, ConstMemberPosition, X2, ConstMemberPosition + (12 * DrawItem))

                    '文字表示

                    If Cnt_Gtime_Rgn_Sta2 >= gc_sngGA_Left AndAlso Cnt_Gtime_Rgn_Sta2 <= gc_sngGA_Left + gc_sngGA_Width Then
                        Graph.DrawString(CStr(g_PgmData2.DataIdxInf.Count(0).lngCount), Fnt, Brushes.Black, Cnt_Gtime_Rgn_Sta2 - CLng(v_width) \ 2, CInt(ConstMemberPosition))

                    End If
                    If Cnt_Gtime_Rgn_Spt2 >= gc_sngGA_Left AndAlso Cnt_Gtime_Rgn_Spt2 <= gc_sngGA_Left + gc_sngGA_Width Then
                        Graph.DrawString(CStr(g_PgmData2.DataIdxInf.Count(1).lngCount), Fnt, Brushes.Black, Cnt_Gtime_Rgn_Spt2 - CLng(v_CntWidth1) \ 2, CInt(ConstMemberPosition) + 12)

                    End If

                    Dim intMove_R, intsta_r As Integer

                    Dim strwidthal As Single = Graph.MeasureString(CStr(rm.GetString("GR_CNT_STR")), DefFont, CInt(gc_sngGA_Width)).Width
                    Dim strwidtheal As Single = Graph.MeasureString(CStr(rm.GetString("GR_CNT_STREND")), DefFont, CInt(gc_sngGA_Width)).Width

                    '    タイマ表記
                    '    壁張替有り、”有りから”,"無しへ"の処理時間カウントを記録する
                    For intTimers = 0 To 1
                        If g_PgmData2.DataIdxInf.Count(intTimers).lngCount > 0 AndAlso g_PgmData2.DataIdxInf.Count(intTimers).lngCountSet = 0 Then

                            If intTimers = 0 Then
                                ' intsta_r is the leftmost x the next marker may use. It begins
                                ' just past the centred count number.
                                intsta_r = CInt(Cnt_Gtime_Rgn_Sta2 + (v_width \ 2) + 1)
                                ScrPosition = ConstMemberPosition
                            Else
                                intsta_r = CInt(Cnt_Gtime_Rgn_Spt2 + (v_CntWidth1 \ 2) + 1)
                                ScrPosition = ConstMemberPosition + 12
                            End If
                            ' When lngFrom is 0 the first marker index is 1. Otherwise markers
                            ' start at lngFrom, one point after the point used as the shading's
                            ' left edge.
                            If g_PgmData2.DataIdxInf.Count(intTimers).lngFrom > 0 Then
                                i = CInt(g_PgmData2.DataIdxInf.Count(intTimers).lngFrom)
                            Else
                                i = CInt(g_PgmData2.DataIdxInf.Count(intTimers).lngFrom + 1)
                            End If
                            For i = i To CInt(g_PgmData2.DataIdxInf.Count(intTimers).lngTo)
                                Dim strcnt As String
                                ' The last index in the range gets the GR_CNT_STREND text, and
                                ' every other index gets GR_CNT_STR. t is reused to hold the
                                ' measured width of the chosen text.
                                If i = CInt(g_PgmData2.DataIdxInf.Count(intTimers).lngTo) Then
                                    t = strwidtheal
                                    strcnt = CStr(rm.GetString("GR_CNT_STREND"))
                                Else
                                    t = strwidthal
                                    strcnt = CStr(rm.GetString("GR_CNT_STR"))
                                End If

                                ' Each marker is centred on its point's x. It is drawn only if it
                                ' lies within the plot's horizontal range and does not start
                                ' before intsta_r. For a 20-pixel marker at x=300 it is drawn at
                                ' 290.
                                intMove_R = CInt(GetGraphTime(g_GD(0).GDI(i).sngTime) - ((t \ 2)))
                                If intMove_R >= gc_sngGA_Left AndAlso intMove_R <= gc_sngGA_Left + gc_sngGA_Width AndAlso intMove_R >= intsta_r Then
                                    Graph.DrawString(strcnt, Fnt, Brushes.Black, intMove_R, ScrPosition)
                                End If
                                ' The limit moves past this marker's right edge even when the
                                ' marker was skipped. With the example above the next marker must
                                ' start at 311 or later, which keeps crowded markers from
                                ' overlapping.
                                intsta_r = CInt(GetGraphTime(g_GD(0).GDI(i).sngTime) + (t \ 2) + 1)
                            Next

                        End If
                    Next
                End If

                '最後に描画する
                '描画場所の復旧とする
                Graph = AutoGraphics(picSource)

                '背景色のクリア
                Graph.Clear(Color.Transparent)
                ' All of the drawing above went to the surface returned by
                ' AutoGraphicsBackgroundImage. This separate AutoGraphics surface is cleared to
                ' Transparent before the box is refreshed and DrawExplanatoryAll paints onto it.
                picSource.Refresh()

                Call DrawExplanatoryAll(picSource)

                Fnt.Dispose()

            End With
        Catch ex As Exception
            ' Any exception stops the painting where it occurred. The box is made visible again so
            ' it is not left hidden, and the message is shown.
            picSource.Visible = True
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

End Module
End Namespace
