' Draws the program-editing graph into a PictureBox and fills the form's summary labels with the
' current scales, ranges and total time. GE_PaintStab first draws on the surface from
' AutoGraphicsBackgroundImage, in this order: grey sampling areas, a dotted grid, the series
' curves from g_GD, white margins, the frame, axis titles and scale numbers. It then writes range,
' grid and time text into FrmEditTri labels. If a sampling area was painted, it adds a two-row
' count band under the time axis. Finally it clears the surface from AutoGraphics to transparent
' and calls DrawExplanatoryAll. Data comes from shared state: g_GD holds the points, g_GEI the
' axis scales and edited kind, g_PgmData3 the sampling index ranges, and g_PrgInit the humidity,
' pressure, sample and seconds switches.
Imports System.Drawing.Drawing2D

Namespace EditTri
Partial Module Mdl_GraphEditTri
    ''' <summary>
    ''' 恒温槽編集画面-グラフの書き込み
    ''' </summary>
    ''' <param name="picSource"></param>
    Public Sub GE_PaintStab(ByVal picSource As PictureBox)
        Dim i, j, k As Integer
        Dim g_I As Single
        Dim objGraphic As Graphics
        Dim objFont As Font
        Dim objLineMiniPen As System.Drawing.Pen
        Dim objLinePen As System.Drawing.Pen
        Dim objBrush As Brush
        Dim sgn_PointX, sgn_PointY As Single
        Dim lng_Point_X_S, lng_Point_X_E As Long
        Dim int_Point_Y_S, int_Point_Y As Integer
        Dim objPoint() As Point
        Dim str_Work As String
        Dim dbl_Value As Double
        Dim j_S, j_E, k_S As Integer
        Dim lng_LeftXAX1, lng_RightXAX1 As Long
        Dim objRegion As Region
        ' Set only when a sampling rectangle is actually filled; it later decides whether the
        ' count band below the time axis is drawn at all.
        Dim bln_G3CntAreaPaint As Boolean = False
        Dim intW1, intW2 As Integer
        Dim rctLeftSideAX1 As Rectangle
        Dim rctRightSideAX1 As Rectangle
        ' Number of main grid divisions on each axis; they set both the grid step and the
        ' time-label step.
        Dim sng_左軸メインコマ数 As Integer
        Dim sng_下軸メインコマ数 As Integer

        Try
            With g_GD(0)
                ' Series 0 drives the sampling areas and the total time, so nothing is drawn
                ' without it; the Finally block still runs, but the font, pen and region are still
                ' Nothing and are skipped.
                If .GDI Is Nothing Then Exit Sub
            End With

            objGraphic = AutoGraphicsBackgroundImage(picSource)

            objFont = New Font(rm.getString("FONT").ToString, 8.0F)
            objLineMiniPen = New System.Drawing.Pen(System.Drawing.Color.DarkGray)
            objLineMiniPen.DashStyle = Drawing2D.DashStyle.Dot

            ' The plot area spans x 50 to 800 and y 20 to 320, which is 750 by 300 pixels. The
            ' series loop reuses these variables as the previous point's position, which is why
            ' they are set again after it.
            lng_Point_X_S = 50 '横軸の開始位置
            lng_Point_X_E = 800 '横軸の終了位置
            int_Point_Y_S = 20 '縦軸の開始位置
            int_Point_Y = 320  '縦軸の終了位置
            ' -1 means no sampling area has been placed; both values are also used later to
            ' position the count numbers and the first marker text.
            lng_LeftXAX1 = -1
            lng_RightXAX1 = -1
            bln_G3CntAreaPaint = False

            sng_左軸メインコマ数 = 10
            sng_下軸メインコマ数 = 10

            ' The box stays hidden while the image is rebuilt and is shown again after the time
            ' labels, or in the Catch block if drawing fails.
            picSource.Visible = False
            objGraphic.Clear(Color.White)

            'グラフ範囲
            Select Case g_GEI.int_Kind
                ' Sets the drawing order of the series. For a humidity or pressure edit, k runs
                ' upward from kindTemp to kindPress. Otherwise it runs downward, so the
                ' temperature curve is drawn last and lies on top of the others.
                Case enmKind.kindHumi, enmKind.kindPress
                    j_S = enmKind.kindTemp
                    j_E = enmKind.kindPress
                    k_S = 1
                Case Else
                    j_S = enmKind.kindPress
                    j_E = enmKind.kindTemp
                    k_S = -1
            End Select

            'サンプリング領域のグレー色塗り潰し()
            If g_bleCntAreaPaintFlag = True Then
                ' A sampling area is shaded only when set 0 has a positive count and lngCountSet
                ' is 0.
                If g_PgmData3.DataIdxInf.Count(0).lngCount > 0 Then
                    If g_PgmData3.DataIdxInf.Count(0).lngCountSet = 0 Then
                        If g_PgmData3.DataIdxInf.Count(0).lngFrom > 0 Then
                            '開始ポインタが1以上の場合、開始時間は1つ前の時間＋1秒(前のサンプリングの終了時間+1秒から、今回のサンプリング開始)
                            lng_LeftXAX1 = GetGraphTime(g_GD(0).GDI(g_PgmData3.DataIdxInf.Count(0).lngFrom - 1).sngTime) + 1
                        Else
                            '開始ポインタが0または負の場合、開始時間は今回時間の開始値。
                            lng_LeftXAX1 = GetGraphTime(g_GD(0).GDI(g_PgmData3.DataIdxInf.Count(0).lngFrom).sngTime)
                        End If
                        ' The width includes both end pixels. For example, if the previous point
                        ' maps to x=120 and the lngTo point maps to x=200, the left edge is 121
                        ' and the width is 80, so the fill covers pixels 121 through 200.
                        intW1 = CInt(GetGraphTime(g_GD(0).GDI(g_PgmData3.DataIdxInf.Count(0).lngTo).sngTime) - lng_LeftXAX1 + 1)
                        ' The rectangle always spans the full plot height, from y 20 to 320;
                        ' anything beyond the plot's left or right edge is covered later by the
                        ' white margins.
                        rctLeftSideAX1 = New Rectangle(CInt(lng_LeftXAX1), 20, intW1, 300)
                        objGraphic.FillRectangle(Brushes.LightGray, rctLeftSideAX1)
                        bln_G3CntAreaPaint = True
                    End If
                End If
                ' Same placement rule as set 0, applied to set 1; the result goes into the
                ' right-hand rectangle.
                If g_PgmData3.DataIdxInf.Count(1).lngCount > 0 Then
                    If g_PgmData3.DataIdxInf.Count(1).lngCountSet = 0 Then
                        If g_PgmData3.DataIdxInf.Count(1).lngFrom > 0 Then '開始ポインタが1以上の場合、開始時間は1つ前の時間＋1秒()
                            lng_RightXAX1 = GetGraphTime(g_GD(0).GDI(g_PgmData3.DataIdxInf.Count(1).lngFrom - 1).sngTime) + 1
                        Else
                            lng_RightXAX1 = GetGraphTime(g_GD(0).GDI(g_PgmData3.DataIdxInf.Count(1).lngFrom).sngTime)
                        End If
                        intW2 = CInt(GetGraphTime(g_GD(0).GDI(g_PgmData3.DataIdxInf.Count(1).lngTo).sngTime) - lng_RightXAX1 + 1)
                        rctRightSideAX1 = New Rectangle(CInt(lng_RightXAX1), 20, intW2, 300)
                        objGraphic.FillRectangle(Brushes.LightGray, rctRightSideAX1)
                        bln_G3CntAreaPaint = True
                    End If
                End If
                '2つの領域が重なっている場合は、重なっている箇所のみ色を変える
                If (g_PgmData3.DataIdxInf.Count(0).lngCount > 0) And (g_PgmData3.DataIdxInf.Count(1).lngCount > 0) Then
                    ' Where both areas are shaded, their intersection is refilled in a darker
                    ' grey. If the rectangles do not overlap, the region is empty and nothing
                    ' changes.
                    If (g_PgmData3.DataIdxInf.Count(0).lngCountSet = 0) And (g_PgmData3.DataIdxInf.Count(1).lngCountSet = 0) Then
                        objRegion = New Region(rctLeftSideAX1)
                        objRegion.Intersect(rctRightSideAX1)
                        objGraphic.FillRegion(Brushes.Gray, objRegion)
                    End If
                End If
            End If

            '格子書き込み (グラフの当たりを小さく描く)

            Dim int_Scale_X1 As Single
            Dim arrString() As String

            ' The vertical grid step is the graph width divided by the number of divisions,
            ' rounded by CInt for the loop. The 0 to 750 bound matches the plot span from 50 to
            ' 800.
            int_Scale_X1 = gc_sngGA_Width / sng_左軸メインコマ数

            For i = 0 To 750 Step CInt(int_Scale_X1)
                sgn_PointX = lng_Point_X_S + i
                objGraphic.DrawLine(objLineMiniPen, sgn_PointX, int_Point_Y_S, sgn_PointX, int_Point_Y)
            Next i

            Dim int_Scale_Y1 As Single

            ' Horizontal grid lines use the same scheme over the 300-pixel plot height.
            int_Scale_Y1 = gc_sngGA_Height / sng_下軸メインコマ数
            For i = 0 To 300 Step CInt(int_Scale_Y1)
                sgn_PointY = int_Point_Y_S + i
                objGraphic.DrawLine(objLineMiniPen, lng_Point_X_S, sgn_PointY, lng_Point_X_E, sgn_PointY)
            Next i

            ' objPoint is handed to EditLIne for each segment, and the points drawn by DrawLines
            ' are read back from it.
            ReDim objPoint(0)
            For k = j_S To j_E Step k_S
                ' Humidity (k=1) and pressure (k=2) curves are skipped unless enabled in
                ' g_PrgInit; the GoTo jumps to the label just before Next k.
                If k = 1 Then
                    If g_PrgInit.PrgInit.lngHumi <> 1 Then
                        GoTo WORK_NEXT4
                    End If
                End If
                If k = 2 Then
                    If g_PrgInit.PrgInit.lngPress <> 1 Then
                        GoTo WORK_NEXT4
                    End If
                End If

                ' An intCnt of -1 marks an empty series.
                If g_GD(k).intCnt > -1 Then
                    For j = 0 To g_GD(k).intCnt
                        With g_GD(k).GDI(j)
                            '線と塗りつぶしの色の設定

                            If k = 0 Then
                                ' The pens are shared module-level objects whose colour, width and
                                ' dash are changed in place. Humidity and pressure both use
                                ' g_objHumiPen, so every property is set again for each point.
                                objLinePen = g_objTempPen
                                Select Case CInt(g_GEI.int_Kind)
                                    ' The kind being edited gets a strong colour and the other
                                    ' kinds a pale one. Temperature points with intSample=1 get
                                    ' orange or moccasin, but only when lngSample=1.
                                    Case enmKind.kindTemp
                                        'OTタイプの場合、第１温度を赤色で表示
                                        If .intSample = 1 AndAlso g_PrgInit.PrgInit.lngSample = 1 Then
                                            objLinePen.Color = System.Drawing.Color.Orange
                                            objBrush = Brushes.Orange
                                        Else
                                            objLinePen.Color = System.Drawing.Color.Red
                                            objBrush = Brushes.Red
                                        End If
                                    Case Else

                                        'TOタイプの場合、第１温度を薄い赤色で表示
                                        If .intSample = 1 AndAlso g_PrgInit.PrgInit.lngSample = 1 Then
                                            objLinePen.Color = System.Drawing.Color.Moccasin
                                            objBrush = Brushes.Moccasin
                                        Else
                                            objLinePen.Color = System.Drawing.Color.LightCoral
                                            objBrush = Brushes.LightCoral
                                        End If
                                End Select
                            ElseIf k = 2 Then
                                objLinePen = g_objHumiPen
                                If g_GEI.int_Kind = enmKind.kindPress Then
                                    objLinePen.Color = System.Drawing.Color.Green
                                    objBrush = Brushes.Green
                                Else
                                    objLinePen.Color = System.Drawing.Color.LightGreen
                                    objBrush = Brushes.LightGreen
                                End If
                            Else
                                objLinePen = g_objHumiPen
                                If g_GEI.int_Kind = enmKind.kindHumi Then
                                    objLinePen.Color = System.Drawing.Color.Blue
                                    objBrush = Brushes.Blue
                                Else
                                    objLinePen.Color = System.Drawing.Color.LightBlue
                                    objBrush = Brushes.LightBlue
                                End If
                            End If
                            ' Width and dash are reset here because an interpolated segment below
                            ' leaves the shared pen dotted and purple.
                            objLinePen.Width = 2.0F
                            objLinePen.DashStyle = Drawing2D.DashStyle.Solid

                            ' From here on, lng_Point_X_S/int_Point_Y_S hold the current point in
                            ' pixels, and lng_Point_X_E/int_Point_Y hold the previous one.
                            lng_Point_X_S = GetGraphTime(.sngTime)
                            int_Point_Y_S = GetGraphData(.sngData, k)

                            '開始ポインタの場合、開始値を画面の設定値から取得
                            If j = 0 Then
                                ' For the first point, the Y value comes from the form's
                                ' start-value box instead of the data. This happens when the
                                ' start-info flag for that kind is 2 and the second point is not
                                ' interpolated; GDI(j + 1) is read here.
                                If k = 0 And g_GD(k).GDI(j + 1).bleNot = False And g_PgmData3.DataIdxInf.lngStartInfTemp = 2 Then
                                    int_Point_Y_S = GetGraphData(CSng(FrmEditTri.NUD_StartTemp.Value), k)
                                ElseIf k = 1 And g_GD(k).GDI(j + 1).bleNot = False And g_PgmData3.DataIdxInf.lngStartInfHumi = 2 Then
                                    int_Point_Y_S = GetGraphData(CSng(FrmEditTri.NUD_StartHumi.Value), k)
                                ElseIf k = 2 And g_GD(k).GDI(j + 1).bleNot = False And g_PgmData3.DataIdxInf.lngStartInfPress = 2 Then
                                    int_Point_Y_S = GetGraphData(CSng(FrmEditTri.NUD_StartPress.Value), k)
                                End If
                            End If
                            ' Marker rules, case by case. A non-interpolated point after the
                            ' first, or an interpolated first point, gets a 6-pixel dot in the
                            ' series colour. An interpolated later point gets a 10-pixel purple
                            ' dot. A non-interpolated first point gets no marker.
                            If (j > 0 And .bleNot = False) Or (j = 0 And .bleNot = True) Then
                                '円を描く
                                objGraphic.FillEllipse(objBrush, lng_Point_X_S - 3, int_Point_Y_S - 3, 6.0!, 6.0!)
                            ElseIf .bleNot = True Then
                                '補完の場合、補完されていることが分かるようにポイントを描く
                                objGraphic.FillEllipse(Brushes.Purple, lng_Point_X_S - 5.0!, int_Point_Y_S - 5.0!, 10.0!, 10.0!)
                            End If

                            ' Segments are drawn only for j>0, from the previous point to this
                            ' one. A segment ending at an interpolated point is dotted purple;
                            ' otherwise it is solid in the series colour, and .bleIncl is passed
                            ' through. Drawing happens only when EditLIne returns True.
                            If .bleNot = True Then
                                '補完の場合
                                If j > 0 Then
                                    If EditLIne(lng_Point_X_E, int_Point_Y, lng_Point_X_S, int_Point_Y_S, True, True, objPoint) = True Then
                                        objLinePen.DashStyle = Drawing2D.DashStyle.Dot
                                        objLinePen.Color = Color.Purple
                                        objGraphic.DrawLines(objLinePen, objPoint)
                                    End If
                                End If
                            Else
                                'サンプルポイントの場合、サンプリングを示す太線を描く
                                If j > 0 Then
                                    If EditLIne(lng_Point_X_E, int_Point_Y, lng_Point_X_S, int_Point_Y_S, CBool(.bleIncl), False, objPoint) = True Then
                                        '実線を描く
                                        objGraphic.DrawLines(objLinePen, objPoint)
                                    End If
                                End If

                            End If

                            ' Puts the shared pen back to the kind's base colour after this
                            ' point's drawing.
                            If k = 0 Then
                                objLinePen.Color = System.Drawing.Color.Red
                            ElseIf k = 2 Then
                                objLinePen.Color = System.Drawing.Color.Green
                            Else
                                objLinePen.Color = System.Drawing.Color.Blue
                            End If

                            ' The current point becomes the previous point for the next segment.
                            ' When the next series starts, j=0 draws no segment, so the leftover
                            ' value is never used for a line.
                            lng_Point_X_E = lng_Point_X_S
                            int_Point_Y = int_Point_Y_S
                        End With
                    Next j
                End If
