' Draws a step-program chart onto a picture box's bitmap and keeps the chart's scroll buttons in
' step with it. GraphMove plots pressure, humidity and temperature set-point traces for a window
' of steps from g_PgmData1. It then whitens everything outside the plot box and draws the frame,
' grid, step numbers, axis limits and legends. GraphMove gets its drawing surface from
' AutoGraphics, which creates the picture box's bitmap on first use. NumericUpDown_Leave pushes a
' spinner's value to its maximum, then its minimum, then back, so a fresh value assignment always
' takes place.
Partial Public Class FrmEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws columns for steps intTopStep+1 through intTopStep+intStepCnt, stopping at step 99,
    ''' across a fixed 800-pixel-wide plot. Each step is drawn in three passes in a fixed order:
    ''' pressure, then humidity, then temperature. Each pass compares the step with the step before
    ''' it to choose where its line segment starts. intStepCnt must be nonzero because the column
    ''' width is 800 / intStepCnt.
    ''' </summary>
    Private Sub GraphMove(ByRef picSource As PictureBox, ByVal intTopStep As Integer, ByVal intStepCnt As Integer)

        Dim intLoopCnt As Integer
        Dim intStep As Integer
        Dim grpWORK As Graphics
        Dim txtFont As Font

        Dim penTemp As Pen
        Dim penHumi As Pen
        Dim linePen As Pen

        Dim sngGraphLeft As Single
        Dim sngTempHeight As Single
        Dim sngGraphWidth As Single
        Dim sngGraphHight As Single
        Dim sngStepPos As Single

        Dim lngStepNowX As Long
        Dim lngStepAftX As Long
        Dim intStepNowY As Integer
        Dim intStepBefY As Integer
        Dim sngHumiHeight As Single

        ' Only filled after the traces are drawn; it holds the plot box corners (left-top,
        ' left-bottom, right-bottom, right-top).
        Dim ptBorder(3) As Point

        Dim sngTempMax As Single
        Dim sngTempMin As Single
        Dim sngHumiMax As Single
        Dim sngHumiMin As Single
        Dim sngTempLen As Single
        Dim sngHumiLen As Single

        Dim sngPress As Single
        Dim sngHumi As Single
        Dim sngTemp As Single
        Dim sngGraphHeight As Single
        Dim penPress As Pen
        Dim sngPressMax As Single
        Dim sngPressMin As Single
        Dim sngPressLen As Single

        ' Cleared when the previous step of a trace has an empty cell, which suppresses that
        ' trace's segment for the current step; it is set True again before each trace.
        Dim bleSetStartPoint As Boolean
        Try
            ' While BleGraph is True nothing is drawn, the picture box is left as it is, and the
            ' buttons keep their state.
            If BleGraph = True Then
                Exit Sub
            End If

            grpWORK = AutoGraphics(picSource)

            ' The font family name comes from the resource manager; the font, like every pen
            ' created below, is disposed in Finally.
            txtFont = New Font(rm.getString("FONT").ToString, 8)

            penTemp = New Pen(Color.Red)
            penHumi = New Pen(Color.Blue)

            linePen = New Pen(Color.Black)
            linePen.DashStyle = Drawing2D.DashStyle.Dash

            ' The plot box runs from x = 60 to 860 and from y = 12 (sngTempHeight) to 112, so its
            ' height is 100 pixels.
            sngGraphLeft = 60
            sngTempHeight = 12
            sngGraphWidth = 800
            sngGraphHight = 100

            ' sngGraphHeight is the y of the value-axis minimum, and a value v maps to y = 112 -
            ' (v - min) / (max - min) * 100. For example, with a temperature range of -40 to 100,
            ' v = 30 gives 112 - 70/140*100 = 62.
            sngGraphHeight = sngTempHeight + sngGraphHight

            sngTempMin = g_PgmData1.str_GTempMin
            sngTempMax = g_PgmData1.str_GTempMax
            ' If max equals min, the later divisions give a non-finite Single, and the conversion
            ' to Integer throws into the Catch below.
            sngTempLen = sngTempMax - sngTempMin

            ' The humidity axis limits are rounded outward to whole numbers and come from the init
            ' settings, not from the program data.
            sngHumiMin = CType(Math.Floor(CType(g_PrgInit.PrgInit.lngHumiMin, Double)), Single)
            sngHumiMax = CType(Math.Ceiling(CType(g_PrgInit.PrgInit.lngHumiMax, Double)), Single)
            sngHumiLen = CType(sngHumiMax - sngHumiMin, Single)

            penPress = New Pen(Color.LimeGreen)

            sngPressMin = g_PgmData1.str_GPressMin
            sngPressMax = g_PgmData1.str_GPressMax
            sngPressLen = CType(sngPressMax - sngPressMin, Single)

            bleSetStartPoint = False
            ' pic_Graph is hidden during the redraw, then shown again at the end or in the Catch.
            pic_Graph.Visible = False
            grpWORK.Clear(Color.White)
            lngStepNowX = CType(sngGraphLeft, Long)

            For intLoopCnt = 1 To intStepCnt
                ' Each column ends at 60 + 800 / intStepCnt * intLoopCnt. With intStepCnt = 10,
                ' the first column spans x 60 to 140 and the last ends at 860.
                lngStepAftX = CType(sngGraphLeft + sngGraphWidth / intStepCnt * intLoopCnt, Long)
                intStep = intLoopCnt + intTopStep
                ' Steps above 99 get no traces, but the grid and frame are still drawn across the
                ' full width.
                If intStep <= 99 Then

                    bleSetStartPoint = True
                    ' The pressure trace is drawn when lngPress is 1 and lngType is neither 0 nor 5.
                    If g_PrgInit.PrgInit.lngPress = 1 And (g_PrgInit.PrgInit.lngType <> 0 And 5 <> g_PrgInit.PrgInit.lngType) Then

                        ' No pressure point is drawn when column 5 holds one of the four mode
                        ' strings, or when column 3 holds a no-value marker ("NOTHING", NAS,
                        ' NAS_E) or is empty.
                        If g_PgmData1.str_Data(intStep, 5) <> rm.getString("AIREXPOSURE") AndAlso g_PgmData1.str_Data(intStep, 5) <> rm.getString("VACUUMING") Then
                            If g_PgmData1.str_Data(intStep, 5) <> rm.getString("INERT") Then
                                If g_PgmData1.str_Data(intStep, 5) <> rm.getString("OFF_F") Then
                                    If g_PgmData1.str_Data(intStep, 3) <> "NOTHING" Then
                                        If g_PgmData1.str_Data(intStep, 3) <> rm.getString("NAS") Then
                                            If g_PgmData1.str_Data(intStep, 3) <> rm.getString("NAS_E") Then
                                                If g_PgmData1.str_Data(intStep, 3) <> "" Then
                                                    ' A non-numeric cell makes this conversion throw,
                                                    ' which ends the whole drawing in the Catch.
                                                    sngPress = CType(g_PgmData1.str_Data(intStep, 3), Single)
                                                    intStepNowY = CType(sngGraphHeight - (sngPress - sngPressMin) / sngPressLen * sngGraphHight, Integer)
                                                    ' For step 1 the segment starts level with its own
                                                    ' value, unless the start-info flag is 2; in that
                                                    ' case it starts from the start-pressure spinner's
                                                    ' value.
                                                    If intStep = 1 Then
                                                        intStepBefY = intStepNowY
                                                        If g_PgmData1.DataIdxInf.lngStartInfPress = 2 Then
                                                            intStepBefY = CType(sngGraphHeight - (NUD_StartPress.Value - sngPressMin) / sngPressLen * sngGraphHight, Integer)
                                                        End If
                                                    Else
                                                        ' If the previous step held a no-value marker or one
                                                        ' of the four modes, the segment starts at the
                                                        ' current value, so no jump is drawn from the
                                                        ' previous level.
                                                        If g_PgmData1.str_Data(intStep - 1, 3) = "NOTHING" Then
                                                            intStepBefY = intStepNowY
                                                        ElseIf g_PgmData1.str_Data(intStep - 1, 3) = rm.getString("NAS") Then
                                                            intStepBefY = intStepNowY
                                                        ElseIf g_PgmData1.str_Data(intStep - 1, 3) = rm.getString("NAS_E") Then
                                                            intStepBefY = intStepNowY
                                                        ElseIf g_PgmData1.str_Data(intStep - 1, 3) = "" Then
                                                            ' intStepBefY is not reassigned here, but the
                                                            ' cleared flag means no pressure segment is drawn
                                                            ' for this step.
                                                            bleSetStartPoint = False
                                                        ElseIf g_PgmData1.str_Data(intStep - 1, 5) = rm.getString("AIREXPOSURE") OrElse g_PgmData1.str_Data(intStep - 1, 5) = rm.getString("VACUUMING") _
                                                            OrElse g_PgmData1.str_Data(intStep - 1, 5) = rm.getString("INERT") OrElse g_PgmData1.str_Data(intStep - 1, 5) = rm.getString("OFF_F") Then
                                                            intStepBefY = intStepNowY
                                                        Else
                                                            sngPress = CType(g_PgmData1.str_Data(intStep - 1, 3), Single)
                                                            intStepBefY = CType(sngGraphHeight - (sngPress - sngPressMin) / sngPressLen * sngGraphHight, Integer)
                                                        End If
                                                    End If

                                                    ' When column 14 equals ON_F, one sloped line runs
                                                    ' from the previous level at the column's left edge
                                                    ' to the new level at its right edge. Otherwise a
                                                    ' vertical jump at the left edge is followed by a
                                                    ' flat line across the column.
                                                    If bleSetStartPoint = True Then
                                                        If g_PgmData1.str_Data(intStep, 14) = rm.getString("ON_F") Then
                                                            grpWORK.DrawLine(penPress, lngStepNowX, intStepBefY, lngStepAftX, intStepNowY)
                                                        Else
                                                            grpWORK.DrawLine(penPress, lngStepNowX, intStepBefY, lngStepNowX, intStepNowY)
                                                            grpWORK.DrawLine(penPress, lngStepNowX, intStepNowY, lngStepAftX, intStepNowY)
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Reset, because the pressure pass may have cleared the flag for this step.
                    bleSetStartPoint = True
                    ' A humidity point needs both a temperature value in column 1 and a humidity
                    ' value in column 2; either cell holding a marker or being empty skips it.
                    If g_PrgInit.PrgInit.lngHumi <> 0 Then
                        If g_PgmData1.str_Data(intStep, 1) <> "NOTHING" Then
                            If g_PgmData1.str_Data(intStep, 1) <> rm.getString("NAS") Then
                                If g_PgmData1.str_Data(intStep, 1) <> rm.getString("NAS_E") Then
                                    If g_PgmData1.str_Data(intStep, 1) <> "" Then
                                        If g_PgmData1.str_Data(intStep, 2) <> "NOTHING" Then
                                            If g_PgmData1.str_Data(intStep, 2) <> rm.getString("NAS") Then
                                                If g_PgmData1.str_Data(intStep, 2) <> rm.getString("NAS_E") Then
                                                    If g_PgmData1.str_Data(intStep, 2) <> "" Then
                                                        sngHumi = CType(g_PgmData1.str_Data(intStep, 2), Single)
                                                        intStepNowY = CType(sngGraphHeight - (sngHumi - sngHumiMin) / sngHumiLen * sngGraphHight, Integer)
                                                        If intStep = 1 Then
                                                            intStepBefY = intStepNowY
                                                            ' The step-1 humidity start uses the start-humidity
                                                            ' spinner only when lngStartInfHumi is 2.
                                                            If g_PgmData1.DataIdxInf.lngStartInfHumi = 2 Then intStepBefY = CType(sngGraphHeight - (NUD_StartHumi.Value - sngHumiMin) / sngHumiLen * sngGraphHight, Integer)
                                                        Else
                                                            If g_PgmData1.str_Data(intStep - 1, 2) = "NOTHING" Then
                                                                intStepBefY = intStepNowY
                                                            ElseIf g_PgmData1.str_Data(intStep - 1, 2) = rm.getString("NAS") Then
                                                                intStepBefY = intStepNowY
                                                            ElseIf g_PgmData1.str_Data(intStep - 1, 2) = rm.getString("NAS_E") Then
                                                                intStepBefY = intStepNowY
                                                            ElseIf g_PgmData1.str_Data(intStep - 1, 2) = "" Then
                                                                intStepBefY = intStepNowY
                                                                ' If the previous step's humidity or temperature
                                                                ' cell is empty, the segment is suppressed. A marker
                                                                ' in either cell instead starts the segment at the
                                                                ' current level.
                                                                bleSetStartPoint = False
                                                            ElseIf g_PgmData1.str_Data(intStep - 1, 1) = "NOTHING" Then
                                                                intStepBefY = intStepNowY
                                                            ElseIf g_PgmData1.str_Data(intStep - 1, 1) = rm.getString("NAS") Then
                                                                intStepBefY = intStepNowY
                                                            ElseIf g_PgmData1.str_Data(intStep - 1, 1) = rm.getString("NAS_E") Then
                                                                intStepBefY = intStepNowY
                                                            ElseIf g_PgmData1.str_Data(intStep - 1, 1) = "" Then
                                                                intStepBefY = intStepNowY
                                                                bleSetStartPoint = False
                                                            Else
                                                                sngHumi = CType(g_PgmData1.str_Data(intStep - 1, 2), Single)
                                                                intStepBefY = CType(sngGraphHeight - (sngHumi - sngHumiMin) / sngHumiLen * sngGraphHight, Integer)
                                                            End If
                                                        End If

                                                        If bleSetStartPoint = True Then
                                                            If g_PgmData1.str_Data(intStep, 13) = rm.getString("ON_F") Then
                                                                grpWORK.DrawLine(penHumi, lngStepNowX, intStepBefY, lngStepAftX, intStepNowY)
                                                            Else
                                                                grpWORK.DrawLine(penHumi, lngStepNowX, intStepBefY, lngStepNowX, intStepNowY)
                                                                grpWORK.DrawLine(penHumi, lngStepNowX, intStepNowY, lngStepAftX, intStepNowY)
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Reset again, because the humidity pass may have cleared the flag; the
                    ' temperature trace does not depend on the lngHumi or lngPress settings.
                    bleSetStartPoint = True
                    If g_PgmData1.str_Data(intStep, 1) <> "NOTHING" Then
                        If g_PgmData1.str_Data(intStep, 1) <> rm.getString("NAS") Then
                            If g_PgmData1.str_Data(intStep, 1) <> rm.getString("NAS_E") Then
                                If g_PgmData1.str_Data(intStep, 1) <> "" Then

                                    sngTemp = CType(g_PgmData1.str_Data(intStep, 1), Single)
                                    ' Same mapping as the other traces, using the temperature
                                    ' range taken from g_PgmData1 (str_GTempMin and str_GTempMax).
                                    intStepNowY = CType(sngGraphHeight - (sngTemp - sngTempMin) / sngTempLen * sngGraphHight, Integer)
                                    If intStep = 1 Then
                                        intStepBefY = intStepNowY
                                        If g_PgmData1.DataIdxInf.lngStartInfTemp = 2 Then
                                            intStepBefY = CType(sngGraphHeight - (NUD_StartTemp.Value - sngTempMin) / sngTempLen * sngGraphHight, Integer)
                                        End If
                                    Else
                                        If g_PgmData1.str_Data(intStep - 1, 1) = "NOTHING" Then
                                            intStepBefY = intStepNowY
                                        ElseIf g_PgmData1.str_Data(intStep - 1, 1) = rm.getString("NAS") Then
                                            intStepBefY = intStepNowY
                                        ElseIf g_PgmData1.str_Data(intStep - 1, 1) = rm.getString("NAS_E") Then
                                            intStepBefY = intStepNowY
                                        ElseIf g_PgmData1.str_Data(intStep - 1, 1) = "" Then

                                            bleSetStartPoint = False
                                        Else
                                            sngTemp = CType(g_PgmData1.str_Data(intStep - 1, 1), Single)
                                            intStepBefY = CType(sngGraphHeight - (sngTemp - sngTempMin) / sngTempLen * sngGraphHight, Integer)
                                        End If
                                    End If

                                    If bleSetStartPoint = True Then
                                        If g_PgmData1.str_Data(intStep, 11) = rm.getString("ON_F") Then
                                            grpWORK.DrawLine(penTemp, lngStepNowX, intStepBefY, lngStepAftX, intStepNowY)
                                        Else
                                            grpWORK.DrawLine(penTemp, lngStepNowX, intStepBefY, lngStepNowX, intStepNowY)
                                            grpWORK.DrawLine(penTemp, lngStepNowX, intStepNowY, lngStepAftX, intStepNowY)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                ' The right edge of this column becomes the left edge of the next one, including
                ' for steps past 99 that draw nothing.
                lngStepNowX = lngStepAftX
            Next
            ' The loop variables are reused as the plot box corners: x 60 and 860, y 12 and 112.
            lngStepNowX = CType(sngGraphLeft, Long)
            intStepNowY = CType(sngTempHeight, Integer)
            lngStepAftX = CType(sngGraphLeft + sngGraphWidth, Long)
            intStepBefY = CType(sngTempHeight + sngGraphHight, Integer)
            With picSource
                ' Four white bands cover everything above, below, left and right of the box. They
                ' erase any trace that went past the box because its value lay outside the axis
                ' range.
                grpWORK.FillRectangle(Brushes.White, 0, 0, .Width, intStepNowY)
                grpWORK.FillRectangle(Brushes.White, 0, intStepBefY, .Width, .Height)
                grpWORK.FillRectangle(Brushes.White, 0, 0, CType(lngStepNowX, Single), CType(.Height, Single))
                grpWORK.FillRectangle(Brushes.White, CType(lngStepAftX, Single), 0, CType(.Width, Single), CType(.Height, Single))
            End With
            ptBorder(0).X = CType(lngStepNowX, Integer)
            ptBorder(0).Y = intStepNowY
            ptBorder(1).X = CType(lngStepNowX, Integer)
            ptBorder(1).Y = intStepBefY
            ptBorder(2).X = CType(lngStepAftX, Integer)
            ptBorder(2).Y = intStepBefY
            ptBorder(3).X = CType(lngStepAftX, Integer)
            ptBorder(3).Y = intStepNowY


            ' DrawLines does not close the figure, so only the left, bottom and right edges are
            ' drawn.
            grpWORK.DrawLines(Pens.Black, ptBorder)

            ' Runs one more time than the number of columns so that every column boundary gets a
            ' step label, including the left edge, which shows intTopStep itself.
            For intLoopCnt = 0 To intStepCnt
                sngStepPos = CType(lngStepNowX + sngGraphWidth / intStepCnt * intLoopCnt, Single)
                ' Dashed dividers are drawn only between columns, since the outer edges already
                ' belong to the frame.
                If intLoopCnt > 0 And intLoopCnt < intStepCnt Then grpWORK.DrawLine(linePen, sngStepPos, intStepNowY, sngStepPos, intStepBefY)
                intStep = intLoopCnt + intTopStep
                If intStep <= 99 Then
                    ' The label sits just below the bottom edge and is shifted 8 pixels left so it
                    ' roughly centres on the boundary.
                    grpWORK.DrawString(intStep.ToString, txtFont, Brushes.Black, CType(sngStepPos - 8, Single), CType(intStepBefY, Single))
                End If
            Next
            grpWORK.DrawString(rm.getString("STEP_N"), txtFont, Brushes.Black, CType(lngStepAftX + 10, Single), CType(intStepBefY + 3, Single))
            ' The temperature axis title and limits go on the left, and the red legend sample line
            ' is at x 230 to 290 on the top row.
            grpWORK.DrawString(rm.getString("TEMP") & "[" & rm.getString("ONDO") & "]", txtFont, Brushes.Black, CType(10, Single), 0)
            grpWORK.DrawString(CType(sngTempMax, Single).ToString, txtFont, Brushes.Black, CType(30, Single), CType(intStepNowY, Single))
            grpWORK.DrawString(CType(sngTempMin, Single).ToString, txtFont, Brushes.Black, CType(30, Single), CType(intStepBefY - 9, Single))
            'tempSP
            grpWORK.DrawString(rm.getString("TEMPSP"), txtFont, Brushes.Red, CType(300, Single), 0)
            grpWORK.DrawLine(penTemp, 230, 5, 290, 5)
            ' The humidity axis title, limits and legend go on the right side, using the same
            ' rounded limits that scale the humidity trace.
            If g_PrgInit.PrgInit.lngHumi <> 0 Then
                grpWORK.DrawString(rm.getString("HUMI") & "[" & rm.getString("PRH") & "]", txtFont, Brushes.Black, CType(lngStepAftX - 20, Single), 0)
                grpWORK.DrawString(CType(sngHumiMax, Single).ToString, txtFont, Brushes.Black, CType(lngStepAftX + 10, Single), CType(intStepNowY, Single))
                grpWORK.DrawString(CType(sngHumiMin, Single).ToString, txtFont, Brushes.Black, CType(lngStepAftX + 10, Single), CType(intStepBefY - 9, Single))
                'humiSP
                grpWORK.DrawString(rm.getString("HUMISP"), txtFont, Brushes.Blue, CType(500, Single), 0)
                grpWORK.DrawLine(penHumi, 430, 5, 490, 5)
            End If
            ' Uses the same condition as the pressure trace, so the pressure legend and limits
            ' appear only when that trace can be drawn. They use the same right-side positions and
            ' legend spot as humidity.
            If g_PrgInit.PrgInit.lngPress = 1 And (g_PrgInit.PrgInit.lngType <> 0 And 5 <> g_PrgInit.PrgInit.lngType) Then
                grpWORK.DrawString(rm.getString("PRESS") & "[" & rm.getString("HPA") & "]", txtFont, Brushes.Black, CType(lngStepAftX - 20, Single), 0)
                grpWORK.DrawString(CType(sngPressMax, Single).ToString, txtFont, Brushes.Black, CType(lngStepAftX + 10, Single), CType(intStepNowY, Single))
                grpWORK.DrawString(CType(sngPressMin, Single).ToString, txtFont, Brushes.Black, CType(lngStepAftX + 10, Single), CType(intStepBefY - 9, Single))
                'pressSP
                grpWORK.DrawString(rm.getString("PRESSSP"), txtFont, Brushes.Green, CType(500, Single), 0)
                grpWORK.DrawLine(penPress, 430, 5, 490, 5)
            End If


            pic_Graph.Visible = True
            ' Scrolling is allowed while the window stays within steps 1 to 99. For example, with
            ' intStepCnt = 10 the right buttons are enabled up to intTopStep = 88, and at 89 the
            ' window shows steps 90 to 99.
            cmd_Left.Enabled = intTopStep > 0
            cmd_Right.Enabled = intTopStep < 99 - intStepCnt
            cmd_LeftP.Enabled = intTopStep > 0
            cmd_RightP.Enabled = intTopStep < 99 - intStepCnt
        Catch ex As Exception
            ' Any failure, such as a bad cell or a zero axis range, leaves a partly drawn chart
            ' that is made visible again, and the message is shown. In this case the scroll
            ' buttons keep their previous state.
            pic_Graph.Visible = True
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Variables that were never assigned are still Nothing here, so an early exception
            ' does not break the cleanup. Disposing the Graphics leaves the bitmap in
            ' picSource.Image.
            If grpWORK IsNot Nothing Then grpWORK.Dispose()
            If txtFont IsNot Nothing Then txtFont.Dispose()
            If penTemp IsNot Nothing Then penTemp.Dispose()
            If penHumi IsNot Nothing Then penHumi.Dispose()
            If linePen IsNot Nothing Then linePen.Dispose()
            If penPress IsNot Nothing Then penPress.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns a new Graphics over the picture box's bitmap; each caller owns it and must dispose
    ''' it, as GraphMove does in Finally.
    ''' </summary>
    Private Function AutoGraphics(ByVal picSource As PictureBox) As Graphics

        ' The bitmap is created only once, at the client size of that moment, so later resizes
        ' keep the old bitmap size. A zero-sized client area makes the Bitmap constructor throw.
        If picSource.Image Is Nothing Then
            picSource.Image = New Bitmap(picSource.ClientRectangle.Width, picSource.ClientRectangle.Height)
        End If

        ' Graphics.FromImage needs a bitmap-based Image, which this method guarantees only when it
        ' created the image itself.
        AutoGraphics = Graphics.FromImage(picSource.Image)
    End Function

    ''' <summary>
    ''' NumericUpDown で文字列を入力後、Tabを押しても値が更新されない現象への対応
    ''' </summary>
    Private Sub NumericUpDown_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The sender must be a NumericUpDown; any other type throws an InvalidCastException
            ' into the Catch.
            With CType(sender, NumericUpDown)
                ' The current value is taken as an Integer, so a fractional value is rounded when
                ' it is written back.
                Dim lngWork As Integer = CType(.Value, Integer)
                'Upper Switch
                BleNUDChanged = True
                ' Setting Maximum and then Minimum means the final assignment always sets a value
                ' different from the current one, so the value is written again. BleNUDChanged is
                ' set before each forced change.
                .Value = .Maximum
                'Lower Switch
                BleNUDChanged = True
                .Value = .Minimum

                ' Restores the original value, which was inside Minimum to Maximum when it was
                ' read.
                .Value = lngWork
            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
End Class
