' Draws the graph's legend strip and supports editing of the three curves in g_GD, where index 0
' is temperature, 1 humidity and 2 pressure, as Sub_Mode_Add's constants and start-value fields
' show. DrawExplanatoryAll lays out the legend entries by calling DrawExplanatory, which paints
' text, a marker and a line onto the PictureBox background bitmap obtained through
' AutoGraphicsBackgroundImage. EditLIne turns the segment between two stored points into the
' polyline that is drawn, clipped to a plot box whose right and bottom edges are 800 and 320.
' Sub_Mode_Add adds a point at the clicked time to every curve at once. It validates all curves
' before it calls SetUndo or changes anything, so a rejected click leaves both the data and the
' undo state untouched.
Option Strict Off
Option Explicit On

Partial Module Mdl_GraphEdit

    ' 全線再描画
    Public Sub DrawExplanatoryAll(ByRef picSource As PictureBox)
        ' Entries are placed left to right in fixed 110-unit slots, starting at the plot's left
        ' edge.
        Const sng_Left As Single = gc_sngGA_Left
        Dim l_sngLeft As Single = sng_Left

        '温度
        Call DrawExplanatory(rm.GetString("EXPLANATORY_TEMP"), IIf(g_GEI.int_Kind = enmKind.kindTemp, Color.Red, Color.LightCoral), l_sngLeft, picSource)
        ' l_sngLeft advances only after an entry is drawn, so disabled options leave no gap. For
        ' example, with only humidity enabled, its pair of entries lands at left+110 and left+220.
        l_sngLeft += 110

        '温度サンプル
        If g_PrgInit.PrgInit.lngSample = 1 Then
            ' Colours follow the edited kind. Temperature entries use the strong colour while
            ' temperature is being edited and a pale one otherwise, and the pressure and humidity
            ' entries do the reverse.
            Call DrawExplanatory(rm.GetString("EXPLANATORY_TEMP_SAMPLE"), IIf(g_GEI.int_Kind = enmKind.kindTemp, Color.Orange, Color.Moccasin), l_sngLeft, picSource)
            l_sngLeft += 110
        End If

        '室内有無
        If g_PrgInit.PrgInit.lngCompact = 1 OrElse g_PrgInit.PrgInit.lngPress = 1 Then
            ' This purple "not" entry shows when compact or pressure is on, and pressure and
            ' humidity each add their own purple entry, so purple can appear up to three times.
            Call DrawExplanatory(rm.GetString("EXPLANATORY_TEMP_NOT"), Color.Purple, l_sngLeft, picSource)
            l_sngLeft += 110
        End If

        '気圧
        If g_PrgInit.PrgInit.lngPress = 1 Then
            Call DrawExplanatory(rm.GetString("EXPLANATORY_PRESS"), IIf(g_GEI.int_Kind = enmKind.kindTemp, Color.LightGreen, Color.Green), l_sngLeft, picSource)
            l_sngLeft += 110
            Call DrawExplanatory(rm.GetString("EXPLANATORY_PRESS_NOT"), Color.Purple, l_sngLeft, picSource)
            l_sngLeft += 110
        End If

        '湿度
        If g_PrgInit.PrgInit.lngHumi = 1 Then
            Call DrawExplanatory(rm.GetString("EXPLANATORY_HUMI"), IIf(g_GEI.int_Kind = enmKind.kindTemp, Color.LightBlue, Color.Blue), l_sngLeft, picSource)
            l_sngLeft += 110
            Call DrawExplanatory(rm.GetString("EXPLANATORY_HUMI_NOT"), Color.Purple, l_sngLeft, picSource)
            l_sngLeft += 110

        End If

        '画面をRefresh
        picSource.Refresh()

    End Sub

    '凡例描画
    Private Sub DrawExplanatory( _
        ByVal vstrDrawString As String, _
        ByVal vColor As Color, _
        ByVal vsngX As Single, _
        ByRef pic_Graph As PictureBox _
        )

        ' 凡例用フォント作成
        Dim f As Font = New Font(rm.GetString("FONT").ToString(), 8)

        ' 描画先画像
        Dim obj_Image As Graphics = AutoGraphicsBackgroundImage(pic_Graph)
        Dim myPen As New Pen(Color.Black)

        ' 文字描画
        Dim layoutRect As New Rectangle(vsngX - 15, 3, gc_intDrawStringWidth, gc_intDrawStringHeigh)
        ' The label is right-aligned (Far) inside a box that starts 15 units left of the slot, so
        ' labels of different lengths share one right edge ahead of the marker at vsngX+65.
        Dim stringFormat As New StringFormat()
        stringFormat.Alignment = StringAlignment.Far
        obj_Image.DrawString(vstrDrawString, f, Brushes.Black, layoutRect, stringFormat)

        ' 直線描画
        With myPen
            Dim brush As Brush
            .Width = 2
            .Color = vColor
            .DashStyle = Drawing2D.DashStyle.Solid

            ' Maps the pen colour to the stock brush of the same colour for the marker. Purple
            ' also switches the pen to dotted, and any colour not listed gets a black marker.
            Select Case vColor
                Case Color.Red
                    brush = Brushes.Red
                Case Color.Fuchsia
                    brush = Brushes.Fuchsia
                Case Color.Blue
                    brush = Brushes.Blue
                Case Color.Aqua
                    brush = Brushes.Aqua
                Case Color.Pink
                    brush = Brushes.Pink
                Case Color.LightCoral
                    brush = Brushes.LightCoral
                Case Color.LightBlue
                    brush = Brushes.LightBlue
                Case Color.Purple
                    brush = Brushes.Purple
                    .DashStyle = Drawing2D.DashStyle.Dot
                Case Color.Orange
                    brush = Brushes.Orange
                Case Color.Moccasin
                    brush = Brushes.Moccasin
                Case Color.Green
                    brush = Brushes.Green
                Case Color.LightGreen
                    brush = Brushes.LightGreen
                Case Else
                    brush = Brushes.Black
            End Select

            'マーカーの描画
            If brush.Equals(Brushes.Purple) = True Then
                ' Both markers are centred on (vsngX+65, 10), which is where the 30-unit legend
                ' line begins. The purple one is 10x10 at (vsngX+60, 5), because 10\2 is integer
                ' division giving 5, and the others are 6x6 at (vsngX+62, 7).
                obj_Image.FillEllipse(brush, vsngX + 65 - 10 \ 2, 5, 10, 10)
            Else
                obj_Image.FillEllipse(brush, vsngX + 65 - 3, 7, 6, 6)
            End If

            obj_Image.DrawLine(myPen, vsngX + 65, 10, vsngX + 95, 10)
        End With

        ' Every GDI object created here is disposed, including the Graphics made from the bitmap.
        ' The bitmap itself stays assigned to the PictureBox and keeps what was drawn on it.
        stringFormat.Dispose()
        myPen.Dispose()
        f.Dispose()
        obj_Image.Dispose()
    End Sub

    ' グラフィックスオブジェクトを取得(PictureBoxのBackGroundからImage貼り付け(選択時位置)
    Private Function AutoGraphicsBackgroundImage(ByVal picSource As PictureBox) As Graphics
        ' Creates the background bitmap lazily at the current client size. An existing bitmap is
        ' reused even if the control was resized, and the caller must dispose the returned
        ' Graphics.
        If picSource.BackgroundImage Is Nothing Then
            picSource.BackgroundImage = New Bitmap(picSource.ClientRectangle.Width, picSource.ClientRectangle.Height)
        End If
        Return Graphics.FromImage(picSource.BackgroundImage)
    End Function

    ' グラフィックスオブジェクトを取得(PictureBoxのImageから貼り付け)　　　
    Private Function AutoGraphics(ByVal picSource As PictureBox) As Graphics
        ' Same lazy creation as above, but for the foreground Image property rather than the
        ' background.
        If picSource.Image Is Nothing Then
            picSource.Image = New Bitmap(picSource.ClientRectangle.Width, picSource.ClientRectangle.Height)
        End If
        Return Graphics.FromImage(picSource.Image)
    End Function

    ' 線データの補正
    Public Function EditLIne( _
        ByVal sngX1 As Single, _
        ByVal sngY1 As Single, _
        ByVal sngX2 As Single, _
        ByVal sngY2 As Single, _
        ByVal bleIncl As Boolean, _
        ByVal bleNot As Boolean, _
        ByRef Points() As Point _
        ) As Boolean

        Dim bleFlag As Boolean
        Const c_sngMaxX As Single = 800
        Const c_sngMaxY As Single = 320
        Dim sngCnt As Single
        Dim sngCntUp As Single = 0

        ' Points is reset to one default element first, so a False return hands back a single
        ' (0,0) point instead of the caller's previous data.
        ReDim Points(0)

        bleFlag = False
        ' Segments lying wholly beyond any single edge are rejected outright.
        If sngX1 < gc_sngGA_Left And sngX2 < gc_sngGA_Left Then
            GoTo ExitProc
        End If
        If sngX1 > c_sngMaxX And sngX2 > c_sngMaxX Then
            GoTo ExitProc
        End If
        If sngY1 < gc_sngGA_Top And sngY2 < gc_sngGA_Top Then
            GoTo ExitProc
        End If
        If sngY1 > c_sngMaxY And sngY2 > c_sngMaxY Then
            GoTo ExitProc
        End If
        ' These two cases are rejected because the step shape would be invisible. An included
        ' segment starting left of the box draws only its horizontal at Y2, and a not-applicable
        ' segment ending right of the box draws only its horizontal at Y1, so either is skipped
        ' when that Y lies outside the box.
        If bleNot = False And bleIncl = True And sngX1 < gc_sngGA_Left And (sngY2 < gc_sngGA_Top Or sngY2 > c_sngMaxY) Then
            GoTo ExitProc
        End If
        If bleNot = True And sngX2 > c_sngMaxX And (sngY1 < gc_sngGA_Top Or sngY1 > c_sngMaxY) Then
            GoTo ExitProc
        End If

        '非含有データの場合
        If bleNot = True Then
            ' Not-applicable data is drawn as a step that holds Y1 across to X2 and then drops to
            ' Y2. When X1 is left of the box the run starts at x=50, and when X2 is past 800 only
            ' the horizontal run to 800 is kept.
            If sngX1 < gc_sngGA_Left And sngX2 > c_sngMaxX Then
                ReDim Points(1)
                Points(0).X = 50
                Points(0).Y = sngY1
                Points(1).X = c_sngMaxX
                Points(1).Y = sngY1
            ElseIf sngX1 < gc_sngGA_Left Then
                ReDim Points(2)
                Points(0).X = 50
                Points(0).Y = sngY1
                Points(1).X = sngX2
                Points(1).Y = sngY1
                Points(2).X = sngX2
                Points(2).Y = sngY2
            ElseIf sngX2 > c_sngMaxX Then
                ReDim Points(1)
                Points(0).X = sngX1
                Points(0).Y = sngY1
                Points(1).X = c_sngMaxX
                Points(1).Y = sngY1
            Else
                ReDim Points(2)
                Points(0).X = sngX1
                Points(0).Y = sngY1
                Points(1).X = sngX2
                Points(1).Y = sngY1
                Points(2).X = sngX2
                Points(2).Y = sngY2
            End If

            ' If two or more vertices lie above the top edge, the step is cut to two points. When
            ' Y1 is the high end, reverse, truncate and reverse keeps the last two points;
            ' otherwise the last point is dropped. For example, (100,Y1),(300,Y1),(300,Y2) with Y1
            ' above the top becomes (300,Y1),(300,Y2).
            For sngCnt = 0 To UBound(Points)
                If Points(sngCnt).Y < gc_sngGA_Top Then
                    sngCntUp += 1
                End If
            Next
            If sngCntUp > 1 Then
                If sngY1 < gc_sngGA_Top Then
                    Array.Reverse(Points)
                    ReDim Preserve Points(2 - 1)
                    Array.Reverse(Points)
                ElseIf sngY2 < gc_sngGA_Top Then
                    ReDim Preserve Points(2 - 1)
                End If
            End If
            ' After trimming, any vertex still above the top is pinned to y=20.
            For sngCnt = 0 To UBound(Points)
                If Points(sngCnt).Y < gc_sngGA_Top Then
                    Points(sngCnt).Y = 20
                End If
            Next

            ' sngCntUp is shared with the top pass, so it must be cleared here. The same
            ' trim-then-clamp is then applied against the bottom edge at 320.
            sngCntUp = 0
            For sngCnt = 0 To UBound(Points)
                If Points(sngCnt).Y > c_sngMaxY Then
                    sngCntUp += 1
                End If
            Next
            If sngCntUp > 1 Then
                If sngY1 > c_sngMaxY Then
                    Array.Reverse(Points)
                    ReDim Preserve Points(2 - 1)
                    Array.Reverse(Points)
                ElseIf sngY2 > c_sngMaxY Then
                    ReDim Preserve Points(2 - 1)
                End If
            End If
            For sngCnt = 0 To UBound(Points)
                If Points(sngCnt).Y > c_sngMaxY Then
                    Points(sngCnt).Y = c_sngMaxY
                End If
            Next

            '含有データの場合
        ElseIf bleIncl = True Then
            ' Included data is the mirror step: it rises at X1 from Y1 to Y2 and then holds Y2
            ' across to X2, so the level shown over the interval is the later point's value. Left
            ' of the box, only the horizontal at Y2 from x=50 remains.
            If sngX1 < gc_sngGA_Left And sngX2 > c_sngMaxX Then
                ReDim Points(1)
                Points(0).X = 50
                Points(0).Y = sngY2
                Points(1).X = c_sngMaxX
                Points(1).Y = sngY2
            ElseIf sngX1 < gc_sngGA_Left Then
                ReDim Points(1)
                Points(0).X = 50
                Points(0).Y = sngY2
                Points(1).X = sngX2
                Points(1).Y = sngY2
            ElseIf sngX2 > c_sngMaxX Then
                ' Right of the box, the horizontal run is cut at 800 while the vertical at X1 is
                ' kept.
                ReDim Points(2)
                Points(0).X = sngX1
                Points(0).Y = sngY1
                Points(1).X = sngX1
                Points(1).Y = sngY2
                Points(2).X = c_sngMaxX
                Points(2).Y = sngY2
            Else
                ReDim Points(2)
                Points(0).X = sngX1
                Points(0).Y = sngY1
                Points(1).X = sngX1
                Points(1).Y = sngY2
                Points(2).X = sngX2
                Points(2).Y = sngY2
            End If

            ' Same top and bottom trimming as the not-applicable branch. sngCntUp starts at zero
            ' here because only one branch runs per call.
            For sngCnt = 0 To UBound(Points)
                If Points(sngCnt).Y < gc_sngGA_Top Then
                    sngCntUp += 1
                End If
            Next
            If sngCntUp > 1 Then
                If sngY1 < gc_sngGA_Top Then
                    Array.Reverse(Points)
                    ReDim Preserve Points(2 - 1)
                    Array.Reverse(Points)
                ElseIf sngY2 < gc_sngGA_Top Then
                    ReDim Preserve Points(2 - 1)
                End If
            End If
            For sngCnt = 0 To UBound(Points)
                If Points(sngCnt).Y < gc_sngGA_Top Then
                    Points(sngCnt).Y = 20
                End If
            Next

            sngCntUp = 0
            For sngCnt = 0 To UBound(Points)
                If Points(sngCnt).Y > c_sngMaxY Then
                    sngCntUp += 1
                End If
            Next
            If sngCntUp > 1 Then
                If sngY1 > c_sngMaxY Then
                    Array.Reverse(Points)
                    ReDim Preserve Points(2 - 1)
                    Array.Reverse(Points)
                ElseIf sngY2 > c_sngMaxY Then
                    ReDim Preserve Points(2 - 1)
                End If
            End If
            For sngCnt = 0 To UBound(Points)
                If Points(sngCnt).Y > c_sngMaxY Then
                    Points(sngCnt).Y = c_sngMaxY
                End If
            Next

        Else
            ' Plain data is a straight segment clipped by linear interpolation, with point 1
            ' treated as the left end and point 2 as the right. X is clipped first, so the Y
            ' clipping below works on the already shortened segment.
            If sngX1 < gc_sngGA_Left Then
                If sngY2 <> sngY1 Then
                    sngY1 = sngY1 + ((sngY2 - sngY1) / ((sngX2 - sngX1) / (gc_sngGA_Left - sngX1)))
                End If
                sngX1 = gc_sngGA_Left
            End If
            ' Example: for (700,100)-(900,300), (900-700)/(900-800) gives 2, so Y2 becomes
            ' 300-200/2 = 200 and X2 becomes 800.
            If sngX2 > c_sngMaxX Then
                If sngY2 <> sngY1 Then
                    sngY2 = sngY2 - ((sngY2 - sngY1) / ((sngX2 - sngX1) / (sngX2 - c_sngMaxX)))
                End If
                sngX2 = c_sngMaxX
            End If
            ' Top and bottom clipping solve for X where the segment meets the edge. A horizontal
            ' segment keeps its X, which avoids a division by zero.
            If sngY1 < gc_sngGA_Top Then
                If sngY2 - sngY1 <> 0 Then
                    sngX1 = ((sngX2 - sngX1) / (sngY2 - sngY1)) * (gc_sngGA_Top - sngY1) + sngX1
                End If
                sngY1 = gc_sngGA_Top
            ElseIf sngY2 < gc_sngGA_Top Then
                If sngY2 - sngY1 <> 0 Or sngY1 > c_sngMaxY Then
                    sngX2 = ((sngX2 - sngX1) / (sngY2 - sngY1)) * (gc_sngGA_Top - sngY1) + sngX1
                End If
                sngY2 = gc_sngGA_Top
            End If
            If sngY1 > c_sngMaxY Then
                If sngY2 - sngY1 <> 0 Then
                    sngX1 = ((sngX2 - sngX1) / (sngY2 - sngY1)) * (c_sngMaxY - sngY1) + sngX1
                End If
                sngY1 = c_sngMaxY
            ElseIf sngY2 > c_sngMaxY Then
                ' Example: for (100,200)-(300,400), X2 = (200/200)*(320-200)+100 = 220 and Y2
                ' becomes 320.
                If sngY2 - sngY1 <> 0 Then
                    sngX2 = ((sngX2 - sngX1) / (sngY2 - sngY1)) * (c_sngMaxY - sngY1) + sngX1
                End If
                sngY2 = c_sngMaxY
            End If

            ' Point stores integers, so the clipped Single coordinates are rounded when assigned.
            ReDim Points(1)
            Points(0).X = sngX1
            Points(0).Y = sngY1
            Points(1).X = sngX2
            Points(1).Y = sngY2

        End If

        ' Reached only when no rejection fired; Points then holds two or three vertices.
        bleFlag = True