WORK_NEXT4:
            Next k

            ' Restores the frame coordinates that the series loop overwrote.
            lng_Point_X_S = 50 '軸の開始位置
            lng_Point_X_E = 800 '軸の終了位置
            int_Point_Y_S = 20 '軸の開始位置
            int_Point_Y = 320 '軸の終了位置

            '白色(背景色)で上下余白を塗りつぶし
            With picSource
                ' The margins are painted white after the curves and sampling fills, which crops
                ' anything that reached outside the 50–800 by 20–320 plot area.
                objGraphic.FillRectangle(Brushes.White, 0, 0, .Width, int_Point_Y_S)
                objGraphic.FillRectangle(Brushes.White, 0, int_Point_Y, .Width, .Height)
                objGraphic.FillRectangle(Brushes.White, 0.0!, 0.0!, lng_Point_X_S, .Height)
                objGraphic.FillRectangle(Brushes.White, lng_Point_X_E, 0.0!, .Width, .Height)
            End With

            'X軸
            ReDim objPoint(3)
            ' The four points trace the left side, the bottom and the right side, so the top edge
            ' of the frame is left open.
            objPoint(0).X = lng_Point_X_S
            objPoint(0).Y = int_Point_Y_S
            objPoint(1).X = lng_Point_X_S
            objPoint(1).Y = int_Point_Y
            objPoint(2).X = lng_Point_X_E
            objPoint(2).Y = int_Point_Y
            objPoint(3).X = lng_Point_X_E
            objPoint(3).Y = int_Point_Y_S

            objGraphic.DrawLines(Pens.Black, objPoint)

            '軸の見出し
            objGraphic.DrawString(CStr(rm.getString("TEMP")), objFont, Brushes.Black, 10, int_Point_Y_S + 10)
            objGraphic.DrawString(CStr("[" & rm.getString("ONDO") & "]"), objFont, Brushes.Black, 10, int_Point_Y_S + 25)
            If g_PrgInit.PrgInit.lngHumi = 1 Then
                ' The humidity and pressure titles are placed at the same spot right of the frame.
                objGraphic.DrawString(CStr(rm.getString("HUMI")), objFont, Brushes.Black, lng_Point_X_E + 10, int_Point_Y_S + 10)
                objGraphic.DrawString(CStr("[" & rm.getString("PRH") & "]"), objFont, Brushes.Black, lng_Point_X_E + 10, int_Point_Y_S + 25)
            End If
            If g_PrgInit.PrgInit.lngPress = 1 Then
                objGraphic.DrawString(CStr(rm.getString("PRESS")), objFont, Brushes.Black, lng_Point_X_E + 10, int_Point_Y_S + 10)
                objGraphic.DrawString(CStr("[" & rm.getString("HPA") & "]"), objFont, Brushes.Black, lng_Point_X_E + 10, int_Point_Y_S + 25)
            End If

            '目盛り(温度)
            For i = 0 To 100 Step 20
                ' Six labels, for i = 0, 20, …, 100. The y position is 20 + 3·i − 7 and the value
                ' is min + scr·(100 − i)/100, so the top shows the maximum. For example, with min
                ' 0 and scr 100, i=0 gives "100.0" at y=13 and i=100 gives "0.0" at y=313.
                sgn_PointY = int_Point_Y_S + 300 * (i / 100) - 7
                dbl_Value = g_GEI.GJTemp.sng_Min + g_GEI.GJTemp.sng_Scr * ((100 - i) / 100)
                str_Work = dbl_Value.ToString("#0.0")
                objGraphic.DrawString(str_Work, objFont, Brushes.Black, 17, sgn_PointY)

                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    dbl_Value = g_GEI.GJHumi.sng_Min + g_GEI.GJHumi.sng_Scr * ((100 - i) / 100)
                    str_Work = dbl_Value.ToString("#0.0")
                    ' The humidity and pressure scale numbers are placed at x 800, beside the
                    ' right edge of the frame.
                    objGraphic.DrawString(str_Work, objFont, Brushes.Black, 800, sgn_PointY)
                End If

                If g_PrgInit.PrgInit.lngPress = 1 Then
                    dbl_Value = g_GEI.GJPress.sng_Min + g_GEI.GJPress.sng_Scr * ((100 - i) / 100)
                    str_Work = dbl_Value.ToString("#0.0")
                    objGraphic.DrawString(str_Work, objFont, Brushes.Black, 800, sgn_PointY)
                End If
            Next i


            '目盛り(時間)(左軸)
            Dim sng_Time As Single
            Dim lngTime As Long
            Dim sngStepX As Single

            ' The step is 100/10·2 = 20, so g_I takes the values 0, 20, …, 100 and gives six time
            ' labels. Each sits 15 pixels left of its fraction of gc_sngGA_Width from x 50.
            sngStepX = CSng(100 / sng_左軸メインコマ数 * 2)
            For g_I = 0 To 100 Step sngStepX
                sgn_PointX = lng_Point_X_S + gc_sngGA_Width * (g_I / 100) - 15
                ' The time is in seconds, shown as whole hours on one row and the remaining
                ' minutes on a second row. For example, 5400 gives "1 HOUR" at y 323 and "  30
                ' MIN" at y 335.
                sng_Time = g_GEI.GJTime.sng_Min + g_GEI.GJTime.sng_Scr * (g_I / 100)
                lngTime = CLng(sng_Time) \ 3600
                str_Work = lngTime.ToString("0") & " " & rm.getString("HOUR")
                objGraphic.DrawString(str_Work, objFont, Brushes.Black, sgn_PointX, 320 + 3)

                str_Work = "  "
                lngTime = CLng(sng_Time Mod 3600) \ 60
                str_Work = str_Work & lngTime.ToString("0") & " " & rm.getString("MIN")
                objGraphic.DrawString(str_Work, objFont, Brushes.Black, sgn_PointX, 320 + 15)
            Next g_I

            picSource.Visible = True

            '____________________________________________________________________________________
            '編集結果テキスト書き込み
            '温度 
            With FrmEditTri
                ' The range text is "min KARA max", using the resource string between the two
                ' whole numbers.
                .Lab_GE_TempH.Text = g_GEI.GJTemp.sng_Min.ToString("#0") & " " & rm.getString("KARA") & " " _
                                    & g_GEI.GJTemp.sng_Max.ToString("#0")
                '湿度
                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    .Lab_GE_HumiH_H.Enabled = True
                    .Lab_GE_HumiH.Text = g_GEI.GJHumi.sng_Min.ToString("#0") & " " & rm.getString("KARA") & " " _
                                       & g_GEI.GJHumi.sng_Max.ToString("#0")
                Else
                    .Lab_GE_HumiH_H.Enabled = False
                    .Lab_GE_HumiH.Text = ""
                End If
                '気圧
                If g_PrgInit.PrgInit.lngPress = 1 Then
                    .Lab_GE_PressH_T.Enabled = True
                    .Lab_GE_PressH.Text = g_GEI.GJPress.sng_Min.ToString("#0") & " " _
                                        & rm.getString("KARA") & " " _
                                        & g_GEI.GJPress.sng_Max.ToString("#0")
                Else
                    .Lab_GE_PressH_T.Enabled = False
                    .Lab_GE_PressH.Text = ""
                End If

                '総時間
                If g_GD(0).intCnt > -1 Then
                    ' The total time is the time of the last point of series 0. For example, 3725
                    ' s gives "1 HOUR 02 MIN", and " 05 SEC" is added when lngCngRate=1.
                    sng_Time = g_GD(0).GDI(g_GD(0).intCnt).sngTime
                    lngTime = CLng(sng_Time) \ 3600
                    .txt_SumTimeG.Text = lngTime.ToString("##,##0") & " " & rm.getString("HOUR") & " "
                    lngTime = CLng(sng_Time Mod 3600) \ 60
                    .txt_SumTimeG.Text = .txt_SumTimeG.Text & lngTime.ToString("00") & " " _
                                        & rm.getString("MIN")
                    If g_PrgInit.PrgInit.lngCngRate = 1 Then
                        .txt_SumTimeG.Text = .txt_SumTimeG.Text & " " & ((sng_Time Mod 3600) Mod 60).ToString("00") & " " _
                                            & rm.getString("SEC")
                    End If
                Else
                    ' An empty series shows the NAS resource text instead of a time.
                    .txt_SumTimeG.Text = rm.getString("NAS")
                End If

                'スパン表示されているグラフ時間
                sng_Time = g_GEI.GJTime.sng_Scr
                lngTime = CLng(sng_Time) \ 3600
                .Lab_GE_ScrTime.Text = lngTime.ToString("#,##0") _
                                     & " " & rm.getString("HOUR")

                '温度 
                .Lab_GE_TempGrid.Text = g_GEI.GJTemp.sng_Grid.ToString("#0") _
                                      & " " & rm.getString("ONDO") _
                                      & rm.getString("GRID")
                '湿度
                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    .Lab_GE_HumiGrid_T.Enabled = True
                    .Lab_GE_HumiGrid.Text = g_GEI.GJHumi.sng_Grid.ToString("#0") & " " _
                                          & rm.getString("PRH") _
                                          & rm.getString("GRID")
                Else
                    .Lab_GE_HumiGrid_T.Enabled = False
                    .Lab_GE_HumiGrid.Text = ""
                End If
                '気圧
                .Lab_GE_PressGrid_T.Enabled = False
                .Lab_GE_PressGrid.Text = ""

                '時間
                lngTime = CLng(g_GEI.GJTime.sng_Grid) \ 60
                .Lab_GE_TimeGrid.Text = lngTime.ToString("#0") & " " & rm.getString("MIN") _
                                      & rm.getString("GRID")

            End With

            '____________________________________________________________________________________
            '軸のダッシュを長くするため、周りを書き込む
            Dim W, intW3, intW4 As Single
            ' The width of the text "999" is used to widen the count band beyond the frame on both
            ' sides. lng_Point_X_S and lng_Point_X_E are Long, so the shifted values are rounded.
            W = objGraphic.MeasureString(999, objFont, 750).Width

            lng_Point_X_S = lng_Point_X_S - W 'X軸
            lng_Point_X_E = lng_Point_X_E + W
            ' The widths of the two count numbers are measured so that each number can be centred
            ' on its area's left edge.
            intW3 = objGraphic.MeasureString(g_PgmData3.DataIdxInf.Count(0).lngCount, objFont, 750).Width  'X軸
            intW4 = objGraphic.MeasureString(g_PgmData3.DataIdxInf.Count(1).lngCount, objFont, 750).Width  'X軸
            ' Index 0 is an empty placeholder so that entries 1 and 2 match the row loop below.
            arrString = New String() {"", rm.GetString("PG_CNT1"), rm.GetString("PG_CNT2")}

            'サンプリング数の外枠描画
            If bln_G3CntAreaPaint = True Then
                ' The band starts at y 350, below the two time-label rows, and has two rows 12
                ' pixels apart.
                int_Point_Y_S = 320 + 30
                ' Row captions are right-aligned against the band's left edge, using the measured
                ' width of "2(...)".
                W = objGraphic.MeasureString(CStr(2) & "(" & CStr(rm.GetString("PG_CNT4")) & ")", objFont, 1024).Width
                For i = 1 To 2
                    objGraphic.DrawString(arrString(i) & "(" & CStr(rm.GetString("PG_CNT4")) & ")", objFont, Brushes.Black, lng_Point_X_S - W, int_Point_Y_S + 12 * (i - 1))
                    objGraphic.DrawLine(Pens.Black, lng_Point_X_S, int_Point_Y_S + 12 * (i - 1), lng_Point_X_E, int_Point_Y_S + 12 * (i - 1))        'X軸
                Next
                ' After the loop i is 3, so it is reduced to 2 to draw the bottom line at 350+24
                ' and the two side lines.
                i = i - 1
                objGraphic.DrawLine(Pens.Black, lng_Point_X_S, int_Point_Y_S + 12 * i, lng_Point_X_E, int_Point_Y_S + 12 * i)        'X軸
                objGraphic.DrawLine(Pens.Black, lng_Point_X_S, int_Point_Y_S, lng_Point_X_S, int_Point_Y_S + 12 * i)        'X軸
                objGraphic.DrawLine(Pens.Black, lng_Point_X_E, int_Point_Y_S, lng_Point_X_E, int_Point_Y_S + 12 * i)        'X軸

                'サンプリングカウントの表示
                If lng_LeftXAX1 >= gc_sngGA_Left And lng_LeftXAX1 <= 800 Then
                    ' The count number is centred on the area's left edge and drawn only when that
                    ' edge lies between gc_sngGA_Left and 800.
                    objGraphic.DrawString(CStr(g_PgmData3.DataIdxInf.Count(0).lngCount), objFont, Brushes.Black, CSng(lng_LeftXAX1 - CLng(intW3) \ 2), int_Point_Y_S)
                End If
                If lng_RightXAX1 >= gc_sngGA_Left And lng_RightXAX1 <= 800 Then
                    objGraphic.DrawString(CStr(g_PgmData3.DataIdxInf.Count(1).lngCount), objFont, Brushes.Black, CSng(lng_RightXAX1 - CLng(intW4) \ 2), int_Point_Y_S + 12)
                End If

                Dim lng_鉛直成分X2 As Integer
                Dim lng_AX1X As Single

                Dim sng_sca_reso_start As Single
                Dim sng_sca_reso_end As Single
                Dim sng_vertical As Single

                Dim lng_サンプリングカウントX1, lng_サンプリングカウントX2 As Integer

                ' The widths of the start and end marker strings are used to centre each marker on
                ' its point and to detect overlap.
                sng_sca_reso_start = objGraphic.MeasureString(rm.GetString("GR_CNT_STR"), objFont, 750).Width
                sng_sca_reso_end = objGraphic.MeasureString(rm.GetString("GR_CNT_STREND"), objFont, 750).Width

                '全種類を個別に処理するとき
                For i = 0 To 1
                    If g_PgmData3.DataIdxInf.Count(i).lngCount > 0 Then
                        If g_PgmData3.DataIdxInf.Count(i).lngCountSet = 0 Then

                            If i = 0 Then
                                ' X1 is the first free pixel right of the count number. Each
                                ' marker is drawn only if its left edge is at or beyond X1, so
                                ' markers that would overlap earlier text are skipped.
                                lng_サンプリングカウントX1 = lng_LeftXAX1 + CLng(intW3) \ 2 + 1
                                sng_vertical = int_Point_Y_S
                            Else
                                lng_サンプリングカウントX1 = lng_RightXAX1 + CLng(intW4) \ 2 + 1
                                sng_vertical = int_Point_Y_S + 12
                            End If

                            ' When lngFrom>0, markers start at lngFrom. Otherwise the first point
                            ' is skipped, because its x is the area's left edge, where the count
                            ' number already sits.
                            If g_PgmData3.DataIdxInf.Count(i).lngFrom > 0 Then
                                For lng_鉛直成分X2 = g_PgmData3.DataIdxInf.Count(i).lngFrom To g_PgmData3.DataIdxInf.Count(i).lngTo
                                    '文字位置調整
                                    If lng_鉛直成分X2 = g_PgmData3.DataIdxInf.Count(i).lngTo Then
                                        lng_AX1X = sng_sca_reso_end
                                        str_Work = rm.GetString("GR_CNT_STREND")
                                    Else
                                        lng_AX1X = sng_sca_reso_start
                                        str_Work = rm.GetString("GR_CNT_STR")
                                    End If
                                    'Strigの真ん中にくるように描画X座標調整
                                    lng_サンプリングカウントX2 = GetGraphTime(g_GD(0).GDI(lng_鉛直成分X2).sngTime) - CLng(lng_AX1X) \ 2
                                    If lng_サンプリングカウントX2 >= gc_sngGA_Left And lng_サンプリングカウントX2 <= 800 And lng_サンプリングカウントX2 >= lng_サンプリングカウントX1 Then
                                        '文字描画
                                        objGraphic.DrawString(str_Work, objFont, Brushes.Black, lng_サンプリングカウントX2, sng_vertical)
                                    End If
                                    lng_サンプリングカウントX1 = GetGraphTime(g_GD(0).GDI(lng_鉛直成分X2).sngTime) + CLng(lng_AX1X) \ 2 + 1
                                Next
                            Else
                                For lng_鉛直成分X2 = g_PgmData3.DataIdxInf.Count(i).lngFrom + 1 To g_PgmData3.DataIdxInf.Count(i).lngTo
                                    '文字位置調整
                                    If lng_鉛直成分X2 = g_PgmData3.DataIdxInf.Count(i).lngTo Then
                                        lng_AX1X = sng_sca_reso_end
                                        str_Work = rm.GetString("GR_CNT_STREND")
                                    Else
                                        lng_AX1X = sng_sca_reso_start
                                        str_Work = rm.GetString("GR_CNT_STR")
                                    End If
                                    'Strigの真ん中にくるように描画X座標調整
                                    lng_サンプリングカウントX2 = GetGraphTime(g_GD(0).GDI(lng_鉛直成分X2).sngTime) - CLng(lng_AX1X) \ 2
                                    If lng_サンプリングカウントX2 >= gc_sngGA_Left And lng_サンプリングカウントX2 <= 800 And lng_サンプリングカウントX2 >= lng_サンプリングカウントX1 Then
                                        '文字描画
                                        objGraphic.DrawString(str_Work, objFont, Brushes.Black, lng_サンプリングカウントX2, sng_vertical)
                                    End If
                                    lng_サンプリングカウントX1 = GetGraphTime(g_GD(0).GDI(lng_鉛直成分X2).sngTime) + CLng(lng_AX1X) \ 2 + 1
                                Next
                            End If
                        End If
                    End If
                Next
            End If

            '透明なグラフを作成(透明なプレートを作成する)
            objGraphic = AutoGraphics(picSource)
            objGraphic.Clear(Color.Transparent)

            picSource.Refresh()
            DrawExplanatoryAll(picSource)

        Catch ex As Exception
            ' Makes the box visible again, since it was hidden at the start of drawing, then
            ' reports the error in a message box.
            picSource.Visible = True
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Only the font, dotted pen and region created in this method are disposed here; the
            ' shared pens and stock brushes are not disposed here.
            If objFont IsNot Nothing Then objFont.Dispose()
            If objLineMiniPen IsNot Nothing Then objLineMiniPen.Dispose()
            If objRegion IsNot Nothing Then objRegion.Dispose()
        End Try
    End Sub

End Module
End Namespace
