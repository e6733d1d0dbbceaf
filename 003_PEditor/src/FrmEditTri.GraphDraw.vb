' Draws a scrollable step chart of the program's setpoints onto a picture box's bitmap, one column
' per step for rows up to 99, with red temperature, blue humidity and green pressure lines over a
' fixed 800 by 100 plot area. GraphMove takes the first step to show and how many steps fit in the
' window. It reads each step's values from the shared g_PgmData3.str_Data table and the scale
' limits from g_PgmData3 and g_PrgInit, and joins each step to the previous step's value either as
' a ramp or as a jump followed by a level line. AutoGraphics supplies a Graphics on a bitmap kept
' in the picture box's Image, so the chart persists between calls, and GraphMove finally enables
' the scroll buttons from the first step shown. NumericUpDown_Leave re-applies a control's value
' when focus leaves it, setting BleNUDChanged before each change.
Namespace EditTri
Partial Public Class FrmEditTri
    Inherits System.Windows.Forms.Form

    'グラフ移動
    Private Sub GraphMove(ByRef picSource As PictureBox, intTopStep As Integer, intStepCnt As Integer)
        Dim iRow As Integer
        Dim iCol As Integer
        Dim oGraphics As Graphics
        Dim clsFont As Font
        Dim clsRed As Pen
        Dim clsBule As Pen
        Dim clsBlack As Pen
        Dim sngLeft As Single
        Dim sngTop As Single
        Dim sngHeight As Single
        Dim sngWidth As Single
        Dim sngBottom As Single
        ' lngX1/lngX2 hold the left and right edges of the step column being drawn, and
        ' intY1/intY2 the start and end heights of the current series line; all four are reused
        ' later as the plot rectangle bounds.
        Dim lngX1 As Long
        Dim intY1 As Integer
        Dim lngX2 As Long
        Dim intY2 As Integer
        Dim sngX As Single
        Dim aClsPoint(3) As System.Drawing.Point
        Dim sngValue As Single
        Dim sngMinTemp As Single
        Dim sngMaxTemp As Single
        Dim sngWidthTemp As Single
        Dim sngMinHumi As Single
        Dim sngMaxHumi As Single
        Dim sngWidthHumi As Single
        Dim clsGreen As Pen
        Dim sngMinPress As Single
        Dim sngMaxPress As Single
        Dim sngWidthPress As Single
        ' bleNowStep decides whether the current series is drawn for this step; it is reset to
        ' True before each of the three series, so a blank previous value that suppresses one
        ' series does not hide the others.
        Dim bleNowStep As Boolean

        Try
            ' Leaving here still runs the Finally block, which is why that block checks each
            ' object for Nothing before disposing it.
            If BleGraph Then Exit Sub

            'グラフィック設定
            oGraphics = AutoGraphics(picSource)

            '色、フォント設定
            clsFont = New Font(rm.getString("FONT").ToString, 8)
            clsRed = New Pen(Color.Red)
            clsBule = New Pen(Color.Blue)
            clsBlack = New Pen(Color.Black)
            ' The dashed black pen is used only for the interior step boundaries.
            clsBlack.DashStyle = Drawing2D.DashStyle.Dash

            '位置情報
            sngLeft = 60 '左の余白（温度目盛とステップ表示の間を取る)
            sngTop = 12 '上の余白（ステップ表示スペース)
            sngWidth = 800 '幅
            sngHeight = 100 '高さ
            ' The plot area spans x 60 to 860 and y 12 to 112; y grows downward, so a value at its
            ' minimum maps to 112 and one at its maximum maps to 12.
            sngBottom = sngTop + sngHeight                          '下座標

            '温度情報
            sngMinTemp = CSng(g_PgmData3.str_GTempMin) '最低温度取得（τで持っているため少数になっている箇所あり）
            sngMaxTemp = CSng(g_PgmData3.str_GTempMax) '最高温度を取得
            ' This range is a divisor below; if minimum equals maximum, the Single division gives
            ' Infinity or NaN, CInt then throws, and the Catch block reports it. The humidity and
            ' pressure ranges behave the same way.
            sngWidthTemp = sngMaxTemp - sngMinTemp '最大最低温度の差を取得

            '湿度情報
            sngMinHumi = Math.Floor(CDbl(g_PrgInit.PrgInit.lngHumiMin)) '最低湿度を取得
            ' Humidity limits are rounded outward to whole numbers, for example 10.3 and 89.6
            ' become 10 and 90.
            sngMaxHumi = Math.Ceiling(CDbl(g_PrgInit.PrgInit.lngHumiMax)) '最高湿度を取得
            sngWidthHumi = sngMaxHumi - sngMinHumi '最大最低湿度の差

            '湿度色設定
            clsGreen = New Pen(Color.LimeGreen)

            '気圧情報
            sngMinPress = CSng(g_PgmData3.str_GPressMin) '最低気圧を取得
            sngMaxPress = CSng(g_PgmData3.str_GPressMax) '最高気圧を取得
            sngWidthPress = sngMaxPress - sngMinPress '最大最低気圧の差を取得

            'スタートステップは無視する
            bleNowStep = False

            ' pic_Graph is hidden while redrawing and shown again at the end, or in the Catch
            ' block.
            pic_Graph.Visible = False
            '全ライン削除
            oGraphics.Clear(Color.White)

            '現在の描画位置を与える
            lngX1 = CLng(sngLeft)
            'ステップごとにPOINTを決める
            For iCol = 1 To intStepCnt
                ' Example: with intStepCnt 10 each step is 80 wide, so column 1 runs from x 60 to
                ' 140 and column 10 ends at 860; X is rounded to whole pixels.
                lngX2 = CLng(sngLeft + ((sngWidth / intStepCnt) * iCol)) 'ステップごとに座標をプラス
                ' iRow is the table row shown in this column: with intTopStep 20, columns 1 to 10
                ' show rows 21 to 30. Rows above 99 are left blank, but their column slot is still
                ' used because X advances regardless.
                iRow = (iCol + intTopStep)
                If iRow <= 99 Then
                    ' Pressure is drawn only when lngPress is 1 and lngType is not 0, column 5 is
                    ' none of AIREXPOSURE, VACUUMING, INERT or OFF_F, and column 3 holds a value
                    ' rather than NOTHING, NAS, NAS_E or blank.
                    bleNowStep = True

                    '温度 / 気圧タイプによる温度線が変わる
                    '※VBA温度気圧のみ変化する
                    If (g_PrgInit.PrgInit.lngPress = 1 And g_PrgInit.PrgInit.lngType <> 0) AndAlso
                        (g_PgmData3.str_Data(iRow, 5) <> rm.getString("AIREXPOSURE")) AndAlso (g_PgmData3.str_Data(iRow, 5) <> rm.getString("VACUUMING")) AndAlso
                        (g_PgmData3.str_Data(iRow, 5) <> rm.getString("INERT")) AndAlso (g_PgmData3.str_Data(iRow, 5) <> rm.getString("OFF_F")) AndAlso
                        (g_PgmData3.str_Data(iRow, 3) <> "NOTHING") AndAlso (g_PgmData3.str_Data(iRow, 3) <> rm.getString("NAS")) AndAlso
                        (g_PgmData3.str_Data(iRow, 3) <> rm.getString("NAS_E")) AndAlso (g_PgmData3.str_Data(iRow, 3) <> "") Then
                        ''絶対値だったら
                        '気圧座標をドットする
                        sngValue = CSng(g_PgmData3.str_Data(iRow, 3)) '気圧を取得
                        ' Example: with a pressure range of 0 to 1000, a value of 500 maps to 112
                        ' − 0.5 × 100 = 62.
                        intY2 = CInt(sngBottom - (((sngValue - sngMinPress) / sngWidthPress) * sngHeight)) '始点を見つけ出す処理

                        ''開始ステップだったら
                        If iRow = 1 Then
                            'Y座標に初期座標(開始座標からの で座標を出す)
                            intY1 = intY2
                            ' Row 1 has no previous step, so its line starts level; when
                            ' lngStartInfPress is 2 it starts instead at the NUD_StartPress value,
                            ' so a ramp can begin from that start pressure.
                            If g_PgmData3.DataIdxInf.lngStartInfPress = 2 Then
                                'Y座標に初期座標(開始座標からの で座標を出す)
                                intY1 = CInt((sngBottom - (((Convert.ToSingle(NUD_StartPress.Value) - sngMinPress) / sngWidthPress) * sngHeight)))

                            End If
                            ''開始ステップではなかったら
                        Else
                            ''前ステップがNOTHINGラインだったら
                            If (g_PgmData3.str_Data(iRow - 1, 3) = "NOTHING") Then
                                ' When the previous step has no pressure setpoint, the segment
                                ' starts at this step's own level, so only a flat line is drawn.
                                intY1 = intY2

                                ''前ステップがNASだったら
                            ElseIf g_PgmData3.str_Data(iRow - 1, 3) = rm.getString("NAS") Then
                                intY1 = intY2
                                ''前ステップがNAS_Eだったら
                            ElseIf g_PgmData3.str_Data(iRow - 1, 3) = rm.getString("NAS_E") Then
                                intY1 = intY2


                                ''前ステップの単位が空だったら
                            ElseIf (g_PgmData3.str_Data(iRow - 1, 3) = "") Then
                                ' A blank previous pressure suppresses this step's pressure line
                                ' entirely; intY1 keeps whatever it held, but it is not used.
                                bleNowStep = False
                            ElseIf g_PgmData3.str_Data(iRow - 1, 5) = rm.getString("AIREXPOSURE") OrElse g_PgmData3.str_Data(iRow - 1, 5) = rm.getString("VACUUMING") OrElse
                                g_PgmData3.str_Data(iRow - 1, 5) = rm.getString("INERT") OrElse g_PgmData3.str_Data(iRow - 1, 5) = rm.getString("OFF_F") Then
                                ''前ステップのタイプが空冷・真空・窒素・オフスパン回転ステップだったら 以降で前ステップを考慮してるため不要となる
                                intY1 = intY2

                            Else
                                ' Otherwise the line continues from the previous step's pressure,
                                ' so consecutive segments meet.
                                sngValue = CSng(g_PgmData3.str_Data(iRow - 1, 3)) '気圧を取得
                                intY1 = CInt((sngBottom - (((sngValue - sngMinPress) / sngWidthPress) * sngHeight))) '始点を見つけ出す処理
                            End If
                        End If

                        If bleNowStep Then
                            ' When column 14 is ON_F, a straight ramp runs from the previous value
                            ' to this one across the step; otherwise the line jumps vertically at
                            ' the step's left edge and then runs level.
                            If g_PgmData3.str_Data(iRow, 14) = rm.getString("ON_F") Then
                                oGraphics.DrawLine(clsGreen, lngX1, intY1, lngX2, intY2)
                            Else
                                '気圧線
                                oGraphics.DrawLine(clsGreen, lngX1, intY1, lngX1, intY2)
                                '横線
                                oGraphics.DrawLine(clsGreen, lngX1, intY2, lngX2, intY2)
                            End If
                        End If
                    End If

                    bleNowStep = True

                    '湿度制御をする場合
                    If (g_PrgInit.PrgInit.lngHumi <> 0) Then
                        '前のラインと繋いで表示
                        '湿度を取得 湿度指定なし\なし 時繋がない
                        If (g_PgmData3.str_Data(iRow, 1) <> "NOTHING") AndAlso (g_PgmData3.str_Data(iRow, 1) <> rm.getString("NAS")) AndAlso _
                           (g_PgmData3.str_Data(iRow, 1) <> rm.getString("NAS_E")) AndAlso (g_PgmData3.str_Data(iRow, 1) <> "") AndAlso _
                           (g_PgmData3.str_Data(iRow, 2) <> ("NOTHING")) AndAlso (g_PgmData3.str_Data(iRow, 2) <> rm.getString("NAS")) AndAlso _
                           (g_PgmData3.str_Data(iRow, 2) <> rm.getString("NAS_E")) AndAlso (g_PgmData3.str_Data(iRow, 2) <> "") Then

                            '絶対値だったら
                            '湿度座標をドットする
                            sngValue = CSng(g_PgmData3.str_Data(iRow, 2)) '湿度を取得
                            ' Humidity is drawn only when both column 1 (the temperature column)
                            ' and column 2 hold values; only column 2 is plotted.
                            intY2 = CInt(sngBottom - (((sngValue - CSng(sngMinHumi)) / sngWidthHumi) * sngHeight)) '始点を見つける処理

                            '開始ステップだったら
                            If iRow = 1 Then
                                'Y座標に初期座標(開始座標からの で座標を出す)
                                intY1 = intY2
                                ' As with pressure, row 1 starts level, or at the NUD_StartHumi
                                ' value when lngStartInfHumi is 2.
                                If g_PgmData3.DataIdxInf.lngStartInfHumi = 2 Then
                                    'Y座標に初期座標(開始座標からの で座標を出す)
                                    intY1 = CInt(sngBottom - (((Convert.ToSingle(NUD_StartHumi.Value) - CSng(sngMinHumi)) / sngWidthHumi) * sngHeight))
                                End If
                                '開始ステップではなかったら
                            Else
                                '前ステップがNothingラインだったら
                                If (g_PgmData3.str_Data(iRow - 1, 2) = "NOTHING") Then
                                    intY1 = intY2

                                    '前ステップがNASだったら
                                ElseIf (g_PgmData3.str_Data(iRow - 1, 2) = rm.getString("NAS")) Then
                                    intY1 = intY2
                                    '前ステップがNAS_Eだったら
                                ElseIf (g_PgmData3.str_Data(iRow - 1, 2) = rm.getString("NAS_E")) Then
                                    intY1 = intY2

                                    ''前ステップの単位が空だったら
                                ElseIf (g_PgmData3.str_Data(iRow - 1, 2) = "") Then
                                    intY1 = intY2
                                    ' A blank previous humidity suppresses this step's humidity
                                    ' line even though intY1 has been set.
                                    bleNowStep = False
                                    '前ステップの制御するの数値が「NOTHING」だったら
                                ElseIf (g_PgmData3.str_Data(iRow - 1, 1) = "NOTHING") Then
                                    intY1 = intY2

                                    '前ステップの制御するの数値が「NAS」だったら
                                ElseIf (g_PgmData3.str_Data(iRow - 1, 1) = rm.getString("NAS")) Then
                                    intY1 = intY2

                                    '前ステップの制御するの数値が「NAS_Eだったら
                                ElseIf (g_PgmData3.str_Data(iRow - 1, 1) = rm.getString("NAS_E")) Then
                                    intY1 = intY2

                                    '前ステップの制御するの数値が空だったら
                                ElseIf (g_PgmData3.str_Data(iRow - 1, 1) = "") Then
                                    ' A previous step whose column 1 is blank or unset counts as
                                    ' having no humidity, even if its column 2 holds a number.
                                    intY1 = intY2
                                    bleNowStep = False
                                Else
                                    '前ステップの湿度を取得
                                    sngValue = CSng(g_PgmData3.str_Data(iRow - 1, 2))
                                    ' Otherwise the line continues from the previous step's
                                    ' humidity.
                                    intY1 = CInt((sngBottom - (((sngValue - CSng(sngMinHumi)) / sngWidthHumi) * sngHeight)))
                                End If
                            End If

                            '判別用変数に入っていれば描画する
                            If bleNowStep Then
                                '描画
                                If g_PgmData3.str_Data(iRow, 13) = rm.getString("ON_F") Then
                                    ' When column 13 is ON_F the humidity is ramped across the
                                    ' step; otherwise it jumps and then runs level.
                                    oGraphics.DrawLine(clsBule, lngX1, intY1, lngX2, intY2)
                                Else
                                    '湿度線
                                    oGraphics.DrawLine(clsBule, lngX1, intY1, lngX1, intY2)
                                    '横線
                                    oGraphics.DrawLine(clsBule, lngX1, intY2, lngX2, intY2)
                                End If

                            End If
                        End If
                    End If

                    'ステップごとに処理をする(一つ次のステップの温度は追わない)
                    bleNowStep = True

                    ' Temperature comes from column 1 and is drawn whenever that column holds a
                    ' value, independent of the pressure and humidity settings.
                    If g_PgmData3.str_Data(iRow, 1) <> "NOTHING" AndAlso g_PgmData3.str_Data(iRow, 1) <> rm.getString("NAS") AndAlso
                        g_PgmData3.str_Data(iRow, 1) <> rm.getString("NAS_E") AndAlso g_PgmData3.str_Data(iRow, 1) <> "" Then
                        '絶対値だったら
                        '温度座標をドットする
                        sngValue = CSng(g_PgmData3.str_Data(iRow, 1)) '温度を取得
                        ' Example: with a temperature range of −40 to 160, a value of 60 maps to
                        ' 112 − 0.5 × 100 = 62.
                        intY2 = CInt((sngBottom - ((sngValue - sngMinTemp) / sngWidthTemp) * sngHeight)) '始点を見つける処理

                        '開始ステップだったら
                        If iRow = 1 Then
                            'Y座標に初期座標(開始座標からの で座標を出す)
                            intY1 = intY2
                            ' Row 1 starts level, or at the NUD_StartTemp value when
                            ' lngStartInfTemp is 2.
                            If g_PgmData3.DataIdxInf.lngStartInfTemp = 2 Then
                                'Y座標に初期座標(開始座標からの で座標を出す)
                                intY1 = CInt((sngBottom - ((Convert.ToSingle(NUD_StartTemp.Value) - sngMinTemp) / sngWidthTemp) * sngHeight))
                            End If
                            '開始ステップではなかったら
                        Else
                            '前ステップがNothingラインだったら
                            If (g_PgmData3.str_Data(iRow - 1, 1) = "NOTHING") Then
                                intY1 = intY2

                                '前ステップがNASだったら
                            ElseIf (g_PgmData3.str_Data(iRow - 1, 1) = rm.getString("NAS")) Then
                                intY1 = intY2
                                '前ステップがNAS_Eだったら
                            ElseIf (g_PgmData3.str_Data(iRow - 1, 1) = rm.getString("NAS_E")) Then
                                intY1 = intY2

                                ''前ステップの単位が空だったら
                            ElseIf (g_PgmData3.str_Data(iRow - 1, 1) = "") Then
                                bleNowStep = False
                            Else
                                sngValue = CSng(g_PgmData3.str_Data(iRow - 1, 1))
                                intY1 = CInt((sngBottom - ((sngValue - sngMinTemp) / sngWidthTemp) * sngHeight))
                            End If
                        End If

                        ' When column 11 is ON_F or ON_CR, temperature is ramped across the step;
                        ' otherwise it jumps at the left edge and then runs level.
                        If bleNowStep Then
                            '温度
                            If g_PgmData3.str_Data(iRow, 11) = rm.getString("ON_F") OrElse g_PgmData3.str_Data(iRow, 11) = rm.getString("ON_CR") Then
                                oGraphics.DrawLine(clsRed, lngX1, intY1, lngX2, intY2)
                            Else
                                '温度線
                                oGraphics.DrawLine(clsRed, lngX1, intY1, lngX1, intY2)
                                '横線
                                oGraphics.DrawLine(clsRed, lngX1, intY2, lngX2, intY2)
                            End If
                        End If
                    End If
                End If

                ' X1 advances even when nothing was drawn for this column, so later steps stay
                ' aligned to their slots.
                lngX1 = lngX2 'ただし終点優先なので前の終点と同じものが始点になる
            Next

            '隠蔽座標情報
            lngX1 = CLng(sngLeft) 'グラフ位置(左の余白から開始)
            intY1 = CInt(sngTop) '上部の余分な座標を隠蔽する座標(上の余白から開始)
            lngX2 = CLng(sngLeft + sngWidth) 'グラフ終点(ステップ数に変わらない 800で固定)
            intY2 = CInt(sngTop + sngHeight) '下部の余分な座標を隠蔽する座標(上+高さで座標を出す)

            ' Values outside their min and max map beyond the plot area; these white fills erase
            ' anything that spilled into the margins before the axes and labels are drawn there.
            With picSource
                '上部の余分な線を隠蔽
                oGraphics.FillRectangle(Brushes.White, 0, 0, .Width, intY1)
                '下部の余分な線を隠蔽
                oGraphics.FillRectangle(Brushes.White, 0, intY2, .Width, .Height)
                '左側の余分な線を隠蔽
                oGraphics.FillRectangle(Brushes.White, 0, 0, lngX1, .Height)
                '右側の余分な線を隠蔽
                oGraphics.FillRectangle(Brushes.White, lngX2, 0, .Width, .Height)
            End With

            'Pointオブジェクト配列に座標を挿入
            aClsPoint(0).X = CInt(lngX1)
            aClsPoint(0).Y = intY1
            aClsPoint(1).X = CInt(lngX1)
            aClsPoint(1).Y = intY2
            aClsPoint(2).X = CInt(lngX2)
            aClsPoint(2).Y = intY2
            aClsPoint(3).X = CInt(lngX2)
            ' The four points trace the left side, the bottom and the right side; DrawLines does
            ' not close the shape, so no top edge is drawn.
            aClsPoint(3).Y = intY1

            '座標変数を配列に倍化
            oGraphics.DrawLines(Pens.Black, aClsPoint)


            'ステップ座標と時間単位の複数線（STEP STEP数の線 横軸の線を太くするという意味もこめて）
            For iCol = 0 To intStepCnt
                ' The boundaries run from iCol 0 to intStepCnt, for example x 60, 140, …, 860 for
                ' 10 steps; dashed lines are drawn only at the interior ones.
                sngX = lngX1 + ((sngWidth / intStepCnt) * iCol)
                If (iCol > 0 And iCol < intStepCnt) Then

                    '複数線
                    oGraphics.DrawLine(clsBlack, sngX, intY1, sngX, intY2)
                End If
                'ステップ番号の座標に移動してprn
                iRow = (iCol + intTopStep)
                ' Each label sits under boundary iCol, so a step's number is printed under its
                ' right edge, and the leftmost label is intTopStep itself, for example 0 at the
                ' top of the table; numbers above 99 are skipped.
                If iRow <= 99 Then oGraphics.DrawString(iRow.ToString, clsFont, Brushes.Black, sngX - 8, intY2)
            Next

            '単位
            oGraphics.DrawString(rm.getString("STEP_N"), clsFont, Brushes.Black, lngX2 + 10, intY2 + 3)

            'グラフ縦軸prn
            oGraphics.DrawString(rm.getString("TEMP") & "[" & rm.getString("ONDO") & "]", clsFont, Brushes.Black, 10, 0) '見出し
            ' The temperature scale sits in the left margin, with the maximum level with the top
            ' edge and the minimum 9 px above the bottom edge.
            oGraphics.DrawString(sngMaxTemp.ToString, clsFont, Brushes.Black, 30, intY1) 'max
            oGraphics.DrawString(sngMinTemp.ToString, clsFont, Brushes.Black, 30, (intY2 - 9)) 'min
            oGraphics.DrawString(rm.getString("TEMPSP"), clsFont, Brushes.Red, 300, 0)       '温度設定値線
            ' A short red sample line at the top serves as the legend swatch for the temperature
            ' label.
            oGraphics.DrawLine(clsRed, 230, 5, 290, 5)

            '相対値湿度
            If g_PrgInit.PrgInit.lngHumi <> 0 Then
                ' The humidity scale is printed to the right of the plot, beside the right edge.
                oGraphics.DrawString(rm.getString("HUMI") & "[" & rm.getString("PRH") & "]", clsFont, Brushes.Black, lngX2 - 20, 0) '見出し
                oGraphics.DrawString(sngMaxHumi.ToString, clsFont, Brushes.Black, lngX2 + 10, intY1) 'max
                oGraphics.DrawString(sngMinHumi.ToString, clsFont, Brushes.Black, lngX2 + 10, (intY2 - 9)) 'min
                oGraphics.DrawString(rm.getString("HUMISP"), clsFont, Brushes.Blue, 500, 0) '湿度設定値線
                oGraphics.DrawLine(clsBule, 430, 5, 490, 5)
            End If

            '気圧
            If g_PrgInit.PrgInit.lngPress = 1 And Not (g_PrgInit.PrgInit.lngType = 0) Then
                oGraphics.DrawString(rm.getString("PRESS") & "[" & rm.getString("HPA") & "]", clsFont, Brushes.Black, lngX2 - 20, 0) '見出し
                oGraphics.DrawString(sngMaxPress.ToString, clsFont, Brushes.Black, lngX2 + 10, intY1) 'max
                oGraphics.DrawString(sngMinPress.ToString, clsFont, Brushes.Black, lngX2 + 10, (intY2 - 9)) 'min
                oGraphics.DrawString(rm.getString("PRESSSP"), clsFont, Brushes.Green, 500, 0) '気圧設定値線
                oGraphics.DrawLine(clsGreen, 430, 5, 490, 5)
            End If

            pic_Graph.Visible = True
            'ｽｸﾛｰﾙボタンON.OFF
            cmd_Left.Enabled = intTopStep > 0
            ' Example: with intStepCnt 10, the right buttons stay enabled while intTopStep is
            ' below 89; at 89 the window shows rows 90 to 99 and they are disabled.
            cmd_Right.Enabled = intTopStep < 99 - intStepCnt
            cmd_LeftP.Enabled = intTopStep > 0
            cmd_RightP.Enabled = intTopStep < 99 - intStepCnt

        Catch ex As Exception

            ' Any exception ends drawing at that point. pic_Graph is shown again and the scroll
            ' buttons keep their old state.
            pic_Graph.Visible = True
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        Finally
            ' Each object may still be Nothing if BleGraph caused the early exit or an exception
            ' occurred before it was created.
            If oGraphics IsNot Nothing Then oGraphics.Dispose()
            If clsFont IsNot Nothing Then clsFont.Dispose()
            If clsRed IsNot Nothing Then clsRed.Dispose()
            If clsBule IsNot Nothing Then clsBule.Dispose()
            If clsBlack IsNot Nothing Then clsBlack.Dispose()
            If clsGreen IsNot Nothing Then clsGreen.Dispose()
        End Try

    End Sub

    'グラフメモリ操作のためのグラフィック追加
    Private Function AutoGraphics(ByVal picSource As System.Windows.Forms.PictureBox) As Graphics
        ' The bitmap is created only once, at the current client size, and is then reused, so
        ' later calls draw over it after Clear, and a resized box keeps the old bitmap size.
        If picSource.Image Is Nothing Then
            picSource.Image = New Bitmap(picSource.ClientRectangle.Width, picSource.ClientRectangle.Height)
        End If
        ' The returned Graphics draws into the stored image; the caller disposes it.
        Return Graphics.FromImage(picSource.Image)
    End Function

    'ｽｸﾛｰﾙ秒数入力中マウスアップされたら秒数を更新する
    Private Sub NumericUpDown_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUD_Count1.Leave, NUD_Count1F.Leave, NUD_Count1T.Leave, NUD_Count2.Leave, NUD_Count2F.Leave, NUD_Count2T.Leave
        Try
            'データ取りだし
            Dim obj As System.Windows.Forms.NumericUpDown = DirectCast(sender, System.Windows.Forms.NumericUpDown)
            ' CInt rounds to the nearest integer with ties to even, so a fractional value is
            ' written back rounded, for example 2.6 becomes 3.
            Dim intS As Integer = CInt(obj.Value)

            'スタート濃度の比率連動させない
            BleNUDChanged = True

            ' Going through Maximum and then Minimum before restoring intS makes the final
            ' assignment a real change whenever intS differs from Minimum, so anything that reacts
            ' to the value changing runs again for the kept value.
            obj.Value = obj.Maximum
            'スタート濃度の比率連動させない
            BleNUDChanged = True

            ' BleNUDChanged is set True again just before this change, so it is True here even if
            ' handling of the previous change cleared it.
            obj.Value = obj.Minimum

            ' If intS lies outside Minimum to Maximum, this assignment throws, the Catch block
            ' reports it, and the control is left at Minimum.
            obj.Value = intS

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
End Namespace
