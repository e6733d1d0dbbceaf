' Draws a scrolling step chart of program data onto a picture box. For each visible step it can
' plot four series: column 4 on the temperature scale, column 3 as pressure on a fixed 0–100
' scale, column 2 as humidity, and column 1 on the temperature scale. It then masks the margins,
' draws the frame, dashed step gridlines, axis labels and a legend, and sets the scroll buttons
' for the current window position. Every series shares one plot rectangle and one linear formula
' that maps a value to Y, so the X slots and vertical mapping match across series. Values come
' from g_PgmData2.str_Data, indexed by step number and column, and flags in g_PrgInit.PrgInit
' decide which series, axes and legend entries appear.
Imports System.Drawing.Drawing2D

Namespace EditCustom
Partial Public Class FrmEditCustom
    Inherits System.Windows.Forms.Form

    '**********************************************************************************************
    '
    'グラフ表示
    '   [引き数]
    '     picSource     :ピクチャーボックス(VS2010 表示用)
    '     intTopStep    :先頭データインデックス
    '     intStepCnt    :表示データ数
    '
    '   [戻り値]
    '     なし
    '
    ''*********************************************************************************************

    Private Sub GraphMove(ByRef picSource As PictureBox, ByVal intTopStep As Integer, ByVal intStepCnt As Integer)
        Dim i As Integer
        Dim g As Graphics
        Dim fnt As Font

        Dim pen1 As Pen
        Dim pen2 As Pen
        Dim penL As Pen

        Dim fltHumiYMin As Single
        Dim fltHumiYMAx As Single

        Dim intTmep_Y1 As Integer
        Dim intTmep_Y2 As Integer
        Dim intTmep_X1 As Long
        Dim intTmep_X2 As Long

        Dim intZero_Y As Single

        ' In the gridline loop, intTanni holds the X coordinate of each step boundary rather than
        ' a width.
        Dim intTanni As Single     '目盛幅
        Dim tmpData As Single
        Dim intChangeY As Integer  '変換したY
        Dim tmpInt%

        ' The four points are joined in order as one polyline, giving the left, bottom and right
        ' edges of the plot frame.
        Dim apoints(3) As Point

        Dim fltTempMin As Single
        Dim fltTempMax As Single
        Dim fltTempKeta As Single
        '-------------------------------------- ADD 2015/12/17
        Dim flthumiKeta As Single
        Dim pen4L As Pen
        '-------------------------------------- ADD 2015/12/17
        '-------------------------------------- ADD 2015/12/17
        Dim fltPressMin As Single
        Dim fltPressMax As Single
        Dim fltPressKeta As Single
        Dim pen5L As Pen

        '-------------------------------------- ADD 2015/12/17

        Dim flagHD As Boolean

        ' LP and BP are the left and top offsets of the plot, while RP and TP are its width and
        ' height, not its right and bottom edges.
        Dim LP As Single
        Dim TP As Single
        Dim RP As Single
        Dim BP As Single

        Try
            ' While BleGraph is True nothing is redrawn, and the buttons and pic_Graph keep their
            ' current state; Finally still runs, with every object still Nothing.
            If BleGraph = True Then Exit Sub
            '外部で画面をグラフィックにする
            g = AutoGraphics(picSource)

            'フォントクリエイト
            fnt = New Font(rm.getString("FONT").ToString, CLng(8))

            'ペンクリエイト
            pen1 = New Pen(Color.Red)            '温度
            pen2 = New Pen(Color.Blue)           '湿度
            penL = New Pen(Color.Black)          '補助線
            penL.DashStyle = DashStyle.Dash
            '-------------------------------------- ADD 2015/12/17
            pen4L = New Pen(Color.LimeGreen)  '送風湿度
            '-------------------------------------- ADD 2015/12/17

            '-------------------------------------- ADD 2015/12/17
            pen5L = New Pen(Color.Chocolate)  '送風圧力
            '-------------------------------------- ADD 2015/12/17

            '座標計算用数字をセット
            LP = 60
            ' A top offset of 17 keeps the plot below the legend strip drawn along y = 5.
            BP = 12 + 5
            RP = 800
            TP = 95

            ' intZero_Y = 17 + 95 = 112 is the bottom edge of the plot: a value equal to its
            ' series minimum lands here, and a value equal to the maximum lands at 112 - 95 = 17.
            intZero_Y = BP + TP          '0度の表示Ｙ座標

            '******************編集時変更対象 start****************
            '■設定温度(もともと線８給気温度だったので7)
            fltTempMin = CSng(g_PgmData2.str_GTempMin)
            fltTempMax = CSng(g_PgmData2.str_GTempMax)
            ' The span is the divisor of every temperature Y conversion. If min equals max, the
            ' quotient is infinite or NaN, storing it in the Integer Y raises an exception, and
            ' the Catch below reports it.
            fltTempKeta = fltTempMax - fltTempMin

            ' Floor and Ceiling widen the humidity limits to whole numbers. For example, 10.4 and
            ' 89.2 become 10 and 90, giving a span of 80.
            fltHumiYMin = System.Math.Floor(g_PrgInit.PrgInit.lngHumiMin)    'FrmConfigで画面初期化時に設定されている。
            fltHumiYMAx = System.Math.Ceiling(g_PrgInit.PrgInit.lngHumiMax)  'FrmConfigで画面初期化時に設定されている。
            flthumiKeta = fltHumiYMAx - fltHumiYMin
            '-------------------------------------- ADD 2015/12/17
            fltPressMin = 0
            fltPressMax = 100
            fltPressKeta = fltPressMax - fltPressMin
            '-------------------------------------- ADD 2015/12/17

            '******************編集時変更対象 end******************

            flagHD = False

            ' pic_Graph stays hidden while the picture is rebuilt and is shown again after the
            ' legend, or in the Catch if drawing fails.
            pic_Graph.Visible = False

            ' Clearing first removes the lines of the previously shown window before any series is
            ' drawn.
            g.Clear(Color.White)

            'X座標の塗りつぶし
            intTmep_X1 = LP              '開始点

            'ラインがMAX幅のときの対応
            For i = 1 To intStepCnt

                ' Each step gets a slot of RP / intStepCnt pixels. With 10 steps the slot is 80
                ' wide, so i = 1 ends at X 140 and i = 10 ends at 860 = LP + RP. Storing into a
                ' Long rounds fractional edges; with 7 steps, for example, 174.28 becomes 174.
                intTmep_X2 = LP + (RP / intStepCnt) * i

                ' tmpInt is the data step number. Steps above 99 are not plotted, but their slot
                ' is still consumed.
                tmpInt% = i + intTopStep

                '温度
                If tmpInt% <= 99 Then

                    'グラフ表示有(塗りつぶし有)
                    flagHD = True

                    '設定温度(線8)
                    If Not g_PrgInit.PrgInit.lngWallTemp = 0 Then

                        ' A value is converted only when it is none of the markers "NOTHING", NAS
                        ' or NAS_E and is not empty. Any other non-numeric text makes CSng throw,
                        ' which ends the whole drawing through the Catch.
                        If Not g_PgmData2.str_Data(tmpInt%, 4) = "NOTHING" Then
                            If Not g_PgmData2.str_Data(tmpInt%, 4) = rm.getString("NAS") AndAlso Not g_PgmData2.str_Data(tmpInt%, 4) = rm.getString("NAS_E") Then
                                If Not g_PgmData2.str_Data(tmpInt%, 4) = "" Then

                                    tmpData = CSng(g_PgmData2.str_Data(tmpInt%, 4))
                                    ' Worked example: with a temperature range of 0–100 and a
                                    ' value of 50, Y = 112 - 0.5 * 95 = 64.5, which VB stores in
                                    ' the Integer as 64 because it rounds halves to even.
                                    intChangeY = intZero_Y - ((tmpData - fltTempMin) / fltTempKeta) * TP

                                    ' The starting height of a segment is chosen from the step
                                    ' before it. Step 1 starts at its own value, unless the
                                    ' start-info flag is 2, in which case it starts at
                                    ' NUD_StartWallTemp. After a marker step the segment starts
                                    ' flat at the current level. After an empty step nothing is
                                    ' drawn. Otherwise the segment starts at the previous step's
                                    ' value, so the line stays continuous.
                                    If tmpInt% = 1 Then
                                        intTmep_Y1 = intChangeY
                                        If g_PgmData2.DataIdxInf.lngStartInfWallTemp = 2 Then
                                            intTmep_Y1 = intZero_Y - ((CType(NUD_StartWallTemp.Value, Single) - fltTempMin) / fltTempKeta) * TP
                                        End If
                                    ElseIf g_PgmData2.str_Data(tmpInt% - 1, 4) = "NOTHING" Then
                                        intTmep_Y1 = intChangeY
                                    ElseIf g_PgmData2.str_Data(tmpInt% - 1, 4) = rm.getString("NAS") Then
                                        intTmep_Y1 = intChangeY
                                    ElseIf g_PgmData2.str_Data(tmpInt% - 1, 4) = rm.getString("NAS_E") Then
                                        intTmep_Y1 = intChangeY
                                    ElseIf g_PgmData2.str_Data(tmpInt% - 1, 4) = "" Then
                                        flagHD = False
                                    Else
                                        tmpData = CSng(g_PgmData2.str_Data(tmpInt% - 1, 4))
                                        intTmep_Y1 = intZero_Y - ((tmpData - fltTempMin) / fltTempKeta) * TP
                                    End If

                                    If flagHD Then
                                        ' When column 15 equals ON_F, the segment is a sloped ramp
                                        ' across the slot. Otherwise it is a vertical jump at the
                                        ' slot's left edge followed by a horizontal line at the
                                        ' new level.
                                        If g_PgmData2.str_Data(tmpInt%, 15) = rm.getString("ON_F") Then
                                            g.DrawLine(pen5L, intTmep_X1, intTmep_Y1, intTmep_X2, intChangeY)
                                        Else
                                            g.DrawLine(pen5L, intTmep_X1, intTmep_Y1, intTmep_X1, intChangeY)
                                            g.DrawLine(pen5L, intTmep_X1, intChangeY, intTmep_X2, intChangeY)
                                        End If
                                    End If

                                End If
                            End If
                        End If
                    End If
                    '-------------------------------------- ADD 2015/12/17

                    flagHD = True

                    '圧力
                    If g_PrgInit.PrgInit.lngPress = 1 Then

                        If Not g_PgmData2.str_Data(tmpInt%, 3) = "NOTHING" Then
                            If Not g_PgmData2.str_Data(tmpInt%, 3) = rm.getString("NAS") AndAlso Not g_PgmData2.str_Data(tmpInt%, 3) = rm.getString("NAS_E") Then
                                If Not g_PgmData2.str_Data(tmpInt%, 3) = "" Then

                                    tmpData = CSng(g_PgmData2.str_Data(tmpInt%, 3))
                                    intChangeY = intZero_Y - ((tmpData - fltPressMin) / fltPressKeta) * TP

                                    If tmpInt% = 1 Then
                                        intTmep_Y1 = intChangeY
                                        If g_PgmData2.DataIdxInf.lngStartInfPress = 2 Then
                                            intTmep_Y1 = intZero_Y - ((CType(NUD_StartPress.Value, Single) - fltPressMin) / fltPressKeta) * TP
                                        End If
                                    ElseIf g_PgmData2.str_Data(tmpInt% - 1, 3) = "NOTHING" Then
                                        intTmep_Y1 = intChangeY
                                    ElseIf g_PgmData2.str_Data(tmpInt% - 1, 3) = rm.getString("NAS") Then
                                        intTmep_Y1 = intChangeY
                                    ElseIf g_PgmData2.str_Data(tmpInt% - 1, 3) = rm.getString("NAS_E") Then
                                        intTmep_Y1 = intChangeY
                                    ElseIf g_PgmData2.str_Data(tmpInt% - 1, 3) = "" Then
                                        flagHD = False
                                    Else
                                        tmpData = CSng(g_PgmData2.str_Data(tmpInt% - 1, 3))
                                        intTmep_Y1 = intZero_Y - ((tmpData - fltPressMin) / fltPressKeta) * TP

                                    End If

                                    If flagHD Then
                                        If g_PgmData2.str_Data(tmpInt%, 14) = rm.getString("ON_F") Then
                                            g.DrawLine(pen4L, intTmep_X1, intTmep_Y1, intTmep_X2, intChangeY)
                                        Else
                                            g.DrawLine(pen4L, intTmep_X1, intTmep_Y1, intTmep_X1, intChangeY)
                                            g.DrawLine(pen4L, intTmep_X1, intChangeY, intTmep_X2, intChangeY)
                                        End If
                                    End If

                                End If
                            End If
                        End If
                    End If
                    '-------------------------------------- ADD 2015/12/17


                    flagHD = True

                    '湿度
                    If Not g_PrgInit.PrgInit.lngHumi = 0 Then


                        If Not g_PgmData2.str_Data(tmpInt%, 1) = "NOTHING" Then
                            If Not g_PgmData2.str_Data(tmpInt%, 1) = rm.getString("NAS") AndAlso Not g_PgmData2.str_Data(tmpInt%, 1) = rm.getString("NAS_E") Then
                                If Not g_PgmData2.str_Data(tmpInt%, 1) = "" Then

                                    '外気OFFの時はグラフ出力しない
                                    If Not g_PgmData2.str_Data(tmpInt%, 2) = "NOTHING" Then
                                        If Not g_PgmData2.str_Data(tmpInt%, 2) = rm.getString("NAS") AndAlso Not g_PgmData2.str_Data(tmpInt%, 2) = rm.getString("NAS_E") Then
                                            If Not g_PgmData2.str_Data(tmpInt%, 2) = "" Then
                                                tmpData = CSng(g_PgmData2.str_Data(tmpInt%, 2))
                                                intChangeY = intZero_Y - ((tmpData - fltHumiYMin) / flthumiKeta) * TP

                                                If tmpInt% = 1 Then
                                                    intTmep_Y1 = intChangeY
                                                    If g_PgmData2.DataIdxInf.lngStartInfHumi = 2 Then
                                                        intTmep_Y1 = intZero_Y - ((CType(NUD_StartHumi.Value, Single) - fltHumiYMin) / flthumiKeta) * TP
                                                    End If
                                                ElseIf g_PgmData2.str_Data(tmpInt% - 1, 2) = "NOTHING" Then
                                                    intTmep_Y1 = intChangeY
                                                ElseIf g_PgmData2.str_Data(tmpInt% - 1, 2) = rm.getString("NAS") Then
                                                    intTmep_Y1 = intChangeY
                                                ElseIf g_PgmData2.str_Data(tmpInt% - 1, 2) = rm.getString("NAS_E") Then
                                                    intTmep_Y1 = intChangeY
                                                ElseIf g_PgmData2.str_Data(tmpInt% - 1, 2) = "" Then
                                                    ' Unlike the other series, an empty previous
                                                    ' humidity value still sets the start height, but
                                                    ' drawing is suppressed for this step anyway.
                                                    intTmep_Y1 = intChangeY
                                                    flagHD = False
                                                Else
                                                    ' When the previous humidity value is valid, the
                                                    ' previous column 1 is also checked. If it is a
                                                    ' marker the segment starts flat, and if it is empty
                                                    ' the segment is skipped. A humidity segment
                                                    ' therefore joins only from a step where both
                                                    ' columns held values.
                                                    If g_PgmData2.str_Data(tmpInt% - 1, 1) = "NOTHING" Then
                                                        intTmep_Y1 = intChangeY

                                                    ElseIf g_PgmData2.str_Data(tmpInt% - 1, 1) = rm.getString("NAS") Then
                                                        intTmep_Y1 = intChangeY

                                                    ElseIf g_PgmData2.str_Data(tmpInt% - 1, 1) = rm.getString("NAS_E") Then
                                                        intTmep_Y1 = intChangeY

                                                    ElseIf g_PgmData2.str_Data(tmpInt% - 1, 1) = "" Then
                                                        intTmep_Y1 = intChangeY
                                                        flagHD = False
                                                    Else
                                                        tmpData = CSng(g_PgmData2.str_Data(tmpInt% - 1, 2))
                                                        intTmep_Y1 = intZero_Y - ((tmpData - fltHumiYMin) / flthumiKeta) * TP
                                                    End If
                                                End If

                                                If flagHD Then
                                                    If g_PgmData2.str_Data(tmpInt%, 13) = rm.getString("ON_F") Then
                                                        g.DrawLine(pen2, intTmep_X1, intTmep_Y1, intTmep_X2, intChangeY)
                                                    Else
                                                        g.DrawLine(pen2, intTmep_X1, intTmep_Y1, intTmep_X1, intChangeY)
                                                        g.DrawLine(pen2, intTmep_X1, intChangeY, intTmep_X2, intChangeY)
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If

                    End If

                    flagHD = True

                    '温度
                    If Not g_PgmData2.str_Data(tmpInt%, 1) = "NOTHING" Then
                        If Not g_PgmData2.str_Data(tmpInt%, 1) = rm.getString("NAS") AndAlso Not g_PgmData2.str_Data(tmpInt%, 1) = rm.getString("NAS_E") Then
                            If Not g_PgmData2.str_Data(tmpInt%, 1) = "" Then

                                tmpData = CSng(g_PgmData2.str_Data(tmpInt%, 1))
                                intChangeY = intZero_Y - ((tmpData - fltTempMin) / fltTempKeta) * TP

                                If tmpInt% = 1 Then
                                    intTmep_Y1 = intChangeY
                                    If g_PgmData2.DataIdxInf.lngStartInfTemp = 2 Then
                                        intTmep_Y1 = intZero_Y - ((CType(NUD_StartTemp.Value, Single) - fltTempMin) / fltTempKeta) * TP
                                    End If
                                ElseIf g_PgmData2.str_Data(tmpInt% - 1, 1) = "NOTHING" Then
                                    intTmep_Y1 = intChangeY
                                ElseIf g_PgmData2.str_Data(tmpInt% - 1, 1) = rm.getString("NAS") Then
                                    intTmep_Y1 = intChangeY
                                ElseIf g_PgmData2.str_Data(tmpInt% - 1, 1) = rm.getString("NAS_E") Then
                                    intTmep_Y1 = intChangeY
                                ElseIf g_PgmData2.str_Data(tmpInt% - 1, 1) = "" Then
                                    flagHD = False
                                Else
                                    tmpData = CSng(g_PgmData2.str_Data(tmpInt% - 1, 1))
                                    intTmep_Y1 = intZero_Y - ((tmpData - fltTempMin) / fltTempKeta) * TP
                                End If

                                If flagHD Then
                                    If g_PgmData2.str_Data(tmpInt%, 11) = rm.getString("ON_F") Then
                                        g.DrawLine(pen1, intTmep_X1, intTmep_Y1, intTmep_X2, intChangeY)
                                    Else
                                        g.DrawLine(pen1, intTmep_X1, intTmep_Y1, intTmep_X1, intChangeY)
                                        g.DrawLine(pen1, intTmep_X1, intChangeY, intTmep_X2, intChangeY)
                                    End If
                                End If

                            End If
                        End If
                    End If
                End If


                ' The left edge advances on every pass, including skipped steps, so the slots stay
                ' aligned with the gridlines drawn later.
                intTmep_X1 = intTmep_X2

            Next

            'X座標の塗りつぶし
            intTmep_X1 = LP
            ' From here on, X1..X2 = 60..860 and Y1..Y2 = 17..112 describe the plot rectangle.
            intTmep_X2 = LP + RP
            intTmep_Y1 = BP
            intTmep_Y2 = BP + TP

            '白塗り潰し
            With picSource
                ' The white fills cover the area outside the plot, hiding parts of lines that
                ' overshoot because values beyond a series' min or max map above 17 or below 112.
                ' The top fill covers only rows 0 to 12.
                g.FillRectangle(Brushes.White, 0, 0, .Width, 12)
                g.FillRectangle(Brushes.White, 0, intTmep_Y2, .Width, .Height)
                g.FillRectangle(Brushes.White, CSng(0), CSng(0), CSng(intTmep_X1), CSng(.Height))
                g.FillRectangle(Brushes.White, CSng(intTmep_X2), CSng(0), CSng(.Width), CSng(.Height))
            End With

            '目盛り設定
            apoints(0).X = intTmep_X1 : apoints(0).Y = intTmep_Y1
            apoints(1).X = intTmep_X1 : apoints(1).Y = intTmep_Y2
            apoints(2).X = intTmep_X2 : apoints(2).Y = intTmep_Y2
            apoints(3).X = intTmep_X2 : apoints(3).Y = intTmep_Y1
            ' DrawLines has no segment from the last point back to the first, so the frame has no
            ' top edge.
            g.DrawLines(Pens.Black, apoints)

            'x座標目盛り補助線の描画
            For i = 0 To intStepCnt
                intTanni = intTmep_X1 + (RP / intStepCnt) * i
                If (i > 0) And (i < intStepCnt) Then
                    g.DrawLine(penL, intTanni, intTmep_Y1, intTanni, intTmep_Y2)
                End If

                ' Each boundary is labelled with the step that ends there, placed 8 px to its left
                ' under the bottom edge. For example, with intTopStep 20 and 10 steps, the labels
                ' run from 20 to 30 and step 21 fills the slot between labels 20 and 21.
                tmpInt% = i + intTopStep
                If tmpInt% <= 99 Then
                    g.DrawString(tmpInt%.ToString, fnt, Brushes.Black, intTanni - 8, intTmep_Y2)
                End If
            Next

            '時間文字の描画
            g.DrawString(rm.getString("STEP_N"), fnt, Brushes.Black, intTmep_X2 + 10, intTmep_Y2 + 3)

            '温度の表示
            g.DrawString(rm.getString("TEMP") & "[" & rm.getString("ONDO") & "]", fnt, Brushes.Black, 10, 0)

            ' The left axis shows the temperature limits at the top and bottom edges; the minimum
            ' label is lifted 9 px so it stays level with the bottom edge.
            g.DrawString(fltTempMax.ToString, fnt, Brushes.Black, 30, intTmep_Y1)

            g.DrawString(fltTempMin.ToString, fnt, Brushes.Black, 30, intTmep_Y2 - 9)

            g.DrawString(rm.getString("TEMPSP"), fnt, Brushes.Red, 200, 0)

            'オートグラフィック
            g.DrawLine(pen1, 130, 5, 190, 5)

            '凡例
            Dim int_shift As Integer = 280

            ' The pair of flags selects the right axis: humidity only, pressure only, or both.
            ' When both are shown, humidity limits go at X2 + 10 and pressure limits at X2 + 70.
            ' Any other combination draws no right axis and no entry for either series.
            If g_PrgInit.PrgInit.lngHumi = 1 And g_PrgInit.PrgInit.lngPress = 0 Then
                g.DrawString(rm.getString("HUMI") & "[" & rm.getString("PRH") & "]", fnt, Brushes.Black, intTmep_X2 - 20, 0)
                g.DrawString(fltHumiYMAx.ToString, fnt, Brushes.Black, intTmep_X2 + 10, intTmep_Y1)
                g.DrawString(fltHumiYMin.ToString, fnt, Brushes.Black, intTmep_X2 + 10, intTmep_Y2 - 9)
                g.DrawString(rm.getString("HUMISP"), fnt, Brushes.Blue, int_shift + 70, 0)
                g.DrawLine(pen2, int_shift, 5, int_shift + 60, 5)
                int_shift = int_shift + 150
            ElseIf g_PrgInit.PrgInit.lngHumi = 0 And g_PrgInit.PrgInit.lngPress = 1 Then
                g.DrawString(rm.getString("PRESS") & "[" & rm.getString("KPA") & "]", fnt, Brushes.Black, intTmep_X2 - 20, 0)
                g.DrawString(fltPressMax.ToString, fnt, Brushes.Black, intTmep_X2 + 10, intTmep_Y1)
                g.DrawString(fltPressMin.ToString, fnt, Brushes.Black, intTmep_X2 + 10, intTmep_Y2 - 9)
                g.DrawString(rm.getString("PRESSSP"), fnt, Brushes.Green, int_shift + 70, 0)
                g.DrawLine(pen4L, int_shift, 5, int_shift + 60, 5)
                int_shift = int_shift + 150
            ElseIf g_PrgInit.PrgInit.lngHumi = 1 And g_PrgInit.PrgInit.lngPress = 1 Then
                g.DrawString(rm.getString("HUMI") & "/" & rm.getString("PRESS") & "[" & rm.getString("PRH") & "/" & rm.getString("KPA") & "]", fnt, Brushes.Black, intTmep_X2 - 50, 0)
                g.DrawString(fltHumiYMAx.ToString, fnt, Brushes.Black, intTmep_X2 + 10, intTmep_Y1)
                g.DrawString(fltHumiYMin.ToString, fnt, Brushes.Black, intTmep_X2 + 10, intTmep_Y2 - 9)
                g.DrawString(rm.getString("HUMISP"), fnt, Brushes.Blue, int_shift + 70, 0)
                g.DrawLine(pen2, int_shift, 5, int_shift + 60, 5)
                int_shift = int_shift + 150

                g.DrawString(fltPressMax.ToString, fnt, Brushes.Black, intTmep_X2 + 70, intTmep_Y1)
                g.DrawString(fltPressMin.ToString, fnt, Brushes.Black, intTmep_X2 + 70, intTmep_Y2 - 9)
                g.DrawString(rm.getString("PRESSSP"), fnt, Brushes.LimeGreen, int_shift + 70, 0)
                g.DrawLine(pen4L, int_shift, 5, int_shift + 60, 5)
                int_shift = int_shift + 150
            End If

            ' The column 4 legend entry appears only when lngWallTemp is exactly 1.
            If g_PrgInit.PrgInit.lngWallTemp = 1 Then
                g.DrawString(rm.getString("WALLTEMPSP"), fnt, Brushes.Chocolate, int_shift + 70, 0)
                g.DrawLine(pen5L, int_shift, 5, int_shift + 60, 5)
            End If

            pic_Graph.Visible = True

            '****************************************************************************
            '頭出しボタン制御
            '****************************************************************************
            cmd_Left.Enabled = intTopStep > 0
            cmd_Right.Enabled = intTopStep < 99 - intStepCnt
            cmd_LeftP.Enabled = intTopStep > 0
            cmd_RightP.Enabled = intTopStep < 99 - intStepCnt
        Catch ex As Exception
            ' On any failure the picture box is made visible again so it is not left hidden. The
            ' message box is shown, and the scroll buttons keep their previous state.
            pic_Graph.Visible = True
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' The Nothing checks are needed because an early exit or an exception can happen
            ' before some objects exist. The Graphics is disposed here as well, so each call draws
            ' on a fresh one from AutoGraphics.
            If fnt IsNot Nothing Then fnt.Dispose()
            If pen1 IsNot Nothing Then pen1.Dispose()
            If pen2 IsNot Nothing Then pen2.Dispose()
            If penL IsNot Nothing Then penL.Dispose()
            If pen4L IsNot Nothing Then pen4L.Dispose()
            If pen5L IsNot Nothing Then pen5L.Dispose()
            If g IsNot Nothing Then g.Dispose()
        End Try
    End Sub

End Class
End Namespace
