' Mouse handling for the graph editing picture box. MouseDown decides which step point may be
' dragged and stores its index in g_GEI.int_SelStep, or -1 for none; MouseMove reads that index
' while the left button is held. On every move MouseMove erases the overlay and redraws dotted
' preview segments for the current g_GEI.int_Mode, using the step arrays in g_GD for the kind in
' g_GEI.int_Kind. Clicks and previews are limited to a plot area of graph X 50..800 and graph Y
' 20..320. MoveModeNot draws the preview for the mode that toggles a point's bleNot flag.
Imports P_Editor.Module1

Namespace EditTri
Partial Public Class FrmEditTri
    Inherits System.Windows.Forms.Form

    Private intStaticValue As Integer

#Region "form"
    ''' <summary>
    ''' Picks the step to drag in Move or Time mode. The result is left only in g_GEI.int_SelStep,
    ''' with -1 meaning no drag target.
    ''' </summary>
    Private Sub Pic_GE_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Pic_GE.MouseDown
        Dim intSel As Integer
        Dim TimeInf As Long
        Dim DataInf As Integer
        Dim sngSelTime As Single
        Dim sngSelData As Single
        Dim lngGraphMin As Long = 50
        Dim lngGraphMax As Long = 800
        Dim intDtMin As Integer = 20
        Dim intDtMax As Integer = 320

        Try
            If g_GEI.int_Mode = enmMode.ModeNoSel Then Exit Sub
            ' Reset happens before any test, so every early exit below leaves no drag target. The
            ' NoSel check above returns before this reset.
            g_GEI.int_SelStep = -1

            ' The click is converted to time and data values and then back to graph coordinates,
            ' so the bounds test below uses the same scale as the drawn graph.
            sngSelTime = GetSelTime(e.X)
            sngSelData = GetSelData(e.Y, g_GEI.int_Kind)
            TimeInf = GetGraphTime(sngSelTime)
            DataInf = GetGraphData(sngSelData, g_GEI.int_Kind)
            ' Clicks outside the plot rectangle are ignored. For example, graph X 40 (below 50) or
            ' graph Y 330 (above 320) exits with nothing selected.
            If TimeInf < lngGraphMin Or TimeInf > lngGraphMax Then Exit Sub
            If DataInf < intDtMin Or DataInf > intDtMax Then Exit Sub
            Select Case g_GEI.int_Mode
                Case enmMode.ModeMove, enmMode.ModeTime
                    If e.Button = Windows.Forms.MouseButtons.Left Then
                        ' Only a positive SelDot result counts as a hit on a point, so index 0 can
                        ' never become the drag target.
                        intSel = SelDot(e)
                        If intSel > 0 Then
                            If g_GEI.int_Kind = enmKind.kindPress AndAlso g_GEI.int_Mode = enmMode.ModeMove Then
                                ' Pressure points whose intPressCtrl is 2, 3, 4 or 5 cannot be
                                ' dragged vertically in Move mode.
                                If g_GD(g_GEI.int_Kind).GDI(intSel).intPressCtrl = 5 OrElse
                                    g_GD(g_GEI.int_Kind).GDI(intSel).intPressCtrl = 4 OrElse
                                    g_GD(g_GEI.int_Kind).GDI(intSel).intPressCtrl = 3 OrElse
                                    g_GD(g_GEI.int_Kind).GDI(intSel).intPressCtrl = 2 Then
                                    g_GEI.int_SelStep = -1
                                    Exit Sub
                                End If
                            End If
                            ' In Time mode a point with intPressCtrl 4 cannot be shifted in time,
                            ' whatever kind is being edited.
                            If g_GEI.int_Mode = enmMode.ModeTime AndAlso g_GD(g_GEI.int_Kind).GDI(intSel).intPressCtrl = 4 Then
                                g_GEI.int_SelStep = -1
                                Exit Sub
                            End If
                            ' Only points without the bleNot flag can be dragged.
                            If (g_GD(g_GEI.int_Kind).GDI(intSel).bleNot = False) Then
                                ' The temperature curve's cngRate at the same index is checked for
                                ' every kind. A nonzero rate blocks dragging when the temperature
                                ' curve is edited, and blocks time shifts of any kind.
                                If g_GD(enmKind.kindTemp).GDI(intSel).cngRate <> 0 AndAlso _
                                    (g_GEI.int_Kind = enmKind.kindTemp OrElse g_GEI.int_Mode = enmMode.ModeTime) Then
                                    g_GEI.int_SelStep = -1
                                Else
                                    g_GEI.int_SelStep = intSel
                                End If

                            ElseIf g_GEI.int_Kind = enmKind.kindHumi AndAlso g_GEI.int_Mode = enmMode.ModeMove _
                                    AndAlso g_GD(enmKind.kindTemp).GDI(intSel).bleNot = False Then
                                g_GEI.int_SelStep = -1
                            Else
                                g_GEI.int_SelStep = -1
                            End If
                        Else
                            g_GEI.int_SelStep = -1
                        End If
                    End If
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Redraws the preview overlay on every mouse move. Early exits inside the Try still run the
    ''' Finally, which disposes G.
    ''' </summary>
    Private Sub Pic_GE_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Pic_GE.MouseMove

        Dim G As Graphics
        Dim objPen As System.Drawing.Pen
        Dim Po() As Point
        Dim intKind As Integer
        Dim cntGD As Integer
        Dim sngTime As Single
        Dim sngData As Single
        Dim lngX, lngY, lngSelStep As Long
        Dim intX, intY, intSelStep As Integer
        Dim intSel As Integer
        Dim boolGL As Boolean
        Dim sngBetween As Single
        Dim Pt As Point

        Dim intDtMin As Integer = 20
        Dim intDtMax As Integer = 320
        Dim lngGraphMin As Long = 50
        Dim lngGraphMax As Long = 800

        Dim intTimeNot As Integer

        Try
            ' While a point is being dragged in Time mode, GetSelTime also receives the index of
            ' the step before the dragged one.
            If e.Button = Windows.Forms.MouseButtons.Left AndAlso g_GEI.int_Mode = enmMode.ModeTime _
                AndAlso g_GEI.int_SelStep > 0 Then
                sngTime = GetSelTime(e.X, g_GEI.int_SelStep - 1)
            Else
                sngTime = GetSelTime(e.X)
            End If

            ' Time information is shown even in NoSel mode, because the display call comes before
            ' the mode check.
            NowTimeInfoDsp(Me, sngTime, e.Y)
            If g_GEI.int_Mode = enmMode.ModeNoSel Then Exit Sub

            ' The overlay is cleared and the box refreshed first, so the previous move's preview
            ' is erased before anything new is drawn.
            G = AutoGraphics(Pic_GE)
            G.Clear(System.Drawing.Color.Transparent)
            Pic_GE.Refresh()
            ' Po is a one-element buffer that EditLIne fills with the points of each segment
            ' before DrawLines is called.
            ReDim Po(0)
            intKind = g_GEI.int_Kind
            cntGD = g_GD(intKind).intCnt

            ' These four variables hold the plot bounds only for the range test below. Later they
            ' are reused as segment end coordinates.
            lngX = lngGraphMin
            lngY = lngGraphMax
            intX = intDtMin
            intY = intDtMax
            sngData = GetSelData(e.Y, g_GEI.int_Kind)
            ' lngSelStep and intSelStep are the cursor's graph X and Y, not step indices.
            lngSelStep = GetGraphTime(sngTime)
            intSelStep = GetGraphData(sngData, g_GEI.int_Kind)
            'ﾊﾝｲ OUT EXIT
            If lngSelStep < lngX Or lngSelStep > lngY Or intSelStep < intX Or intSelStep > intY Then
                ClearNowTimeInfo()
                Exit Sub
            End If
            ' The data value is replaced by the LimitCutSngData result and Y is recomputed, so
            ' previews are drawn at the returned value rather than at the raw cursor height.
            sngData = LimitCutSngData(sngData, g_GEI.int_Kind)
            intSelStep = GetGraphData(sngData, g_GEI.int_Kind)

            If g_GEI.int_Kind = enmKind.kindTemp Then
                objPen = g_objTempPen
            ElseIf g_GEI.int_Kind = enmKind.kindPress Then
                objPen = g_objPressPen
            Else
                objPen = g_objHumiPen
            End If
            ' The kind's shared pen object is changed in place, so later drawing with that pen
            ' object sees width 2 and the dotted style.
            objPen.Width = 2
            objPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot

            Select Case g_GEI.int_Mode
                Case enmMode.ModeAdd
                    ' Add mode with no points yet: a flat segment runs from the left plot edge (X
                    ' 50) to the cursor at the cursor's height, but only if the cursor time lies
                    ' within the HedDBInf minimum and maximum.
                    If cntGD <= 0 Then
                        If sngTime > g_PgmData3.HedDBInf.lngTimeMax OrElse sngTime < g_PgmData3.HedDBInf.lngTimeMin Then
                            ClearNowTimeInfo()
                            Exit Sub
                        End If
                        If EditLIne(lngX, intSelStep, lngSelStep, intSelStep, False, False, Po) Then
                            G.DrawLines(objPen, Po)
                        End If
                    ElseIf g_GD(intKind).GDI(cntGD).sngTime <= sngTime Then
                        sngBetween = sngTime - g_GD(intKind).GDI(cntGD).sngTime
                        If sngBetween Mod g_GEI.GJTime.sng_Grid > 0 OrElse _
                            sngBetween > g_PgmData3.HedDBInf.lngTimeMax OrElse _
                            sngBetween < g_PgmData3.HedDBInf.lngTimeMin Then
                            ClearNowTimeInfo()
                            Exit Sub
                        End If
                        lngX = GetGraphTime(g_GD(intKind).GDI(cntGD).sngTime)
                        ' If the last point is flagged bleNot, the segment starts at the cursor's
                        ' height and so is drawn flat.
                        If Not g_GD(intKind).GDI(cntGD).bleNot Then
                            intX = GetGraphData(g_GD(intKind).GDI(cntGD).sngData, intKind)
                        Else
                            intX = intSelStep
                        End If
                        boolGL = g_GD(intKind).GDI(cntGD).bleIncl
                        If EditLIne(lngX, intX, lngSelStep, intSelStep, boolGL, False, Po) Then
                            G.DrawLines(objPen, Po)
                        End If
                    Else 'GD EDIT 
                        ' The cursor lies before the last point. The loop walks back from the end
                        ' to the latest point whose time is not after the cursor, and intTimeNot
                        ' becomes that preceding point.
                        cntGD = g_GD(intKind).intCnt
                        Do Until cntGD < 0
                            If sngTime >= g_GD(intKind).GDI(cntGD).sngTime Then
                                intTimeNot = cntGD
                                Exit Do
                            Else
                                cntGD -= 1
                            End If
                        Loop
                        sngBetween = sngTime - g_GD(intKind).GDI(cntGD).sngTime
                        If sngBetween Mod g_GEI.GJTime.sng_Grid > 0 OrElse _
                            sngBetween > g_PgmData3.HedDBInf.lngTimeMax OrElse _
                            sngBetween < g_PgmData3.HedDBInf.lngTimeMin Then
                            ClearNowTimeInfo()
                            Exit Sub
                        End If
                        ' Inserting between intTimeNot and the next point draws nothing when both
                        ' of those points are flagged bleNot.
                        If g_GD(intKind).GDI(intTimeNot).bleNot = False OrElse _
                            g_GD(intKind).GDI(intTimeNot + 1).bleNot = False Then
                            lngX = GetGraphTime(g_GD(intKind).GDI(intTimeNot).sngTime)
                            ' For index 0, when the kind's start setting equals 2, the segment
                            ' starts at the value in the matching start up-down control instead of
                            ' at the cursor height.
                            If intTimeNot = 0 Then

                                If intKind = enmKind.kindTemp And g_PgmData3.DataIdxInf.lngStartInfTemp = 2 Then
                                    intY = GetGraphData(NUD_StartTemp.Value, intKind)
                                ElseIf intKind = enmKind.kindHumi And g_PgmData3.DataIdxInf.lngStartInfHumi = 2 Then
                                    intY = GetGraphData(NUD_StartHumi.Value, intKind)
                                ElseIf intKind = enmKind.kindPress And g_PgmData3.DataIdxInf.lngStartInfPress = 2 Then
                                    intY = GetGraphData(NUD_StartPress.Value, intKind)
                                Else
                                    intY = intSelStep
                                End If
                            Else
                                ' IIf evaluates both branches, so GetGraphData runs even when the
                                ' bleNot branch is chosen.
                                intY = IIf(g_GD(intKind).GDI(intTimeNot).bleNot, intSelStep, _
                                             GetGraphData(g_GD(intKind).GDI(intTimeNot).sngData, intKind))
                            End If

                            ' The segment into the cursor takes its bleIncl flag from the
                            ' following point, because the new point will sit in front of it.
                            boolGL = g_GD(intKind).GDI(intTimeNot + 1).bleIncl
                            If EditLIne(lngX, intY, lngSelStep, intSelStep, boolGL, False, Po) Then
                                G.DrawLines(objPen, Po)
                            End If
                            ' A second segment runs from the cursor to the following point. It is
                            ' skipped when that point is flagged bleNot.
                            With g_GD(intKind).GDI(intTimeNot + 1)
                                lngX = GetGraphTime(.sngTime)
                                intY = GetGraphData(.sngData, intKind)
                                If .bleNot = False Then
                                    If EditLIne(lngSelStep, intSelStep, lngX, intY, .bleIncl, .bleNot, Po) Then
                                        G.DrawLines(objPen, Po)
                                    End If
                                End If
                            End With
                        End If
                    End If
                    ' The display is repeated with the Y value recomputed after the
                    ' LimitCutSngData call.
                    NowTimeInfoDsp(Me, sngTime, intSelStep)
                ' These modes highlight the hovered point with a 10-pixel circle centred on it.
                Case enmMode.ModeInfo, enmMode.ModeTime, enmMode.ModeMove, enmMode.ModeRate, enmMode.ModeDel
                    intSel = SelDot(e)
                    If intSel > 0 Then
                        lngX = GetGraphTime(g_GD(intKind).GDI(intSel).sngTime)
                        intX = GetGraphData(g_GD(intKind).GDI(intSel).sngData, intKind)
                        ' The Then branch is intentionally empty. While a point is being dragged,
                        ' no hover circle or nearby-step info is drawn.
                        If e.Button = Windows.Forms.MouseButtons.Left AndAlso (g_GEI.int_Mode = enmMode.ModeMove Or g_GEI.int_Mode = enmMode.ModeTime) AndAlso g_GEI.int_SelStep > 0 Then
                        Else
                            G.DrawEllipse(objPen, lngX - 5, intX - 5, 10, 10)
                            NearStepTimeInfoDsp(e)
                        End If

                        ' Delete mode previews the segment that would join the neighbours of the
                        ' hovered point. It is drawn only when a point follows it (intCnt >
                        ' intSel).
                        If g_GEI.int_Mode = enmMode.ModeDel Then
                            With g_GD(intKind)
                                If .intCnt > intSel Then
                                    lngX = GetGraphTime(.GDI(intSel - 1).sngTime)
                                    ' When the previous neighbour is point 0 and not flagged, the
                                    ' bridge starts at the start up-down value if the kind's start
                                    ' setting is 2 and the next point is not flagged. Otherwise it
                                    ' starts at the next point's height.
                                    If intSel - 1 = 0 And _
                                        Not .GDI(intSel - 1).bleNot Then
                                        If intKind = enmKind.kindTemp And _
                                        Not g_GD(intKind).GDI(intSel + 1).bleNot And g_PgmData3.DataIdxInf.lngStartInfTemp = 2 Then
                                            intX = GetGraphData(NUD_StartTemp.Value, intKind)
                                        ElseIf intKind = enmKind.kindHumi And _
                                            Not g_GD(intKind).GDI(intSel + 1).bleNot And g_PgmData3.DataIdxInf.lngStartInfHumi = 2 Then
                                            intX = GetGraphData(NUD_StartHumi.Value, intKind)
                                        ElseIf intKind = enmKind.kindPress And _
                                            Not g_GD(intKind).GDI(intSel + 1).bleNot And g_PgmData3.DataIdxInf.lngStartInfPress = 2 Then
                                            intX = GetGraphData(NUD_StartPress.Value, intKind)
                                        Else
                                            intX = GetGraphData(.GDI(intSel + 1).sngData, intKind)
                                        End If
                                    Else
                                        ' If the previous neighbour is flagged bleNot, the bridge
                                        ' starts at the next point's height.
                                        intX = IIf(.GDI(intSel - 1).bleNot, _
                                                       GetGraphData(.GDI(intSel + 1).sngData, intKind), _
                                                       GetGraphData(.GDI(intSel - 1).sngData, intKind))
                                    End If
                                    lngY = GetGraphTime(.GDI(intSel + 1).sngTime)
                                    intY = IIf(.GDI(intSel + 1).bleNot, _
                                                intX, GetGraphData(.GDI(intSel + 1).sngData, intKind))
                                    ' Nothing is drawn when the next point is flagged bleNot.
                                    If Not .GDI(intSel + 1).bleNot Then
                                        If EditLIne(lngX, intX, lngY, intY, .GDI(intSel + 1).bleIncl, _
                                                                .GDI(intSel + 1).bleNot, Po) Then
                                            G.DrawLines(objPen, Po)
                                        End If
                                    End If
                                End If
                            End With
                        End If
                    Else
                        ' When no point is under the cursor, the summed-time label and box are
                        ' hidden.
                        lbl_SumTimeG.Visible = False
                        txt_SumTimeG.Visible = False
                    End If
                    ' Drag preview. Move mode keeps the point's time and follows the cursor
                    ' height; Time mode keeps the point's height and follows the cursor time.
                    If e.Button = Windows.Forms.MouseButtons.Left AndAlso (g_GEI.int_Mode = enmMode.ModeMove Or g_GEI.int_Mode = enmMode.ModeTime) AndAlso _
                        g_GEI.int_SelStep > 0 Then
                        intSel = g_GEI.int_SelStep
                        If g_GEI.int_Mode = enmMode.ModeMove Then
                            lngSelStep = GetGraphTime(g_GD(intKind).GDI(intSel).sngTime)
                        ElseIf g_GEI.int_Mode = enmMode.ModeTime Then
                            intSelStep = GetGraphData(g_GD(intKind).GDI(intSel).sngData, intKind)
                        End If
                        If g_GEI.int_Mode = enmMode.ModeTime Then
                            ' Time mode passes the previous step index with the graph X, the same
                            ' way the top of this method does while dragging.
                            NowTimeInfoDsp(Me, GetSelTime(lngSelStep, intSel - 1), intSelStep, intSel)
                        Else
                            NowTimeInfoDsp(Me, GetSelTime(lngSelStep), intSelStep, intSel)
                        End If
                        ' The first preview segment runs from the previous point to the dragged
                        ' position.
                        With g_GD(intKind).GDI(intSel - 1)
                            lngX = GetGraphTime(.sngTime)
                            ' Dragging point 1 starts its segment at the start up-down value when
                            ' the kind's start setting is 2; otherwise it starts at the dragged
                            ' height.
                            If intSel = 1 Then
                                If intKind = enmKind.kindTemp And g_PgmData3.DataIdxInf.lngStartInfTemp = 2 Then
                                    intY = GetGraphData(NUD_StartTemp.Value, intKind)
                                ElseIf intKind = enmKind.kindHumi And g_PgmData3.DataIdxInf.lngStartInfHumi = 2 Then
                                    intY = GetGraphData(NUD_StartHumi.Value, intKind)
                                ElseIf intKind = enmKind.kindPress And g_PgmData3.DataIdxInf.lngStartInfPress = 2 Then
                                    intY = GetGraphData(NUD_StartPress.Value, intKind)
                                Else
                                    intY = intSelStep
                                End If
                            Else
                                intY = IIf(.bleNot, intSelStep, _
                                           GetGraphData(.sngData, intKind))
                            End If
                            ' In Time mode the preview is dropped if the cursor is before the
                            ' previous point, or if the gap is above HedDBInf.lngTimeMax or below
                            ' lngTimeMin. For example, with the previous point at 100 and a max of
                            ' 60, a cursor time of 170 gives a gap of 70, which is rejected.
                            If g_GEI.int_Mode <> enmMode.ModeMove Then
                                If sngTime < g_GD(intKind).GDI(intSel - 1).sngTime OrElse
                                    g_PgmData3.HedDBInf.lngTimeMax < sngTime - g_GD(intKind).GDI(intSel - 1).sngTime OrElse _
                                    g_PgmData3.HedDBInf.lngTimeMin > sngTime - g_GD(intKind).GDI(intSel - 1).sngTime Then
                                    ClearNowTimeInfo()
                                    Exit Sub
                                End If
                            End If
                            ' The segment into the dragged point keeps that point's own bleIncl
                            ' flag.
                            If EditLIne(lngX, intY, lngSelStep, intSelStep, g_GD(intKind).GDI(intSel).bleIncl, False, Po) Then
                                G.DrawLines(objPen, Po)
                            End If
                        End With
                        ' Only Move mode draws the segment out to the next point, and only when
                        ' one exists and it is not flagged bleNot. In Time mode that segment is
                        ' not previewed.
                        If g_GEI.int_Mode = enmMode.ModeMove AndAlso _
                            g_GD(intKind).intCnt > g_GEI.int_SelStep Then
                            With g_GD(intKind).GDI(intSel + 1)
                                lngX = GetGraphTime(.sngTime)
                                intX = GetGraphData(.sngData, intKind)
                                If .bleNot = False Then
                                    If EditLIne(lngSelStep, intSelStep, lngX, intX, .bleIncl, .bleNot, Po) Then
                                        G.DrawLines(objPen, Po)
                                    End If
                                End If
                            End With
                        End If
                    End If

                ' SelLine's index names the segment ending at that point. The preview redraws that
                ' segment with its bleIncl flag inverted, using a solid pen.
                Case enmMode.ModeIncl
                    intSel = SelLine(e)
                    If intSel > 0 Then
                        ' Segments touching a bleNot point cannot be previewed in this mode.
                        If g_GD(intKind).GDI(intSel).bleNot OrElse g_GD(intKind).GDI(intSel - 1).bleNot Then
                            ClearNowTimeInfo()
                            Exit Sub
                        End If
                        objPen.Width = 2
                        objPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
                        With g_GD(intKind)
                            lngX = GetGraphTime(.GDI(intSel - 1).sngTime)
                            intX = GetGraphData(.GDI(intSel - 1).sngData, intKind)
                            ' As elsewhere, segment 1 starts at the start up-down value when the
                            ' kind's start setting is 2.
                            If intSel = 1 Then
                                If intKind = enmKind.kindTemp And g_PgmData3.DataIdxInf.lngStartInfTemp = 2 Then
                                    intX = GetGraphData(NUD_StartTemp.Value, intKind)
                                ElseIf intKind = enmKind.kindHumi And g_PgmData3.DataIdxInf.lngStartInfHumi = 2 Then
                                    intX = GetGraphData(NUD_StartHumi.Value, intKind)
                                ElseIf intKind = enmKind.kindPress And g_PgmData3.DataIdxInf.lngStartInfPress = 2 Then
                                    intX = GetGraphData(NUD_StartPress.Value, intKind)
                                End If
                            End If
                            lngY = GetGraphTime(.GDI(intSel).sngTime)
                            intY = GetGraphData(.GDI(intSel).sngData, intKind)
                            boolGL = Not .GDI(intSel).bleIncl
                            If EditLIne(lngX, intX, lngY, intY, boolGL, False, Po) Then
                                G.DrawLines(objPen, Po)
                            End If
                        End With
                    End If
                Case enmMode.ModeNot
                    intSel = SelDot(e)
                    If intSel > 0 Then
                        lngX = GetGraphTime(g_GD(intKind).GDI(intSel).sngTime)
                        intX = GetGraphData(g_GD(intKind).GDI(intSel).sngData, intKind)
                        G.DrawEllipse(objPen, lngX - 5, intX - 5, 10, 10)
                        NearStepTimeInfoDsp(e)
                        ' The hover circle is drawn first, then MoveModeNot draws the curve as it
                        ' would look with this point's flag toggled.
                        MoveModeNot(intSel, G, objPen)
                    Else
                        lbl_SumTimeG.Visible = False
                        txt_SumTimeG.Visible = False
                    End If
                Case Else
                    ClearNowTimeInfo()
                    Exit Sub
            End Select
            ' These final steps run only when a mode branch completes; each Exit Sub above skips
            ' them.
            Pic_GE.Refresh()

            G.Dispose()
            ' マウスの座標
            Pt = grb_GraphEdit.PointToClient(System.Windows.Forms.Control.MousePosition)
            Pt.X += g_PrgInit.PrgInit.lngCurInfPos_X
            Pt.Y += g_PrgInit.PrgInit.lngCurInfPos_Y
            lblCurInf.Location = Pt
            lblCurInf.Visible = True
            Me.Refresh()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Disposal also happens here, so paths leaving through Exit Sub or an exception
            ' release the Graphics object too.
            If G IsNot Nothing Then G.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Previews the effect of toggling bleNot on point intSel. All coordinates here are graph
    ''' coordinates from GetGraphTime and GetGraphData, stored in Single variables.
    ''' </summary>
    Private Function MoveModeNot(ByVal intSel As Integer, _
                                 ByVal G As Graphics, _
                                 ByVal objPen As System.Drawing.Pen) _
                                 As Boolean
        Dim intFrom As Integer
        Dim intToNext As Integer
        Dim sngPastTime As Single
        Dim sngSelTime As Single
        Dim sngSelData As Single
        Dim sngNextData As Single
        Dim sngFirstData As Single
        Dim sngToTime As Single
        Dim Po(0) As Point

        With g_GD(g_GEI.int_Kind)
            ' After this call, intFrom and intToNext are the point indices that bound the stretch
            ' around intSel.
            Call GetFromToBol(intSel, intFrom, intToNext, g_GEI.int_Kind)
            sngPastTime = GetGraphTime(.GDI(intFrom).sngTime)
            ' When the stretch starts at an unflagged point 0, its height is first taken as data
            ' value 0.
            If intFrom = 0 AndAlso Not .GDI(0).bleNot Then
                sngFirstData = GetGraphData(0, g_GEI.int_Kind)
            Else
                sngFirstData = GetGraphData(.GDI(intFrom).sngData, g_GEI.int_Kind)

            End If

            sngToTime = GetGraphTime(.GDI(intToNext).sngTime)
            ' If the stretch ends at a last point flagged bleNot, the end height equals the start
            ' height, so the preview stays flat.
            If intToNext = .intCnt AndAlso .GDI(.intCnt).bleNot = True Then
                sngNextData = sngFirstData
            Else
                sngNextData = GetGraphData(.GDI(intToNext).sngData, g_GEI.int_Kind)
                ' Otherwise an unflagged point 0 starts at the next real height instead of at data
                ' 0.
                If intFrom = 0 AndAlso Not .GDI(0).bleNot Then
                    sngFirstData = sngNextData
                End If
            End If

            sngSelTime = GetGraphTime(.GDI(intSel).sngTime)
            ' The selected point is currently unflagged, so the preview shows it flagged.
            If .GDI(intSel).bleNot = False Then
                ' When intSel sits right before intToNext, the path goes from the start to intSel
                ' at the next point's height and then runs flat to intToNext.
                If intToNext - 1 = intSel Then
                    If EditLIne(sngPastTime, sngFirstData, sngSelTime, sngNextData, .GDI(intSel).bleIncl, True, Po) Then
                        G.DrawLines(objPen, Po)
                    End If
                Else
                    ' Otherwise the path stays at the start height up to intSel.
                    If EditLIne(sngPastTime, sngFirstData, sngSelTime, sngFirstData, .GDI(intSel).bleIncl, True, Po) Then
                        G.DrawLines(objPen, Po)
                    End If
                End If
                If intSel < .intCnt Then
                    If intToNext - 1 = intSel Then
                        If EditLIne(sngSelTime, sngNextData, sngToTime, sngNextData, False, False, Po) Then
                            G.DrawLines(objPen, Po)
                        End If
                    Else
                        ' In that case the second segment ends at the point just before intToNext,
                        ' reaching the next point's height there.
                        sngToTime = GetGraphTime(.GDI(intToNext - 1).sngTime)
                        If EditLIne(sngSelTime, sngFirstData, sngToTime, sngNextData, False, True, Po) Then
                            G.DrawLines(objPen, Po)
                        End If
                    End If
                End If
            Else
                ' The selected point is currently flagged, so the preview restores its own height
                ' and connects it to both neighbours.
                sngSelData = GetGraphData(.GDI(intSel).sngData, g_GEI.int_Kind)
                sngPastTime = GetGraphTime(.GDI(intSel - 1).sngTime)
                If Not .GDI(intSel).bleNot Then
                    sngFirstData = GetGraphData(.GDI(intSel - 1).sngData, g_GEI.int_Kind)
                    If EditLIne(sngPastTime, sngFirstData, sngSelTime, sngSelData, .GDI(intSel).bleIncl, False, Po) Then
                        G.DrawLines(objPen, Po)
                    End If
                Else
                    ' The segment from the previous point is drawn flat at the selected point's
                    ' own height.
                    If EditLIne(sngPastTime, sngSelData, sngSelTime, sngSelData, False, False, Po) Then
                        G.DrawLines(objPen, Po)
                    End If
                End If
                ' A segment to the following point is drawn only when intSel is not the last
                ' point. It uses that point's bleIncl and bleNot flags.
                If intSel < .intCnt Then
                    sngToTime = GetGraphTime(.GDI(intSel + 1).sngTime)
                    sngNextData = GetGraphData(.GDI(intSel + 1).sngData, g_GEI.int_Kind)
                    If EditLIne(sngSelTime, sngSelData, sngToTime, sngNextData, .GDI(intSel + 1).bleIncl, .GDI(intSel + 1).bleNot, Po) Then
                        G.DrawLines(objPen, Po)
                    End If
                End If
            End If

        End With
    End Function

#End Region
End Class
End Namespace
