' Previews and applies mouse edits to the step points of the graph selected by g_GEI.int_Kind,
' stored in g_GD(kind).GDI from index 0 to intCnt. On every move the overlay of Pic_GE is cleared,
' the cursor is turned into a time and a value, and dotted segments show what the current
' g_GEI.int_Mode would draw, with MoveModeNot building the preview for the extend mode. On release
' the matching Sub_Mode_* routine is called for the button and mode, point 0 is resynchronised,
' the data is recounted, the graph is repainted and g_GEI.int_SelStep is reset to -1. While the
' left button is held, MouseMove reads that selected step as a drag in progress, so MouseUp must
' clear it afterwards.
Option Explicit On

Imports System.Drawing
Partial Public Class FrmEdit
    Inherits System.Windows.Forms.Form

#Region "ｸﾞﾗﾌ部　ﾏｳｽｲﾍﾞﾝﾄ"
    ''' <summary>
    ''' Runs on every cursor move and rebuilds the whole preview from nothing. No data is changed
    ''' here; only the overlay, the cursor info label and the sum-time controls are updated.
    ''' </summary>
    Private Sub Pic_GE_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Pic_GE.MouseMove
        Dim G As Graphics = Nothing
        Try

            Dim sngTime As Single ' 秒
            ' During a left-button drag in time mode with a step selected, the previous step index
            ' is also passed to GetSelTime, so the time is worked out from that step; in every
            ' other case the plain cursor time is used.
            If e.Button = MouseButtons.Left AndAlso g_GEI.int_Mode = enmMode.ModeTime AndAlso g_GEI.int_SelStep > 0 Then
                sngTime = GetSelTime(e.X, g_GEI.int_SelStep - 1)
            Else
                sngTime = GetSelTime(e.X)
            End If
            ' The cursor info is shown before the NoSel exit, so it still follows the mouse when
            ' no edit mode is active.
            NowTimeInfoDsp(Me, sngTime, e.Y)
            If g_GEI.int_Mode = enmMode.ModeNoSel Then
                Exit Sub
            End If

            ' The overlay is cleared to transparent and refreshed first, so the preview from the
            ' previous move never stays on screen under the new one.
            G = AutoGraphics(Me.Pic_GE)
            G.Clear(Color.Transparent)
            Pic_GE.Refresh()

            ' Line is filled by EditLIne with the points of one segment before each DrawLines
            ' call, and it is reused for every segment drawn in this call.
            Dim Line(0) As Point
            Dim intKind As Integer = CInt(g_GEI.int_Kind)
            Dim intCnt As Integer = g_GD(intKind).intCnt
            ' These bounds give the pixel rectangle of the plot area, and they are also the start
            ' values for segment endpoints below; lng_X1 stays at the left edge when the add mode
            ' draws its first line.
            Dim lng_X1 As Long = 50 'X1 0秒点
            Dim lng_X2 As Long = 800 'X2 1200秒点
            Dim int_Y1 As Integer = 20 'Y1 10℃位置ポイント
            Dim int_Y2 As Integer = 320 'Y2 90℃位置ポイント

            'グラフ座標からデータに変換
            Dim sng_YDay As Single = GetSelData(e.Y, g_GEI.int_Kind)
            Dim lng_X As Long = GetGraphTime(sngTime)
            Dim int_Y As Integer = GetGraphData(sng_YDay, g_GEI.int_Kind)
            ' The cursor is converted to data and back to pixels, so this tests the snapped
            ' position, not the raw mouse point; anything outside the plot rectangle clears the
            ' info and draws nothing.
            If lng_X < lng_X1 Or lng_X > lng_X2 Or int_Y < int_Y1 Or int_Y > int_Y2 Then
                ClearNowTimeInfo()
                Exit Sub
            End If

            ' The value is passed through LimitCutSngData for this kind, and Y is recomputed from
            ' the result, so the preview endpoint follows that returned value rather than the raw
            ' cursor height.
            sng_YDay = LimitCutSngData(sng_YDay, CInt(g_GEI.int_Kind))
            int_Y = GetGraphData(sng_YDay, g_GEI.int_Kind)
            Dim P As System.Drawing.Pen
            ' P refers to the shared pen object for the kind, so the width and dash changes below
            ' stay on that global pen after this method returns.
            If g_GEI.int_Kind = enmKind.kindTemp Then '温度選択
                P = g_objTempPen
            ElseIf g_GEI.int_Kind = enmKind.kindPress Then  '圧力選択
                P = g_objPressPen
            Else '湿度選択
                P = g_objHumiPen
            End If
            P.Width = 2
            P.DashStyle = Drawing2D.DashStyle.Dot
            Dim sngNowTime As Single
            Dim intSel As Integer

            Select Case g_GEI.int_Mode
                Case enmMode.ModeAdd
                    ' With no points beyond index 0, only the absolute time is checked against the
                    ' header min and max, and a flat line is drawn from the left edge to the
                    ' cursor at cursor height.
                    If intCnt <= 0 Then
                        If sngTime > g_PgmData1.HedDBInf.lngTimeMax Or sngTime < g_PgmData1.HedDBInf.lngTimeMin Then
                            ClearNowTimeInfo()
                            Exit Sub
                        End If
                        If EditLIne(lng_X1, int_Y, lng_X, int_Y, False, False, Line) Then G.DrawLines(P, Line)
                    ElseIf g_GD(intKind).GDI(intCnt).sngTime <= sngTime Then
                        sngNowTime = sngTime - g_GD(intKind).GDI(intCnt).sngTime
                        If sngNowTime Mod g_GEI.GJTime.sng_Grid > 0 Or _
                            sngNowTime > g_PgmData1.HedDBInf.lngTimeMax Or _
                            sngNowTime < g_PgmData1.HedDBInf.lngTimeMin Then
                            ClearNowTimeInfo()
                            Exit Sub
                        End If
                        lng_X1 = GetGraphTime(g_GD(intKind).GDI(intCnt).sngTime)
                        ' When the last point carries bleNot, the preview segment starts at the
                        ' cursor height instead of at the stored value of that point.
                        If g_GD(intKind).GDI(intCnt).bleNot = False Then
                            int_Y1 = GetGraphData(g_GD(intKind).GDI(intCnt).sngData, CType(intKind, enmKind))
                        Else
                            int_Y1 = int_Y
                        End If
                        Dim Incl As Boolean = g_GD(intKind).GDI(intCnt).bleIncl
                        If EditLIne(lng_X1, int_Y1, lng_X, int_Y, Incl, False, Line) Then G.DrawLines(P, Line)
                    Else
                        intCnt = g_GD(intKind).intCnt
                        Do While intCnt >= 0
                            If sngTime >= g_GD(intKind).GDI(intCnt).sngTime Then
                                intSel = intCnt
                                Exit Do
                            Else
                                intCnt -= 1
                            End If
                        Loop
                        sngNowTime = sngTime - g_GD(intKind).GDI(intCnt).sngTime
                        If sngNowTime Mod g_GEI.GJTime.sng_Grid > 0 Or _
                            sngNowTime > g_PgmData1.HedDBInf.lngTimeMax Or _
                            sngNowTime < g_PgmData1.HedDBInf.lngTimeMin Then
                            ClearNowTimeInfo()
                            Exit Sub
                        End If

                        ' The preview appears only when at least one of the two neighbours of the
                        ' insert position lacks bleNot.
                        If g_GD(intKind).GDI(intSel).bleNot = False OrElse _
                           g_GD(intKind).GDI(intSel + 1).bleNot = False Then
                            lng_X1 = GetGraphTime(g_GD(intKind).GDI(intSel).sngTime)
                            ' After point 0 the start height comes from the start-value control of
                            ' the kind when its lngStartInf setting is 2; otherwise the segment
                            ' starts level with the cursor.
                            If intSel = 0 Then
                                If intKind = enmKind.kindTemp And _
                                    g_PgmData1.DataIdxInf.lngStartInfTemp = 2 Then
                                    int_Y1 = GetGraphData(CSng(NUD_StartTemp.Value), CType(intKind, enmKind))
                                ElseIf intKind = enmKind.kindHumi And _
                                    g_PgmData1.DataIdxInf.lngStartInfHumi = 2 Then
                                    int_Y1 = GetGraphData(CSng(NUD_StartHumi.Value), CType(intKind, enmKind))
                                ElseIf intKind = enmKind.kindPress And _
                                       g_PgmData1.DataIdxInf.lngStartInfPress = 2 Then
                                    int_Y1 = GetGraphData(CSng(NUD_StartPress.Value), CType(intKind, enmKind))
                                Else
                                    int_Y1 = int_Y '初期値に値をならう
                                End If
                            Else
                                int_Y1 = CInt(IIf(g_GD(intKind).GDI(intSel).bleNot, int_Y, GetGraphData(g_GD(intKind).GDI(intSel).sngData, CType(intKind, enmKind))))
                            End If
                            ' The first segment uses the incline flag of the following point,
                            ' because the new point takes over the start of that existing segment.
                            Dim Incl As Boolean = g_GD(intKind).GDI(intSel + 1).bleIncl
                            If EditLIne(lng_X1, int_Y1, lng_X, int_Y, Incl, False, Line) Then G.DrawLines(P, Line)
                            ' The second segment runs from the cursor to the following point and
                            ' is drawn only when that point is not flagged bleNot.
                            With g_GD(intKind).GDI(intSel + 1)
                                lng_X1 = GetGraphTime(.sngTime)
                                int_Y1 = GetGraphData(.sngData, CType(intKind, enmKind))
                                If .bleNot = False Then
                                    If EditLIne(lng_X, int_Y, lng_X1, int_Y1, .bleIncl, .bleNot, Line) Then G.DrawLines(P, Line)
                                End If
                            End With
                        End If
                    End If
                    ' Shown again with the snapped int_Y, so the info matches the drawn endpoint
                    ' and not the raw mouse Y.
                    NowTimeInfoDsp(Me, sngTime, int_Y)
                Case enmMode.ModeMove, enmMode.ModeTime, enmMode.ModeInfo, enmMode.ModeDel
                    'カーソルがデータポイントに合うと小円を描く
                    intSel = SelDot(e)
                    If intSel > 0 Then
                        lng_X1 = GetGraphTime(g_GD(intKind).GDI(intSel).sngTime)
                        int_Y1 = GetGraphData(g_GD(intKind).GDI(intSel).sngData, CType(intKind, enmKind))
                        '小円を描く
                        If Not (e.Button = MouseButtons.Left AndAlso _
                                (g_GEI.int_Mode = enmMode.ModeMove Or g_GEI.int_Mode = enmMode.ModeTime) AndAlso _
                                g_GEI.int_SelStep > 0) Then
                            G.DrawEllipse(P, CSng(lng_X1 - 5), CSng(int_Y1 - 5), 10, 10)
                            NearStepTimeInfoDsp(e)
                        End If

                        ' The delete preview is drawn only when the hovered point is not the last
                        ' one. It shows the segment that would join idx-1 to idx+1 once idx is
                        ' removed.
                        If g_GEI.int_Mode = enmMode.ModeDel Then
                            Dim idx As Integer = intSel
                            With g_GD(intKind)
                                If .intCnt > idx Then
                                    lng_X1 = GetGraphTime(.GDI(idx - 1).sngTime)
                                    ' If the left neighbour is an unflagged point 0, the start
                                    ' height comes from the start-value control when the right
                                    ' neighbour is unflagged and the kind's lngStartInf is 2;
                                    ' otherwise the height of the right neighbour is used.
                                    If idx - 1 = 0 AndAlso .GDI(idx - 1).bleNot = False Then
                                        If intKind = enmKind.kindTemp AndAlso _
                                            .GDI(idx + 1).bleNot = False AndAlso _
                                            g_PgmData1.DataIdxInf.lngStartInfTemp = 2 Then
                                            int_Y1 = GetGraphData(CSng(NUD_StartTemp.Value), CType(intKind, enmKind))
                                        ElseIf intKind = enmKind.kindHumi AndAlso _
                                            .GDI(idx + 1).bleNot = False AndAlso _
                                            g_PgmData1.DataIdxInf.lngStartInfHumi = 2 Then
                                            int_Y1 = GetGraphData(CSng(NUD_StartHumi.Value), CType(intKind, enmKind))
                                        ElseIf intKind = enmKind.kindPress AndAlso _
                                            .GDI(idx + 1).bleNot = False AndAlso _
                                            g_PgmData1.DataIdxInf.lngStartInfPress = 2 Then
                                            int_Y1 = GetGraphData(CSng(NUD_StartPress.Value), CType(intKind, enmKind))
                                        Else
                                            int_Y1 = GetGraphData(.GDI(idx + 1).sngData, CType(intKind, enmKind))
                                        End If
                                    Else
                                        ' Otherwise the segment starts at the left neighbour's
                                        ' value, or at the right neighbour's value when the left
                                        ' neighbour is flagged bleNot.
                                        int_Y1 = CInt(IIf(.GDI(idx - 1).bleNot, _
                                                          GetGraphData(.GDI(idx + 1).sngData, CType(intKind, enmKind)), _
                                                          GetGraphData(.GDI(idx - 1).sngData, CType(intKind, enmKind))))
                                    End If
                                    lng_X2 = GetGraphTime(.GDI(idx + 1).sngTime)
                                    ' A flagged right neighbour makes the end level with the
                                    ' start, but the draw below is skipped in that case anyway.
                                    int_Y2 = CInt(IIf(.GDI(idx + 1).bleNot, int_Y1, GetGraphData(.GDI(idx + 1).sngData, CType(intKind, enmKind))))
                                    If .GDI(idx + 1).bleNot = False Then
                                        If EditLIne(lng_X1, int_Y1, lng_X2, int_Y2, .GDI(idx + 1).bleIncl, .GDI(idx + 1).bleNot, Line) Then
                                            G.DrawLines(P, Line)
                                        End If
                                    End If
                                End If
                            End With
                        End If
                    Else
                        ' No point is under the cursor, so the sum-time label and text box are
                        ' hidden.
                        lbl_SumTimeG.Visible = False
                        txt_SumTimeG.Visible = False
                    End If
                    ' While dragging, one axis is held fixed: move mode keeps X at the step's
                    ' stored time so only its value changes, and time mode keeps Y at its stored
                    ' value so only its time changes.
                    If e.Button = MouseButtons.Left AndAlso _
                        (g_GEI.int_Mode = enmMode.ModeMove Or g_GEI.int_Mode = enmMode.ModeTime) AndAlso _
                        g_GEI.int_SelStep > 0 Then
                        intSel = g_GEI.int_SelStep
                        If g_GEI.int_Mode = enmMode.ModeMove Then
                            lng_X = GetGraphTime(g_GD(intKind).GDI(intSel).sngTime)
                        ElseIf g_GEI.int_Mode = enmMode.ModeTime Then
                            int_Y = GetGraphData(g_GD(intKind).GDI(intSel).sngData, CType(intKind, enmKind))
                        End If
                        If g_GEI.int_Mode = enmMode.ModeTime Then
                            NowTimeInfoDsp(Me, GetSelTime(lng_X, intSel - 1), int_Y, intSel)
                        Else
                            NowTimeInfoDsp(Me, GetSelTime(lng_X), int_Y, intSel)
                        End If
                        With g_GD(intKind).GDI(intSel - 1)
                            lng_X1 = GetGraphTime(.sngTime)
                            ' When the dragged step is 1, the previous point is point 0, so the
                            ' start height follows the same start-value control rule as in the add
                            ' mode.
                            If intSel = 1 Then
                                If intKind = enmKind.kindTemp And _
                                    g_PgmData1.DataIdxInf.lngStartInfTemp = 2 Then
                                    int_Y1 = GetGraphData(CSng(NUD_StartTemp.Value), CType(intKind, enmKind))
                                ElseIf intKind = enmKind.kindHumi And _
                                 g_PgmData1.DataIdxInf.lngStartInfHumi = 2 Then
                                    int_Y1 = GetGraphData(CSng(NUD_StartHumi.Value), CType(intKind, enmKind))
                                ElseIf intKind = enmKind.kindPress And _
                                 g_PgmData1.DataIdxInf.lngStartInfPress = 2 Then
                                    int_Y1 = GetGraphData(CSng(NUD_StartPress.Value), CType(intKind, enmKind))
                                Else
                                    int_Y1 = int_Y
                                End If
                            Else
                                int_Y1 = CInt(IIf(.bleNot, int_Y, GetGraphData(.sngData, CType(intKind, enmKind))))
                            End If
                            ' In time mode, times before the previous step or gaps outside the
                            ' header limits end the preview. Example: previous step at 60 s and
                            ' min 10; a cursor at 65 s gives a gap of 5 and clears the info.
                            If g_GEI.int_Mode <> enmMode.ModeMove Then
                                If sngTime < g_GD(intKind).GDI(intSel - 1).sngTime OrElse _
                                    g_PgmData1.HedDBInf.lngTimeMax < (sngTime - g_GD(intKind).GDI(intSel - 1).sngTime) OrElse _
                                    g_PgmData1.HedDBInf.lngTimeMin > (sngTime - g_GD(intKind).GDI(intSel - 1).sngTime) Then
                                    ClearNowTimeInfo()
                                    Exit Sub
                                End If
                            End If
                            If EditLIne(lng_X1, int_Y1, lng_X, int_Y, g_GD(intKind).GDI(intSel).bleIncl, False, Line) Then G.DrawLines(P, Line)
                            ' In move mode, when a later point exists, the segment to it is
                            ' redrawn from the dragged position unless that point is flagged
                            ' bleNot.
                            If g_GEI.int_Mode = enmMode.ModeMove AndAlso g_GD(intKind).intCnt > g_GEI.int_SelStep Then
                                With g_GD(intKind).GDI(intSel + 1)
                                    lng_X1 = GetGraphTime(.sngTime)
                                    int_Y1 = GetGraphData(.sngData, CType(intKind, enmKind))
                                    If .bleNot = False Then
                                        If EditLIne(lng_X, int_Y, lng_X1, int_Y1, .bleIncl, .bleNot, Line) Then G.DrawLines(P, Line)
                                    End If
                                End With
                            End If
                        End With
                    End If
                Case enmMode.ModeIncl
                    ' SelLine gives the index of the segment end under the cursor. The preview
                    ' draws that segment solid with its incline flag inverted, showing the result
                    ' of a click.
                    intSel = SelLine(e)
                    If intSel > 0 Then
                        ' Segments touching a point flagged bleNot cannot be toggled, so nothing
                        ' is drawn for them.
                        If g_GD(intKind).GDI(intSel).bleNot = True OrElse g_GD(intKind).GDI(intSel - 1).bleNot = True Then
                            ClearNowTimeInfo()
                            Exit Sub
                        End If
                        P.Width = 2
                        P.DashStyle = Drawing2D.DashStyle.Solid
                        With g_GD(intKind)
                            lng_X1 = GetGraphTime(.GDI(intSel - 1).sngTime)
                            int_Y1 = GetGraphData(.GDI(intSel - 1).sngData, CType(intKind, enmKind))
                            ' For segment 1 the start height is replaced by the start-value
                            ' control only when lngStartInf is 2; with no Else, the stored value
                            ' of point 0 is kept otherwise.
                            If intSel = 1 Then
                                If intKind = enmKind.kindTemp And _
                                    g_PgmData1.DataIdxInf.lngStartInfTemp = 2 Then
                                    int_Y1 = GetGraphData(CSng(NUD_StartTemp.Value), CType(intKind, enmKind))
                                ElseIf intKind = enmKind.kindHumi And _
                                    g_PgmData1.DataIdxInf.lngStartInfHumi = 2 Then
                                    int_Y1 = GetGraphData(CSng(NUD_StartHumi.Value), CType(intKind, enmKind))
                                ElseIf intKind = enmKind.kindPress And _
                                    g_PgmData1.DataIdxInf.lngStartInfPress = 2 Then
                                    int_Y1 = GetGraphData(CSng(NUD_StartPress.Value), CType(intKind, enmKind))
                                End If
                            End If
                            lng_X2 = GetGraphTime(.GDI(intSel).sngTime)
                            int_Y2 = GetGraphData(.GDI(intSel).sngData, CType(intKind, enmKind))
                            Dim Incl As Boolean = Not .GDI(intSel).bleIncl
                            If EditLIne(lng_X1, int_Y1, lng_X2, int_Y2, Incl, False, Line) Then G.DrawLines(P, Line)
                        End With
                    End If
                Case enmMode.ModeNot
                    intSel = SelDot(e)
                    If intSel > 0 Then
                        lng_X1 = GetGraphTime(g_GD(intKind).GDI(intSel).sngTime)
                        int_Y1 = GetGraphData(g_GD(intKind).GDI(intSel).sngData, CType(intKind, enmKind))
                        G.DrawEllipse(P, CSng(lng_X1 - 5), CSng(int_Y1 - 5), 10, 10)
                        NearStepTimeInfoDsp(e)
                        ' MoveModeNot draws the extend preview on the same overlay with the same
                        ' pen before it is refreshed below.
                        MoveModeNot(intSel, G, P)
                    Else
                        lbl_SumTimeG.Visible = False
                        txt_SumTimeG.Visible = False
                    End If
                ' Modes not listed stop here; G is still disposed in Finally.
                Case Else
                    ClearNowTimeInfo()
                    Exit Sub
            End Select
            Pic_GE.Refresh()
            G.Dispose()
            ' The cursor info label is moved to the mouse position in grb_GraphEdit client
            ' coordinates, shifted by the offsets from the program settings.
            Dim p1 As Point = grb_GraphEdit.PointToClient(System.Windows.Forms.Control.MousePosition)
            p1.X += g_PrgInit.PrgInit.lngCurInfPos_X
            p1.Y += g_PrgInit.PrgInit.lngCurInfPos_Y
            lblCurInf.Location = p1
            lblCurInf.Visible = True
            Me.Refresh()

        Catch ex As Exception
            ' Any failure while drawing is reported in a message box instead of being raised out
            ' of the event handler.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If G IsNot Nothing Then G.Dispose()
        End Try


    End Sub

    ''' <summary>
    ''' Draws the preview for the extend mode on G around point intSel and returns no value. The
    ''' start and end indices intSt and intEl, as left by GetFromToBol, bound the stretch being
    ''' redrawn.
    ''' </summary>
    Private Function MoveModeNot(ByVal intSel As Integer, ByVal G As Graphics, _
                                ByVal objPen As Pen) As Boolean
        Dim line(0) As Point

        With g_GD(g_GEI.int_Kind)
            Dim intSt As Integer '開始ｲﾝﾃﾞｯｸｽ
            Dim intEl As Integer '終了ｲﾝﾃﾞｯｸｽ
            Dim lngXSt As Single '開始X座標
            Dim lng_Y_St As Single '開始Y座標
            Dim lngXEl As Single  '終了X座標
            Dim lng_Y_El As Single '終了Y座標
            Dim lngX1 As Single
            Call GetFromToBol(intSel, intSt, intEl, CInt(g_GEI.int_Kind))
            lngXSt = GetGraphTime(.GDI(intSt).sngTime)
            If intSt = 0 AndAlso .GDI(0).bleNot = False Then 'zen0
                lng_Y_St = GetGraphData(0, g_GEI.int_Kind)
            Else
                lng_Y_St = GetGraphData(.GDI(intSt).sngData, g_GEI.int_Kind)
            End If
            lngXEl = GetGraphTime(.GDI(intEl).sngTime)
            ' If the run ends at the last point and that point is flagged, the end height is set
            ' equal to the start, giving a flat tail.
            If intEl = .intCnt AndAlso .GDI(.intCnt).bleNot = True Then
                lng_Y_El = lng_Y_St
            Else
                lng_Y_El = GetGraphData(.GDI(intEl).sngData, g_GEI.int_Kind)
                If intSt = 0 AndAlso .GDI(0).bleNot = False Then 'zen0
                    lng_Y_St = lng_Y_El
                End If
            End If
            lngX1 = GetGraphTime(.GDI(intSel).sngTime)
            ' The selected point is not flagged yet, so this shows what flagging it would draw: a
            ' segment from the run start to the point, then one from the point to the run end.
            If .GDI(intSel).bleNot = False Then
                ' When the selected point is directly before intEl, the first segment climbs to
                ' the end height; otherwise it stays flat at the start height.
                If intEl - 1 = intSel Then
                    If EditLIne(lngXSt, lng_Y_St, lngX1, lng_Y_El, .GDI(intSel).bleIncl, True, line) Then
                        G.DrawLines(objPen, line)
                    End If
                Else
                    If EditLIne(lngXSt, lng_Y_St, lngX1, lng_Y_St, .GDI(intSel).bleIncl, True, line) Then
                        G.DrawLines(objPen, line)
                    End If
                End If
                If intSel < .intCnt Then
                    If intEl - 1 = intSel Then
                        If EditLIne(lngX1, lng_Y_El, lngXEl, lng_Y_El, False, False, line) Then
                            G.DrawLines(objPen, line)
                        End If
                    Else
                        ' When other points lie between, the second segment ends at the point just
                        ' before intEl rather than at intEl itself.
                        lngXEl = GetGraphTime(.GDI(intEl - 1).sngTime)
                        If EditLIne(lngX1, lng_Y_St, lngXEl, lng_Y_El, False, True, line) Then
                            G.DrawLines(objPen, line)
                        End If
                    End If
                End If
            Else
                ' The selected point is already flagged: the preview starts at the previous point
                ' and runs to the selected point at its own stored value.
                Dim lngY As Single = GetGraphData(.GDI(intSel).sngData, g_GEI.int_Kind)
                lngXSt = GetGraphTime(.GDI(intSel - 1).sngTime)
                If .GDI(intSel).bleNot = False Then
                    lng_Y_St = GetGraphData(.GDI(intSel - 1).sngData, g_GEI.int_Kind)
                    If EditLIne(lngXSt, lng_Y_St, lngX1, lngY, _
                                 .GDI(intSel).bleIncl, False, line) Then
                        G.DrawLines(objPen, line)
                    End If
                Else
                    If EditLIne(lngXSt, lngY, lngX1, lngY, False, False, line) Then
                        G.DrawLines(objPen, line)
                    End If
                End If
                ' If a later point exists, the segment to it is drawn with that point's own
                ' incline and bleNot flags.
                If intSel < .intCnt Then
                    lngXEl = GetGraphTime(.GDI(intSel + 1).sngTime)
                    lng_Y_El = GetGraphData(.GDI(intSel + 1).sngData, g_GEI.int_Kind)
                    If EditLIne(lngX1, lngY, lngXEl, lng_Y_El, .GDI(intSel + 1).bleIncl, _
                                .GDI(intSel + 1).bleNot, line) Then
                        G.DrawLines(objPen, line)
                    End If
                End If
            End If
        End With


    End Function


    ''' <summary>
    ''' Applies the edit on button release by calling the mode handler, then refreshes the derived
    ''' state and repaint for every mode that reached the dispatch.
    ''' </summary>
    Private Sub Pic_GE_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Pic_GE.MouseUp
        Dim lng_X As Long
        Dim lng_Y As Integer
        Dim isChangedData As Boolean
        Try
            Dim intKind As Integer
            Dim G As Graphics
            If g_GEI.int_Mode = enmMode.ModeNoSel Then
                Exit Sub
            Else
                intKind = CInt(g_GEI.int_Kind)
                G = AutoGraphics(Me.Pic_GE)
                G.Clear(Color.Transparent)
                Pic_GE.Refresh()
            End If
            Dim lng_X1 As Long = 50 'X1 0秒点
            Dim lng_X2 As Long = 800 'X2 1200秒点
            Dim int_Y1 As Integer = 20 'Y1 10℃位置ポイント
            Dim int_Y2 As Integer = 320 'Y2 90℃位置ポイント
            Dim sngTime As Single ' 秒
            ' The time is computed in the same way as in MouseMove, so the release lands where the
            ' last preview was drawn.
            If g_GEI.int_Mode = enmMode.ModeTime AndAlso g_GEI.int_SelStep > 0 Then
                sngTime = GetSelTime(e.X, g_GEI.int_SelStep - 1)
            Else
                sngTime = GetSelTime(e.X)
            End If
            Dim sng_YDay As Single = GetSelData(e.Y, g_GEI.int_Kind)
            lng_X = GetGraphTime(sngTime)
            lng_Y = GetGraphData(sng_YDay, g_GEI.int_Kind)
            ' A release outside the plot rectangle cancels the selection without calling any mode
            ' handler or repainting.
            If lng_X < lng_X1 Or lng_X > lng_X2 Or lng_Y < int_Y1 Or lng_Y > int_Y2 Then
                g_GEI.int_SelStep = -1
                Exit Sub
            End If
            If e.Button = MouseButtons.Left Then
                Select Case g_GEI.int_Mode
                    Case enmMode.ModeAdd '挿入
                        ' After a successful insert, if the cursor now sits on a point, the editor
                        ' switches to move mode. The buttons in Cmd_GS are indexed by mode value,
                        ' so the old button is reset to the control color before the new one turns
                        ' yellow.
                        isChangedData = Sub_Mode_Add(e)
                        If isChangedData Then
                            If SelDot(e) > 0 Then
                                Cmd_GS(CInt(g_GEI.int_Mode)).BackColor = SystemColors.Control
                                g_GEI.int_Mode = enmMode.ModeMove
                                Cmd_GS(CInt(g_GEI.int_Mode)).BackColor = Color.Yellow
                            End If
                        End If
                    Case enmMode.ModeMove, enmMode.ModeTime '移動、時間
                        isChangedData = Sub_Mode_Move(e)
                    Case enmMode.ModeDel '消去
                        isChangedData = Sub_Mode_Del(e)
                    Case enmMode.ModeIncl '直線、曲線
                        Sub_Mode_Incl(e)
                    Case enmMode.ModeNot '延長
                        Sub_Mode_Not(e)
                    Case enmMode.ModeInfo 'ステップ情報
                        Sub_Mode_Info_Scr(e)
                    Case Else
                End Select
            ElseIf e.Button = MouseButtons.Right Then
                Select Case g_GEI.int_Mode
                    Case enmMode.ModeAdd
                        isChangedData = Sub_Mode_Add_Scr(e)
                    Case enmMode.ModeMove, enmMode.ModeTime
                        isChangedData = Sub_Mode_Move_Scr(e)
                    Case enmMode.ModeInfo
                        Sub_Mode_Info_Scr(e)
                    Case Else
                End Select
            End If
            ' g_bleCntAreaPaintFlag is cleared only when a handler reports changed data; the
            ' incline, extend and info handlers return nothing, so they never clear it.
            If isChangedData Then
                g_bleCntAreaPaintFlag = False
            End If
            With g_GD(CInt(g_GEI.int_Kind))
                ' An unflagged point 0 always takes its value from point 1 whenever at least one
                ' more point exists, keeping the start in line with the first step.
                If .GDI(0).bleNot = False AndAlso .intCnt > 0 Then 'zen0
                    .GDI(0).sngData = .GDI(1).sngData
                End If
            End With
            'データ数修正
            Call SumDataNot()
            ' The point count is corrected first, then the graph is repainted and the buttons
            ' re-enabled, so both use the updated data.
            Call GE_PaintStab(Pic_GE)
            Call Cmd_GS_Enabled()
            ' Resetting to -1 makes the next MouseMove treat the mouse as not dragging any step.
            g_GEI.int_SelStep = -1

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the overlay, hides the sum-time controls and clears the cursor info when the pointer
    ''' leaves the graph, so no stale preview stays on screen.
    ''' </summary>
    Private Sub Pic_GE_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pic_GE.MouseLeave
        Dim G As Graphics = AutoGraphics(Me.Pic_GE)
        G.Clear(Color.Transparent)
        Pic_GE.Refresh()
        lbl_SumTimeG.Visible = False
        txt_SumTimeG.Visible = False
        ClearNowTimeInfo()


    End Sub


#End Region

End Class