ExitProc:
        Return bleFlag
    End Function

    '追加
    Public Function Sub_Mode_Add(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        Const int_Compact As Integer = 0
        Const int_Press As Integer = 2
        Const int_Humi As Integer = 1

        Dim int_CntTmp As Integer
        Dim intCnt As Integer
        Dim int_Cnt As Integer
        Dim i_Cnt As Integer
        Dim lng_Kind As Integer
        Dim sng_Sel As Single
        Dim sng_SelTemp As Single
        Dim sng_SelHumi As Single
        Dim sng_SelPress As Single
        Dim sng_Start As Single
        Dim sng_StartVal As Single
        Dim int_CompactCtrl As Long
        Dim sng_Time As Single
        Dim bleIncl As Boolean
        Dim bleNot As Boolean

        lng_Kind = g_GEI.int_Kind
        '選択点時間の取得
        sng_Sel = GetSelTime(e.X, -1)
        '選択点温度の取得
        sng_SelTemp = GetSelData(e.Y, enmKind.kindTemp)
        ' A single mouse Y is converted to a value on each of the three scales, because the click
        ' adds a point to every curve.
        sng_SelHumi = GetSelData(e.Y, enmKind.kindHumi)

        '選択点の制限値より範囲外をカット
        sng_SelTemp = Mdl_GraphEdit.LimitCutSngData(sng_SelTemp, int_Compact)
        ' Each value is clamped to the limits of its own curve, using the same 0/1/2 indices as
        ' g_GD.
        sng_SelHumi = Mdl_GraphEdit.LimitCutSngData(sng_SelHumi, int_Humi)
        sng_SelPress = GetSelData(e.Y, enmKind.kindPress)
        sng_SelPress = Mdl_GraphEdit.LimitCutSngData(sng_SelPress, int_Press)

        sng_Start = Mdl_GraphEdit.LimitCutSngData(sng_Start, lng_Kind)
        bleIncl = True
        bleNot = False
        Sub_Mode_Add = False

        ' intCnt is the last used index (-1 when a curve is empty), so this check caps the edited
        ' curve at index 99 before anything is added.
        If g_GD(g_GEI.int_Kind).intCnt >= 99 Then
            GoTo ExitProc
        End If

        ' A zero time from GetSelTime is refused.
        If sng_Sel = 0 Then
            GoTo ExitProc
        End If

        ' Validation pass over all curves, pressure first, which writes no data. Any exit here
        ' returns False before SetUndo.
        For int_CntTmp = 2 To 0 Step -1
            If g_GD(int_CntTmp).intCnt > -1 Then
                ' When the click falls before a curve's last point, the scan walks back to the
                ' last point at or before the clicked time. int_Cnt becomes the slot just after
                ' that point, and sng_Time is the gap from it.
                If sng_Sel < g_GD(int_CntTmp).GDI(g_GD(int_CntTmp).intCnt).sngTime Then
                    For intCnt = g_GD(int_CntTmp).intCnt To 0 Step -1
                        If sng_Sel >= g_GD(int_CntTmp).GDI(intCnt).sngTime Then
                            int_Cnt = intCnt + 1
                            Exit For
                        End If
                    Next intCnt

                    '非該当データは取り込まない
                    sng_Time = sng_Sel - g_GD(int_CntTmp).GDI(intCnt).sngTime

                    '施錠１０分刻み
                    If (sng_Time Mod g_GEI.GJTime.sng_Grid) > 0 Then
                        ' The gap must be a whole multiple of the grid step. For example, with a
                        ' grid of 10 a gap of 25 leaves a remainder of 5 and the click is refused.
                        GoTo ExitProc

                        '手動追加で追加する時刻の制限
                    ElseIf int_CntTmp = g_GEI.int_Kind Then
                        ' On the edited curve, a click that falls between two not-applicable
                        ' points (the one at the slot and the one before it) is refused.
                        If g_GD(int_CntTmp).GDI(int_Cnt).bleNot = True Then
                            If g_GD(int_CntTmp).GDI(int_Cnt - 1).bleNot = True Then
                                '選択したデータの後、直前が非該当の時
                                GoTo ExitProc
                            End If
                        End If
                    End If
                Else
                    '非該当データは取り込まない
                    sng_Time = sng_Sel - g_GD(int_CntTmp).GDI(g_GD(int_CntTmp).intCnt).sngTime

                    '施錠１０分刻み
                    If (sng_Time Mod g_GEI.GJTime.sng_Grid) > 0 Then
                        GoTo ExitProc
                    End If
                End If

                ' The gap from the preceding point, or from the last point when appending, must
                ' lie within lngTimeMin..lngTimeMax.
                If sng_Time > g_PgmData1.HedDBInf.lngTimeMax Then
                    '選択したデータの後が該当　＆　TimeMax を超えている
                    GoTo ExitProc
                ElseIf sng_Time < g_PgmData1.HedDBInf.lngTimeMin Then
                    '選択したデータの後が該当　＆　TimeMin 未満
                    GoTo ExitProc
                End If
            Else

                '非該当データは取り込まない
                If sng_Sel > g_PgmData1.HedDBInf.lngTimeMax Or sng_Sel < g_PgmData1.HedDBInf.lngTimeMin Then
                    ' An empty curve has no preceding point, so the clicked time itself is
                    ' range-checked instead.
                    GoTo ExitProc
                End If
            End If
        Next int_CntTmp

        'Undo操作へ備える
        SetUndo()

        'スタートデータの作成
        For int_CntTmp = 2 To 0 Step -1
            ' sng_Start begins as the clicked value for this curve. sng_StartVal is the form's
            ' start setting and is only used to interpolate from time 0.
            If int_CntTmp = 0 Then
                sng_Start = sng_SelTemp
                sng_StartVal = CSng(My.Forms.FrmEdit.NUD_StartTemp.Value)
            ElseIf int_CntTmp = 2 Then
                sng_Start = sng_SelPress
                sng_StartVal = CSng(My.Forms.FrmEdit.NUD_StartPress.Value)
            Else
                sng_Start = sng_SelHumi
                sng_StartVal = CSng(My.Forms.FrmEdit.NUD_StartHumi.Value)
            End If

            ' Flags are reset for each curve so one curve's result cannot carry over into the
            ' next.
            bleIncl = True
            bleNot = False

            'スタートデータが0件の時
            If g_GD(int_CntTmp).intCnt = -1 Then
                ' Empty curve: index 0 is seeded with the start value and the new point goes to
                ' index 1. On curves other than the edited one, humidity and pressure mark both
                ' points not-applicable while temperature does not.
                If sng_Sel = 0 Then
                    bleNot = True
                    g_GD(int_CntTmp).intCnt = 0

                Else
                    If int_CntTmp = g_GEI.int_Kind Then
                        g_GD(int_CntTmp).GDI(0).sngData = sng_Start
                        g_GD(int_CntTmp).GDI(0).bleNot = False
                    Else
                        g_GD(int_CntTmp).GDI(0).sngData = sng_Start
                        If int_CntTmp = 0 Then
                            g_GD(int_CntTmp).GDI(0).bleNot = False
                        Else
                            g_GD(int_CntTmp).GDI(0).bleNot = True
                            bleNot = True
                        End If
                    End If
                    g_GD(int_CntTmp).intCnt = 1
                End If

                int_Cnt = g_GD(int_CntTmp).intCnt
                ' Defaults for a newly created point. The pressure bounds use 1013 and 3 when the
                ' configured pressure range contains them, and otherwise use the range ends
                ' rounded down by GetRoundDownVal.
                g_GD(int_CntTmp).GDI(int_Cnt).sngDevMax = CLng(10).ToString(g_PgmData1.HedDBInf.strTempFormat)
                g_GD(int_CntTmp).GDI(int_Cnt).sngDevMin = CLng(-10).ToString(g_PgmData1.HedDBInf.strTempFormat)
                g_GD(int_CntTmp).GDI(int_Cnt).intInertCnt = CLng(10).ToString("#0")
                If g_PrgInit.PrgInit.lngPressMin <= 1013 And 1013 <= g_PrgInit.PrgInit.lngPressMax Then
                    g_GD(int_CntTmp).GDI(int_Cnt).intInertMax = CLng(1013).ToString(g_PgmData1.HedDBInf.strPressFormat)
                Else
                    g_GD(int_CntTmp).GDI(int_Cnt).intInertMax = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData1.HedDBInf.lngPressFormat).ToString(g_PgmData1.HedDBInf.strPressFormat)
                End If

                If g_PrgInit.PrgInit.lngPressMin <= 3 And 3 <= g_PrgInit.PrgInit.lngPressMax Then
                    g_GD(int_CntTmp).GDI(int_Cnt).intInertMin = CLng(3).ToString(g_PgmData1.HedDBInf.strPressFormat)
                Else
                    g_GD(int_CntTmp).GDI(int_Cnt).intInertMin = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData1.HedDBInf.lngPressFormat).ToString(g_PgmData1.HedDBInf.strPressFormat)
                End If

            Else
                '強制的にスタートデータを追加する場合
                If sng_Sel < g_GD(int_CntTmp).GDI(g_GD(int_CntTmp).intCnt).sngTime Then
                    ' Insertion in the middle: the same backward search as the validation pass
                    ' finds the slot int_Cnt.
                    For intCnt = g_GD(int_CntTmp).intCnt To 0 Step -1
                        If sng_Sel >= g_GD(int_CntTmp).GDI(intCnt).sngTime Then
                            int_Cnt = intCnt + 1
                            Exit For
                        End If
                    Next intCnt

                    ' intCnt is increased before the shift so that the copy loop starts from the
                    ' new last slot.
                    g_GD(int_CntTmp).intCnt += 1

                    ' Shifts points up by one from the end down to the slot int_Cnt found just
                    ' above for this curve, so GDI(int_Cnt) now holds a copy of the point before it.
                    For intCnt = g_GD(int_CntTmp).intCnt To int_Cnt Step -1
                        g_GD(int_CntTmp).GDI(intCnt) = g_GD(int_CntTmp).GDI(intCnt - 1)

                        '追加時にデータをコピーする場合、
                        'IncludeとUpper&Lowerの１７個は別オブジェクトなので値で貼り付ける必要がある
                        If intCnt = int_Cnt Then
                            g_GD(int_CntTmp).GDI(intCnt).intTS = New Integer(16) {}
                        End If
                    Next intCnt

                    ' After the shift, int_Cnt+1 holds the right neighbour (the point that used to
                    ' sit in the slot) and int_Cnt-1 the left neighbour. The new point takes its
                    ' included flag from the right.
                    bleIncl = g_GD(int_CntTmp).GDI(int_Cnt + 1).bleIncl

                    If int_CntTmp <> g_GEI.int_Kind Then
                        ' On the other curves the new point must leave the drawn shape unchanged.
                        ' Next to a not-applicable point it keeps the copied left value, because a
                        ' not-applicable step holds the earlier value. On an included step it
                        ' takes the right neighbour's value, which is the level EditLIne draws
                        ' across the interval.
                        If g_GD(int_CntTmp).GDI(int_Cnt - 1).bleNot Or _
                           g_GD(int_CntTmp).GDI(int_Cnt + 1).bleNot Then
                            sng_Start = g_GD(int_CntTmp).GDI(int_Cnt).sngData
                            bleNot = True
                        ElseIf bleIncl = False Then
                            '00時台を修正
                            If int_CntTmp = 0 Then
                                int_CompactCtrl = g_PgmData1.DataIdxInf.lngStartInfTemp
                            ElseIf int_CntTmp = 2 Then
                                int_CompactCtrl = g_PgmData1.DataIdxInf.lngStartInfPress
                            Else
                                int_CompactCtrl = g_PgmData1.DataIdxInf.lngStartInfHumi
                            End If

                            ' Plain segments get the value linearly interpolated at the clicked
                            ' time. When inserting at index 1 with start info 2, the interpolation
                            ' runs from time 0 and the form's start value instead of from point 0.
                            If int_Cnt = 1 And int_CompactCtrl = 2 Then
                                sng_Start = LineTimeData(0, sng_StartVal, _
                                                         g_GD(int_CntTmp).GDI(int_Cnt + 1).sngTime, g_GD(int_CntTmp).GDI(int_Cnt + 1).sngData, sng_Sel)

                            Else
                                sng_Start = LineTimeData(g_GD(int_CntTmp).GDI(int_Cnt - 1).sngTime, g_GD(int_CntTmp).GDI(int_Cnt - 1).sngData, _
                                                         g_GD(int_CntTmp).GDI(int_Cnt + 1).sngTime, g_GD(int_CntTmp).GDI(int_Cnt + 1).sngData, sng_Sel)
                            End If
                        Else
                            sng_Start = g_GD(int_CntTmp).GDI(int_Cnt + 1).sngData
                        End If
                    End If
                Else
                    '通常の追加
                    g_GD(int_CntTmp).intCnt += 1
                    ' Append: int_Cnt is the new last slot and i_Cnt the previous last. Its
                    ' included flag, and on other curves its value and not-applicable flag, carry
                    ' over so the curve continues at its current level.
                    int_Cnt = g_GD(int_CntTmp).intCnt
                    i_Cnt = g_GD(int_CntTmp).intCnt - 1
                    If i_Cnt > 0 Then
                        bleIncl = g_GD(int_CntTmp).GDI(i_Cnt).bleIncl
                    End If

                    If int_CntTmp <> g_GEI.int_Kind Then
                        If i_Cnt > 0 Then
                            sng_Start = g_GD(int_CntTmp).GDI(i_Cnt).sngData
                            bleNot = g_GD(int_CntTmp).GDI(i_Cnt).bleNot
                        Else
                            ' When only index 0 existed before, the other curves start the new
                            ' point at 0, with humidity and pressure marked not-applicable.
                            sng_Start = 0
                            If int_CntTmp = 1 Or int_CntTmp = 2 Then
                                '１点目のデータの時、コンパクトは非該当データ扱いにする
                                bleNot = True
                            End If
                        End If
                    End If

                    ' Appended points get the same defaults as the empty-curve case, while
                    ' inserted points keep the settings copied from their left neighbour.
                    g_GD(int_CntTmp).GDI(int_Cnt).sngDevMax = CLng(10).ToString(g_PgmData1.HedDBInf.strTempFormat)
                    g_GD(int_CntTmp).GDI(int_Cnt).sngDevMin = CLng(-10).ToString(g_PgmData1.HedDBInf.strTempFormat)
                    g_GD(int_CntTmp).GDI(int_Cnt).intInertCnt = CLng(10).ToString("#0")
                    If g_PrgInit.PrgInit.lngPressMin <= 1013 And 1013 <= g_PrgInit.PrgInit.lngPressMax Then
                        g_GD(int_CntTmp).GDI(int_Cnt).intInertMax = CLng(1013).ToString(g_PgmData1.HedDBInf.strPressFormat)
                    Else
                        g_GD(int_CntTmp).GDI(int_Cnt).intInertMax = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData1.HedDBInf.lngPressFormat).ToString(g_PgmData1.HedDBInf.strPressFormat)
                    End If

                    If g_PrgInit.PrgInit.lngPressMin <= 3 And 3 <= g_PrgInit.PrgInit.lngPressMax Then
                        g_GD(int_CntTmp).GDI(int_Cnt).intInertMin = CLng(3).ToString(g_PgmData1.HedDBInf.strPressFormat)
                    Else

                        g_GD(int_CntTmp).GDI(int_Cnt).intInertMin = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData1.HedDBInf.lngPressFormat).ToString(g_PgmData1.HedDBInf.strPressFormat)
                    End If
                End If
            End If

            ' Every path ends here, writing the time, value, flags and pressure control into the
            ' slot chosen above.
            With g_GD(int_CntTmp).GDI(int_Cnt)
                .sngTime = sng_Sel
                .sngData = sng_Start
                .bleIncl = bleIncl
                .bleNot = bleNot
                .intPressCtrl = 1
            End With
        Next int_CntTmp

        ' Returns True only after all three curves have received the point.
        Sub_Mode_Add = True

ExitProc:

    End Function

End Module
