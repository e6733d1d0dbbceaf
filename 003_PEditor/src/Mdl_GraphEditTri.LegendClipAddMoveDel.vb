' Draws the graph legend onto a PictureBox. It also turns segments between program points into
' polylines clipped to the plot area. It adds, moves and deletes program points in response to
' mouse clicks. The edit handlers share the global state g_GEI (edited kind, selected step, mode)
' and g_GD (one point list per kind, last index in intCnt, -1 when empty), and read step limits
' from g_PgmData3. Every edit runs all its checks first, then calls SetUndo, and only then changes
' the lists. It applies each edit to every kind from kindPress down to kindTemp at the same index,
' so the lists stay aligned by position. The temperature pass runs last and finishes with AskTime.
Namespace EditTri
Partial Module Mdl_GraphEditTri
#Region "表示"
    ''' <summary>
    ''' Lays out legend entries from left to right, 110 px apart, starting at gc_sngGA_Left. Entries
    ''' for sample, compact and humidity appear only when their PrgInit flag equals 1. For example,
    ''' with the sample and humidity flags on and compact off, the two humidity entries start at
    ''' Left+220 and Left+330.
    ''' </summary>
    Public Sub DrawExplanatoryAll(ByRef picSource As PictureBox)
        'ラベル位置
        Dim sngX As Single = gc_sngGA_Left '表示位置

        ' The temperature entry uses the strong colour only while temperature is the edited kind.
        ' Otherwise it is drawn in the pale colour, so the legend shows which kind is active.
        DrawExplanatory(rm.getString("EXPLANATORY_TEMP"), IIf(g_GEI.int_Kind = enmKind.kindTemp, Color.Red, Color.LightCoral), sngX, picSource)
        sngX = sngX + 110 '表示位置
        If g_PrgInit.PrgInit.lngSample = 1 Then
            DrawExplanatory(rm.getString("EXPLANATORY_TEMP_SAMPLE"), IIf(g_GEI.int_Kind = enmKind.kindTemp, Color.Orange, Color.Moccasin), sngX, picSource)
            sngX = sngX + 110 '表示位置
        End If

        If g_PrgInit.PrgInit.lngCompact = 1 Then
            'コンパクト
            DrawExplanatory(rm.getString("EXPLANATORY_TEMP_NOT"), Color.Purple, sngX, picSource)
            sngX = sngX + 110 '表示位置
        End If

        If g_PrgInit.PrgInit.lngHumi = 1 Then
            '湿度設定あり
            DrawExplanatory(rm.getString("EXPLANATORY_HUMI"), IIf(g_GEI.int_Kind = enmKind.kindTemp, Color.LightBlue, Color.Blue), sngX, picSource)
            sngX = sngX + 110 '表示位置
            DrawExplanatory(rm.getString("EXPLANATORY_HUMI_NOT"), Color.Purple, sngX, picSource)
            sngX = sngX + 110 '表示位置
        End If
        ' The entries are drawn into BackgroundImage, so the control is refreshed once after all
        ' of them are drawn.
        picSource.Refresh()
    End Sub

    ''' <summary>
    ''' 凡例の表示
    ''' </summary>
    ''' <param name="vstrDrawString">文字列</param>
    ''' <param name="vColor">凡例カラー</param>
    ''' <param name="vsngX">X座標</param>
    ''' <param name="pic_Graph">描画先PictureBox</param>
    Private Sub DrawExplanatory(ByVal vstrDrawString As String, ByVal vColor As Color, ByVal vsngX As Single, _
                                ByRef pic_Graph As PictureBox)
        ' The font family comes from the resource string FONT, at size 8.
        Dim myFont As New Font(rm.getString("FONT").ToString, 8) '描画する文字のフォント
        ' Draws into the background bitmap, creating it on first use, so the legend stays under
        ' whatever is drawn into Image.
        Dim myGraphics As Graphics = AutoGraphicsBackgroundImage(pic_Graph)
        Dim myPen As New Pen(Color.Black)    '線のペン
        '書き込む文字列の範囲
        Dim layoutRectangle As New Rectangle(vsngX - 15, 3, gc_intDrawStringWidth, gc_intDrawStringHeigh)
        '文字列の整形フォーマットを指定する
        'ここを指定することで右寄せや下寄せが可能
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Far
        '文字列を描画する
        myGraphics.DrawString(vstrDrawString, myFont, Brushes.Black, layoutRectangle, sf)

        'ペン・ブラシの設定
        Dim myBrush As Brush
        With myPen
            .Width = 2
            .Color = vColor
            .DashStyle = Drawing2D.DashStyle.Solid
            ' Maps the requested colour to the matching stock brush for the marker dot. Any colour
            ' not listed gets a black dot, while the pen keeps the requested colour. Purple, used
            ' for the undefined entries, also switches the line to dotted.
            Select Case vColor
                Case Color.Red
                    myBrush = Brushes.Red
                Case Color.Fuchsia
                    myBrush = Brushes.Fuchsia
                Case Color.Blue
                    myBrush = Brushes.Blue
                Case Color.Aqua
                    myBrush = Brushes.Aqua
                Case Color.Pink
                    myBrush = Brushes.Pink
                Case Color.LightCoral
                    myBrush = Brushes.LightCoral
                Case Color.LightBlue
                    myBrush = Brushes.LightBlue
                Case Color.Purple
                    myBrush = Brushes.Purple
                    .DashStyle = Drawing2D.DashStyle.Dot
                Case Color.Orange
                    myBrush = Brushes.Orange
                Case Color.Moccasin
                    myBrush = Brushes.Moccasin

                Case Color.Green
                    myBrush = Brushes.Green
                Case Color.LightGreen
                    myBrush = Brushes.LightGreen
                Case Else
                    myBrush = Brushes.Black

            End Select
        End With

        ' Both circles are centred at (vsngX+65, 10), the left end of the sample line. The purple
        ' marker is 10 px across and the others are 6 px.
        If myBrush.Equals(Brushes.Purple) Then
            myGraphics.FillEllipse(myBrush, vsngX + 65 - 5, 5, 10, 10) '移動中色
        Else
            myGraphics.FillEllipse(myBrush, vsngX + 65 - 3, 7, 6, 6) '移動中色
        End If

        '線を描画
        myGraphics.DrawLine(myPen, vsngX + 65, 10, vsngX + 95, 10)

        ' Only objects created here are disposed. The brushes from Brushes are shared stock
        ' objects and are left alone.
        sf.Dispose()
        myPen.Dispose()
        myFont.Dispose()
        myGraphics.Dispose()
    End Sub


    ''' <summary>
    ''' Creates a client-sized bitmap only when none exists yet. A bitmap made earlier is kept even
    ''' if the control has since been resized. The caller owns the returned Graphics and must
    ''' dispose it.
    ''' </summary>
    Private Function AutoGraphicsBackgroundImage(ByVal picSource As PictureBox) As Graphics
        If picSource.BackgroundImage Is Nothing Then
            picSource.BackgroundImage = New Bitmap(picSource.ClientRectangle.Width, picSource.ClientRectangle.Height)
        End If
        Return Graphics.FromImage(picSource.BackgroundImage)
    End Function

    ''' <summary>
    ''' Same lazy creation as AutoGraphicsBackgroundImage, but for the foreground Image.
    ''' </summary>
    Private Function AutoGraphics(ByVal picSource As PictureBox) As Graphics
        If picSource.Image Is Nothing Then
            picSource.Image = New Bitmap(picSource.ClientRectangle.Width, picSource.ClientRectangle.Height)
        End If
        Return Graphics.FromImage(picSource.Image)
    End Function
#End Region
    ''' <summary>
    ''' Turns the segment (X1,Y1)-(X2,Y2) into drawable points inside the plot area. The area is
    ''' bounded by gc_sngGA_Left, gc_sngGA_Top, 800 on the right and 320 at the bottom. bleNot gives
    ''' a step that holds Y1 and then jumps to Y2, bleIncl gives a vertical move at X1 followed by a
    ''' horizontal run at Y2, and otherwise a straight line is clipped. Returns False when nothing
    ''' is visible.
    ''' </summary>
    Public Function EditLIne(ByVal sngX1 As Single, ByVal sngY1 As Single _
                           , ByVal sngX2 As Single, ByVal sngY2 As Single _
                           , ByVal bleIncl As Boolean, ByVal bleNot As Boolean _
                           , ByRef Points() As Point) As Boolean
        Dim sngInclX2 As Single = 800
        Dim sngInclY2 As Single = 320
        Dim sngStr As Single
        ' Counts how many output points lie beyond the edge currently being checked.
        Dim sng回数 As Single = 0
        ' Resetting to a single element means a False return leaves one default point in Points.
        ReDim Points(0)

        EditLIne = False
        '線を描画するかどうか
        If sngX1 < gc_sngGA_Left And sngX2 < gc_sngGA_Left Then Exit Function
        If sngX1 > sngInclX2 And sngX2 > sngInclX2 Then Exit Function
        If sngY1 < gc_sngGA_Top And sngY2 < gc_sngGA_Top Then Exit Function
        If sngY1 > sngInclY2 And sngY2 > sngInclY2 Then Exit Function


        If (bleNot = False And bleIncl = True) And (sngX1 < gc_sngGA_Left _
                                            And (sngY2 < gc_sngGA_Top Or sngY2 > sngInclY2)) Then Exit Function
        If (bleNot = True And sngX2 > sngInclX2) And (sngY1 < gc_sngGA_Top Or sngY1 > sngInclY2) Then Exit Function

        ' Example of the step shape fully inside: (100,50)-(200,150) gives (100,50), (200,50),
        ' (200,150).
        If bleNot = True Then
            ' When the step spans both side edges, only the run at Y1 from x 50 to the right edge
            ' is kept.
            If sngX1 < gc_sngGA_Left And sngX2 > sngInclX2 Then
                ReDim Points(1)
                Points(0).X = 50
                Points(0).Y = sngY1
                Points(1).X = sngInclX2
                Points(1).Y = sngY1
            ElseIf sngX1 < gc_sngGA_Left Then
                ReDim Points(2)
                Points(0).X = 50
                Points(0).Y = sngY1
                Points(1).X = sngX2
                Points(1).Y = sngY1
                Points(2).X = sngX2
                Points(2).Y = sngY2
            ElseIf sngX2 > sngInclX2 Then
                ReDim Points(1)
                Points(0).X = sngX1
                Points(0).Y = sngY1
                Points(1).X = sngInclX2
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
            'Tempの場合
            For sngStr = 0 To UBound(Points)
                If Points(sngStr).Y < gc_sngGA_Top Then sng回数 = sng回数 + 1
            Next sngStr
            ' Example: Y1 above the top with three points. P0 and P1 count as above, so P1,P2 are
            ' kept and P1.Y is set to the top. The result is a vertical line from the top edge to
            ' Y2.
            If sng回数 > 1 Then
                If sngY1 < gc_sngGA_Top Then
                    Array.Reverse(Points)
                    ReDim Preserve Points(1)
                    Array.Reverse(Points)
                ElseIf sngY2 < gc_sngGA_Top Then
                    ReDim Preserve Points(1)
                End If
            End If
            For sngStr = 0 To UBound(Points)
                If Points(sngStr).Y < gc_sngGA_Top Then Points(sngStr).Y = gc_sngGA_Top
            Next sngStr

            '上線
            sng回数 = 0
            For sngStr = 0 To UBound(Points)
                If Points(sngStr).Y > sngInclY2 Then sng回数 = sng回数 + 1
            Next sngStr
            If sng回数 > 1 Then
                If sngY1 > sngInclY2 Then
                    Array.Reverse(Points)
                    ReDim Preserve Points(1)
                    Array.Reverse(Points)
                ElseIf sngY2 > sngInclY2 Then
                    ReDim Preserve Points(1)
                End If
            End If
            For sngStr = 0 To UBound(Points)
                If Points(sngStr).Y > sngInclY2 Then Points(sngStr).Y = sngInclY2
            Next sngStr

        ElseIf bleIncl = True Then
            If sngX1 < gc_sngGA_Left And sngX2 > sngInclX2 Then
                ReDim Points(1)
                Points(0).X = 50
                Points(0).Y = sngY2
                Points(1).X = sngInclX2
                Points(1).Y = sngY2
            ElseIf sngX1 < gc_sngGA_Left Then
                ReDim Points(1)
                Points(0).X = 50
                Points(0).Y = sngY2
                Points(1).X = sngX2
                Points(1).Y = sngY2
            ElseIf sngX2 > sngInclX2 Then
                ReDim Points(2)
                Points(0).X = sngX1
                Points(0).Y = sngY1
                Points(1).X = sngX1
                Points(1).Y = sngY2
                Points(2).X = sngInclX2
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

            'tempの場合
            For sngStr = 0 To UBound(Points)
                If Points(sngStr).Y < gc_sngGA_Top Then sng回数 = sng回数 + 1
            Next sngStr
            If sng回数 > 1 Then
                If sngY1 < gc_sngGA_Top Then
                    Array.Reverse(Points)
                    ReDim Preserve Points(1)
                    Array.Reverse(Points)
                ElseIf sngY2 < gc_sngGA_Top Then
                    ReDim Preserve Points(1)
                End If
            End If
            For sngStr = 0 To UBound(Points)
                If Points(sngStr).Y < gc_sngGA_Top Then Points(sngStr).Y = gc_sngGA_Top
            Next sngStr

            '上線
            sng回数 = 0
            For sngStr = 0 To UBound(Points)
                If Points(sngStr).Y > sngInclY2 Then sng回数 = sng回数 + 1
            Next sngStr
            If sng回数 > 1 Then
                If sngY1 > sngInclY2 Then
                    Array.Reverse(Points)
                    ReDim Preserve Points(1)
                    Array.Reverse(Points)
                ElseIf sngY2 > sngInclY2 Then
                    ReDim Preserve Points(1)
                End If
            End If
            For sngStr = 0 To UBound(Points)
                If Points(sngStr).Y > sngInclY2 Then Points(sngStr).Y = sngInclY2
            Next sngStr

        Else

            '範囲外の場合
            If sngX1 < gc_sngGA_Left Then
                ' Gives the Y at the left edge: Y1 + (Y2-Y1)*(Left-X1)/(X2-X1). For example,
                ' (0,100)-(200,200) with a left edge at 50 gives Y1 = 100/(200/50)+100 = 125.
                ' Horizontal lines keep their Y.
                If sngY2 <> sngY1 Then sngY1 = (sngY2 - sngY1) / ((sngX2 - sngX1) / (gc_sngGA_Left - sngX1)) + sngY1
                sngX1 = gc_sngGA_Left
            End If
            If sngX2 > sngInclX2 Then
                ' Example: (600,100)-(1000,300) gives Y2 = 300 - 200/(400/200) = 200 at x 800.
                If sngY2 <> sngY1 Then sngY2 = sngY2 - (sngY2 - sngY1) / ((sngX2 - sngX1) / (sngX2 - sngInclX2))
                sngX2 = sngInclX2
            End If
            ' Solves for the X where the line reaches the top edge, and moves that end there.
            ' Vertical lines keep their X.
            If sngY1 < gc_sngGA_Top Then
                If sngY2 - sngY1 <> 0 Then
                    sngX1 = ((sngX2 - sngX1) / (sngY2 - sngY1)) * (gc_sngGA_Top - sngY1) + sngX1
                End If
                sngY1 = gc_sngGA_Top
            ElseIf sngY2 < gc_sngGA_Top Then
                If sngY2 - sngY1 <> 0 Or sngY1 > sngInclY2 Then
                    sngX2 = ((sngX2 - sngX1) / (sngY2 - sngY1)) * (gc_sngGA_Top - sngY1) + sngX1
                End If
                sngY2 = gc_sngGA_Top
            End If
            ' Example at the bottom edge: (100,300)-(200,400) gives X2 = (100/100)*(320-300)+100 =
            ' 120 and Y2 = 320.
            If sngY1 > sngInclY2 Then
                If sngY2 - sngY1 <> 0 Then
                    sngX1 = ((sngX2 - sngX1) / (sngY2 - sngY1)) * (sngInclY2 - sngY1) + sngX1
                End If
                sngY1 = sngInclY2
            ElseIf sngY2 > sngInclY2 Then
                If sngY2 - sngY1 <> 0 Then
                    sngX2 = ((sngX2 - sngX1) / (sngY2 - sngY1)) * (sngInclY2 - sngY1) + sngX1
                End If
                sngY2 = sngInclY2
            End If

            ' 表示
            ReDim Points(1)
            Points(0).X = sngX1
            Points(0).Y = sngY1
            Points(1).X = sngX2
            Points(1).Y = sngY2
        End If
        ' Reaching here means Points holds two or three vertices inside the area.
        EditLIne = True
    End Function


    ''' <summary>
    ''' Adds a program point at the clicked time to every kind. It first checks each kind's gap
    ''' against the grid and the min/max step time, and only then takes an undo snapshot and
    ''' inserts. The value comes from the click for the edited kind and is derived from the
    ''' neighbouring points for the others. Returns True when the data changed.
    ''' </summary>
    Public Function Sub_Mode_Add(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean

        Dim intKind As Integer = g_GEI.int_Kind
        Dim intCntA As Integer
        Dim sngSelTime As Single
        Dim sngTemp As Single
        Dim intChengCnt As Integer 'データ交換
        Dim sngSelData As Single
        Dim sngPressData As Single
        Dim sngHumiData As Single

        sngSelTime = GetSelTime(e.X, -1)
        sngTemp = GetSelData(e.Y, enmKind.kindTemp)
        sngHumiData = GetSelData(e.Y, enmKind.kindHumi)
        sngTemp = LimitCutSngData(sngTemp, 0)
        sngHumiData = LimitCutSngData(sngHumiData, 1)
        sngPressData = GetSelData(e.Y, enmKind.kindPress)
        sngPressData = LimitCutSngData(sngPressData, 2)
        sngSelData = LimitCutSngData(sngSelData, intKind)

        Dim bleIncl As Boolean = True
        Dim bleNot As Boolean = False
        Sub_Mode_Add = False

        '移動
        If g_GD(g_GEI.int_Kind).intCnt >= 99 Then Exit Function   'データ数オーバー
        If sngSelTime = 0 Then Exit Function
        For intKind = enmKind.kindPress To enmKind.kindTemp Step -1
            If g_GD(intKind).intCnt > -1 Then
                Dim dblTime As Single
                ' A click earlier than the last point means an insertion. Scanning backwards finds
                ' the last point at or before the click, and the slot after it is used. For
                ' example, with times 0, 60 and 120, a click at 90 stops at index 1, gives slot 2
                ' and a gap of 30.
                If sngSelTime < g_GD(intKind).GDI(g_GD(intKind).intCnt).sngTime Then
                    For intCntA = g_GD(intKind).intCnt To 0 Step -1
                        If sngSelTime >= g_GD(intKind).GDI(intCntA).sngTime Then
                            intChengCnt = intCntA + 1
                            Exit For
                        End If
                    Next intCntA

                    dblTime = sngSelTime - g_GD(intKind).GDI(intCntA).sngTime
                    ' The gap must be a whole multiple of the grid; a gap of 30 on a grid of 10
                    ' passes. For the edited kind, inserting between two undefined points is also
                    ' rejected.
                    If dblTime Mod g_GEI.GJTime.sng_Grid > 0 Or Not (intKind <> g_GEI.int_Kind Or _
                       g_GD(intKind).GDI(intChengCnt).bleNot = False Or _
                       g_GD(intKind).GDI(intChengCnt - 1).bleNot = False) Then Exit Function
                Else
                    ' A click after the last point means appending, and the gap is measured from
                    ' that last point.
                    dblTime = sngSelTime - g_GD(intKind).GDI(g_GD(intKind).intCnt).sngTime
                    If dblTime Mod g_GEI.GJTime.sng_Grid > 0 Then Exit Function
                End If
                If dblTime > g_PgmData3.HedDBInf.lngTimeMax Then Exit Function '設定時間より長い場合
                If dblTime < g_PgmData3.HedDBInf.lngTimeMin Then Exit Function '設定時間より短い場合
            Else
                ' An empty kind has no previous point, so the click time itself must be within the
                ' step limits.
                If sngSelTime > g_PgmData3.HedDBInf.lngTimeMax Then Exit Function
                If sngSelTime < g_PgmData3.HedDBInf.lngTimeMin Then Exit Function
            End If
        Next intKind

        ' The undo snapshot is taken only after every check has passed, so a rejected click leaves
        ' no undo entry.
        SetUndo()
        ' This second pass reuses intChengCnt as it was left by the last kind handled in the first
        ' pass. All kinds therefore get the same insertion index.
        For intKind = enmKind.kindPress To enmKind.kindTemp Step -1
            Dim sngDT As Single   'データ
            Dim sngSetData As Single   'GUI設定値

            If intKind = enmKind.kindTemp Then
                sngDT = sngTemp
                sngSetData = FrmEditTri.NUD_StartTemp.Value
            ElseIf intKind = enmKind.kindPress Then
                sngDT = sngPressData
                sngSetData = FrmEditTri.NUD_StartPress.Value
            Else
                sngDT = sngHumiData
                sngSetData = FrmEditTri.NUD_StartHumi.Value
            End If
            ' Both flags are reset for each kind, because the branches below only set them in some
            ' cases.
            bleIncl = True
            bleNot = False
            With g_GD(intKind)
                ' For an empty list, point 0 takes the clicked value and the new point goes to
                ' index 1. For the non-edited kinds, pressure and humidity are marked undefined.
                If .intCnt = -1 Then
                    If sngSelTime = 0 Then
                        bleNot = True
                        .intCnt = 0
                    Else
                        If intKind = g_GEI.int_Kind Then
                            '実データ
                            .GDI(0).sngData = sngDT
                            .GDI(0).bleNot = False
                        Else
                            .GDI(0).sngData = sngDT
                            If intKind = enmKind.kindTemp Then
                                .GDI(0).bleNot = False
                            Else
                                .GDI(0).bleNot = True
                                bleNot = True
                            End If
                        End If
                        .intCnt = 1
                    End If
                    intChengCnt = .intCnt
                    ' Sets the default deviations of +10 and -10, formatted with the temperature
                    ' format, and an inert count of 10.
                    .GDI(intChengCnt).sngDevMax = (10L).ToString(g_PgmData3.HedDBInf.strTempFormat)
                    .GDI(intChengCnt).sngDevMin = (-10L).ToString(g_PgmData3.HedDBInf.strTempFormat)
                    .GDI(intChengCnt).intInertCnt = (10L).ToString("#0")
                ElseIf sngSelTime < .GDI(.intCnt).sngTime Then
                    .intCnt += 1
                    For intCntA = .intCnt To intChengCnt Step -1
                        .GDI(intCntA) = .GDI(intCntA - 1)
                        ' The new point starts with an empty 17-element intTS instead of sharing
                        ' the array of the point it was copied from.
                        If intCntA = intChengCnt Then .GDI(intCntA).intTS = New Integer(16) {}
                    Next intCntA
                    ' The new point takes its shape flag from the point it was inserted in front
                    ' of.
                    bleIncl = .GDI(intChengCnt + 1).bleIncl

                    ' A non-edited kind gets no value from the click. If either neighbour is
                    ' undefined, it keeps the copied value and is also marked undefined. If the
                    ' run is not a step, the value is interpolated from the neighbours at the
                    ' clicked time. Otherwise it takes the next point's value.
                    If intKind <> g_GEI.int_Kind Then
                        If (.GDI(intChengCnt - 1).bleNot _
                        Or .GDI(intChengCnt + 1).bleNot) Then
                            '前後の温度データが不定の場合は、温度データに変化しない
                            sngDT = .GDI(intChengCnt).sngData
                            bleNot = True
                        ElseIf bleIncl = False Then
                            '前後のデータが同じでない場合は、始点開始時間を他の開始温度と同じとして、
                            '線形補完する。
                            Dim lnginfIdx As Long
                            If intKind = enmKind.kindTemp Then
                                lnginfIdx = g_PgmData3.DataIdxInf.lngStartInfTemp
                            ElseIf intKind = enmKind.kindPress Then
                                lnginfIdx = g_PgmData3.DataIdxInf.lngStartInfPress
                            Else
                                lnginfIdx = g_PgmData3.DataIdxInf.lngStartInfHumi
                            End If

                            ' When inserting at slot 1 and the start info index is 2,
                            ' interpolation starts from time 0 with the start value set on the
                            ' form, instead of from point 0.
                            If intChengCnt = 1 And lnginfIdx = 2 Then
                                '追加位置が始点に相当する場合
                                sngDT = LineTimeData(0, sngSetData, _
                                                .GDI(intChengCnt + 1).sngTime, _
                                                .GDI(intChengCnt + 1).sngData, _
                                                 sngSelTime)
                            Else
                                '以外の場合
                                sngDT = LineTimeData(.GDI(intChengCnt - 1).sngTime, _
                                                .GDI(intChengCnt - 1).sngData, _
                                                .GDI(intChengCnt + 1).sngTime, _
                                                .GDI(intChengCnt + 1).sngData, _
                                                 sngSelTime)
                            End If

                        Else
                            '前後の温度同じ場合
                            sngDT = .GDI(intChengCnt + 1).sngData
                        End If
                    End If
                Else
                    ' Appending uses the slot after the last point. The shape flag is inherited
                    ' from the previous point unless that point is index 0. A non-edited kind
                    ' copies the previous value and undefined flag, or gets 0 after point 0, with
                    ' pressure and humidity then undefined.
                    .intCnt += 1
                    'データ
                    intChengCnt = .intCnt
                    intCntA = .intCnt - 1
                    If intCntA > 0 Then
                        bleIncl = .GDI(intCntA).bleIncl
                    End If
                    If intKind <> g_GEI.int_Kind Then
                        If intCntA > 0 Then
                            sngDT = .GDI(intCntA).sngData
                            bleNot = .GDI(intCntA).bleNot
                        Else
                            sngDT = 0
                            ''圧力・湿度の場合不定
                            If intKind = enmKind.kindPress Or intKind = enmKind.kindHumi Then
                                bleNot = True
                            End If
                        End If
                    End If

                    .GDI(intChengCnt).sngDevMax = (10L).ToString(g_PgmData3.HedDBInf.strTempFormat)
                    .GDI(intChengCnt).sngDevMin = (-10L).ToString(g_PgmData3.HedDBInf.strTempFormat)
                    .GDI(intChengCnt).intInertCnt = (10L).ToString("#0")
                End If

                ' Every branch ends by writing the time, value and flags into the chosen slot.
                ' Pressure control is set to 1 and the rate to 0.
                With .GDI(intChengCnt)
                    .sngTime = sngSelTime
                    .sngData = sngDT
                    .bleIncl = bleIncl
                    .bleNot = bleNot
                    .intPressCtrl = 1
                    .cngRate = 0
                End With
                ' AskTime runs for the new point and the one after it, only in the temperature
                ' pass, which is the last kind handled.
                If intKind = enmKind.kindTemp Then
                    '時間修正必要分を修正
                    AskTime(intChengCnt)
                    AskTime(intChengCnt + 1)
                End If
            End With
        Next intKind

        Return True 'データ変更あり

    End Function

    ''' <summary>
    ''' Applies the drop of a dragged point. In ModeMove it changes only the edited kind's value at
    ''' the selected step. In ModeTime it moves that step to the new time and shifts every later
    ''' step of every kind by the same amount. Returns True when the data changed.
    ''' </summary>
    Public Function Sub_Mode_Move(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        Dim intKind As Integer = g_GEI.int_Kind
        Dim sngSelTime As Single = GetSelTime(e.X, g_GEI.int_SelStep - 1)
        Dim sngSetData As Single
        Dim sngTemp As Single = GetSelData(e.Y, enmKind.kindTemp)
        Dim sngHumiData As Single = GetSelData(e.Y, enmKind.kindHumi)
        sngTemp = LimitCutSngData(sngTemp, 0)
        sngHumiData = LimitCutSngData(sngHumiData, 1)
        Dim sngPressData As Single = GetSelData(e.Y, enmKind.kindPress)
        sngPressData = LimitCutSngData(sngPressData, 2)
        Dim intskNum As Integer = g_GEI.int_SelStep
        ' The selection is cleared before any check, so the drag ends even when the move is
        ' rejected.
        g_GEI.int_SelStep = -1


        Sub_Mode_Move = False   'データ変更なし

        ' Point 0 cannot be moved, and neither can an undefined point of the edited kind.
        If intskNum <= 0 Then Exit Function   '先端の開始は移動できない
        If g_GD(intKind).GDI(intskNum).bleNot Then Exit Function '更新データも移動できない

        With g_GD(intKind)
            '時間移動の場合の制限を行う
            If g_GEI.int_Mode = enmMode.ModeTime Then
                If intskNum = 0 Then sngSelTime = 0
                If intskNum > 0 Then
                    ' The new time may not be earlier than the previous point, and the gap must
                    ' stay within the limits. For example, with the previous point at 60 and a
                    ' minimum of 10, a drop at 65 is rejected.
                    If sngSelTime < .GDI(intskNum - 1).sngTime Then Exit Function   '前ポイント以下の時間は不可
                    If sngSelTime - .GDI(intskNum - 1).sngTime > g_PgmData3.HedDBInf.lngTimeMax Then Exit Function  '設定時間より長い場合
                    If sngSelTime - .GDI(intskNum - 1).sngTime < g_PgmData3.HedDBInf.lngTimeMin Then Exit Function  '設定時間より短い場合
                End If
            End If
            SetUndo()
            For intKind = enmKind.kindPress To enmKind.kindTemp Step -1
                With g_GD(intKind)
                    If intKind = enmKind.kindTemp Then
                        sngSetData = sngTemp
                    ElseIf intKind = enmKind.kindPress Then
                        sngSetData = sngPressData
                    Else
                        sngSetData = sngHumiData
                    End If
                    Dim dblTimePlus As Single '移動時間の差分
                    ' The offset is computed from each kind's own step time before it changes. For
                    ' example, moving 120 to 150 gives +30, and a later point at 180 becomes 210.
                    dblTimePlus = sngSelTime - .GDI(intskNum).sngTime
                    ' A value move affects only the edited kind; the other kinds pass through this
                    ' loop unchanged.
                    If g_GEI.int_Mode = enmMode.ModeMove And intKind = g_GEI.int_Kind Then
                        .GDI(intskNum).sngData = sngSetData
                        If intKind = enmKind.kindTemp Then
                            '時間修正必要分を修正
                            AskTime(intskNum)
                            AskTime(intskNum + 1)
                        End If

                    ElseIf g_GEI.int_Mode = enmMode.ModeTime Then
                        .GDI(intskNum).sngTime = sngSelTime
                        ' Shifts up to each kind's own last index, keeping the later steps the
                        ' same distance apart.
                        For ints As Integer = intskNum + 1 To .intCnt
                            .GDI(ints).sngTime += dblTimePlus
                        Next ints
                    End If

                End With
            Next intKind
        End With
        Sub_Mode_Move = True   'データ変更あり
    End Function

    ''' <summary>
    ''' Deletes the clicked point at the same index from every kind. It shifts later points down,
    ''' resets the vacated last slot to defaults and shrinks the count. Returns True when a point
    ''' was removed.
    ''' </summary>
    Public Function Sub_Mode_Del(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        Dim intKind As Integer = g_GEI.int_Kind
        Dim intskNum As Integer = SelDot(e)   'クリックポイント内にGEDの図形が存在するか？
        Sub_Mode_Del = False   'データ変更なし
        ' Rejects both point 0 and a click that hits no point.
        If intskNum <= 0 Then Exit Function   '先端の開始は削除できない

        SetUndo()
        For intKind = enmKind.kindPress To enmKind.kindTemp Step -1
            With g_GD(intKind)
                Dim intCntA As Integer
                ' Example: with intCnt 3, deleting 1 copies 2 to 1 and 3 to 2, clears slot 3 and
                ' leaves intCnt 2.
                For intCntA = intskNum To .intCnt - 1
                    g_GD(intKind).GDI(intCntA) = g_GD(intKind).GDI(intCntA + 1)
                Next intCntA
                ' .intCnt still holds the old count here, so this clears the last slot, which is
                ' now a copy of the point before it.
                With g_GD(intKind).GDI(.intCnt)
                    .sngData = 0
                    .sngTime = 0
                    .bleNot = False
                    .bleIncl = False
                    .strRef = ""
                    .intSoak = 0
                    .intSample = 0
                    .intPause = 0
                    .intWind = 0
                    .sngDevMax = 0
                    .sngDevMin = 0
                    .cngRate = 0
                    .intHeater = 0
                    .intDehu = 0
                    .intSubHu = 0
                    .intAutoDrain = 0
                    ' The cleared slot gets its own new 17-element array.
                    .intTS = New Integer(16) {}
                    .intPressCtrl = 0
                    .intVent = 0
                    ' The inert count resets to 1, whereas new points get 10.
                    .intInertCnt = 1
                    .intInertMax = 0
                    .intInertMin = 0

                End With
                .intCnt -= 1
            End With
        Next intKind
        ' Runs once after all kinds are updated, for the point that now sits at the deleted index.
        AskTime(intskNum)
        Sub_Mode_Del = True   'データ変更あり

    End Function

End Module
End Namespace
