' Turns the step table in g_PgmData3.str_Data into three point series in g_GD for the graph
' editor, and holds the editor's shared state: drawing-area constants, pens and the undo buffer.
' GraphDataInit finds the last filled step, converts each step's time text into seconds and adds
' them up into point times, and copies one step's settings into the matching point of every
' series. The small lookup functions turn a cell's text into its position in a list of allowed
' choices, so each point stores a list index rather than text. GraphDataInit reads g_PgmData3 and
' g_PrgInit, so both must be loaded first, and it resets the undo count.
Option Explicit On

Imports System.Math
Imports System.Drawing.Imaging
Namespace EditTri
Partial Module Mdl_GraphEditTri

    Public Const mc_intMaxUndo As Integer = 10
    ''' <summary>
    ''' GraphDataInit sets this to 0 before reading any step and again after a successful build.
    ''' </summary>
    Public g_intUndoCount As Integer
    Public g_bleUndoFlg As Boolean
    Public g_GEI As g_GraphEditInit
    Public g_GDNow As g_GraphDateItem

    Public Const gc_sngGA_Top As Single = 20.0!      'グラフ表示エリア上辺座標
    Public Const gc_sngGA_Left As Single = 50.0!     'グラフ表示エリア左辺座標
    Public Const gc_sngGA_Height As Single = 300.0!  'グラフ表示エリアの高さ
    Public Const gc_sngGA_Width As Single = 750.0!   'グラフ表示エリアの幅

    Public Const gc_intTimeH_Max As Integer = 500
    Public Const gc_intDrawStringWidth As Integer = 75 '文字列の描画幅
    Public Const gc_intDrawStringHeigh As Integer = 13 '文字列の描画高
    Public Const gc_HumiNothingSize As Integer = 10 '湿度の空白と判断する範囲

    Public g_objTempPen As Pen = New Pen(Color.Red)
    Public g_objHumiPen As Pen = New Pen(Color.Blue)
    ''' <summary>
    ''' Three series, indices 0 to 2, filled from data columns 1, 2 and 3 of each step. Point 0 of
    ''' each is a start point at time 0, and points 1 to intCnt are the steps.
    ''' </summary>
    Public g_GD(2) As g_GraphDate
    Public g_objPressPen As Pen = New Pen(Color.Green)
    ''' <summary>
    ''' GraphDataInit re-dimensions this to indices 0 to 29 after a successful build, which discards
    ''' every saved entry.
    ''' </summary>
    Public g_GDUndo(30) As g_GraphDate
    Public g_bleCntAreaPaintFlag As Boolean = True

    Public Sub GraphDataInit()
        Try
            Dim intI As Integer
            Dim intG As Integer
            Dim intS As Integer
            Dim intLastStep As Integer = 0
            Dim strTime As String
            Dim sngStepTime As Single
            Dim strSplit() As String
            Dim strRefSel As String
            Dim intSoakIdx As Integer
            Dim intTSWork(16) As Integer
            Dim bleNotFlg As Boolean = False
            Dim strTSItems() As String
            Dim lngI As Long
            Dim intSampleIdx As Integer
            Dim intPauseIdx As Integer
            Dim intWindIdx As Integer
            Dim intHeaterIdx As Integer
            Dim intDehuIdx As Integer
            Dim intSubHuIdx As Integer
            Dim intAutoDrainIdx As Integer
            Dim intPressCtrlIdx As Integer
            Dim intVentIdx As Integer

            ' A count of -1 marks a series with no points. It stays -1 when no step is filled,
            ' because the early exit below comes before the counts are set to 0.
            g_GD(0).intCnt = -1
            g_GD(1).intCnt = -1
            g_GD(2).intCnt = -1
            ' ReDim without Preserve gives fresh zeroed points, so point 0 starts at time 0, the
            ' base for the accumulated step times.
            ReDim g_GD(0).GDI(99)
            ReDim g_GD(1).GDI(99)
            ReDim g_GD(2).GDI(99)

            ' Points 1 to 99 each get a 17-entry intTS array (indices 0 to 16). Each number from 1
            ' to 16 listed in the comma-separated strTS setting is preset to 2, and non-numeric or
            ' out-of-range entries are skipped.
            For intI = 1 To 99
                ReDim g_GD(0).GDI(intI).intTS(16)
                ReDim g_GD(1).GDI(intI).intTS(16)
                ReDim g_GD(2).GDI(intI).intTS(16)
                strTSItems = g_PrgInit.PrgInit.strTS.Split(","c)
                For lngI = 0 To strTSItems.Length - 1
                    If IsNumeric(strTSItems(lngI)) AndAlso CDbl(strTSItems(lngI)) >= 1 AndAlso CDbl(strTSItems(lngI)) <= 16 Then
                        g_GD(0).GDI(intI).intTS(CInt(strTSItems(lngI))) = 2
                        g_GD(1).GDI(intI).intTS(CInt(strTSItems(lngI))) = 2
                        g_GD(2).GDI(intI).intTS(CInt(strTSItems(lngI))) = 2
                    End If
                Next
            Next

            g_intUndoCount = 0
            g_bleUndoFlg = False

            ' The last step is the highest row whose column 1 is not empty. Empty rows before it
            ' are still processed as steps.
            For intI = 99 To 1 Step -1
                If g_PgmData3.str_Data(intI, 1) <> "" Then
                    intLastStep = intI
                    Exit For
                End If
            Next
            ' With no filled step the routine returns with all counts at -1 and leaves g_GDUndo as
            ' it was.
            If intLastStep < 1 Then
                Exit Sub
            End If

            g_GD(0).intCnt = 0
            g_GD(1).intCnt = 0
            g_GD(2).intCnt = 0

            For intS = 1 To intLastStep
                ' intTSWork gathers this step's 17 intTS flags and is copied into each series'
                ' point, so it must start from zero on every step.
                For intI = 0 To intTSWork.Length - 1
                    intTSWork(intI) = 0
                Next

                strTime = g_PgmData3.str_Data(intS, 7)
                ' When pressure is enabled (lngPress = 1) and column 5 holds the INERT text, the
                ' step has no duration and adds nothing to the accumulated time.
                If g_PrgInit.PrgInit.lngPress = 1 AndAlso g_PgmData3.str_Data(intS, 5) = rm.getString("INERT") Then
                    sngStepTime = 0
                ElseIf strTime <> "" And strTime <> "0:00:00" And strTime <> "00:00:00" And strTime <> "000:00:00" And strTime <> "0000:00:00" Then
                    ' The hour field is as wide as the digit count of lngTimeMax_Hour, followed by
                    ' a colon, two minute digits, a colon and two second digits. With
                    ' lngTimeMax_Hour = 999, '012:30:15' splits into 012, 30 and 15, giving
                    ' 12*3600 + 30*60 + 15 = 45015 seconds.
                    sngStepTime = CSng(CDbl(strTime.Substring(0, g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length)) * 3600 + _
                                       CDbl(strTime.Substring(g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2)) * 60 + _
                                       CDbl(strTime.Substring(g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2)))
                Else
                    sngStepTime = 0
                End If

                ' An empty reference column falls back to the AUTO text.
                If g_PgmData3.str_Data(intS, 22) = "" Then
                    strRefSel = CStr(rm.getString("AUTO_F"))
                Else
                    strRefSel = g_PgmData3.str_Data(intS, 22)
                End If

                ' These indices are worked out once per step and copied unchanged into the points
                ' of all three series.
                intSoakIdx = GetOnOffIndex(g_PgmData3.str_Data(intS, 19))
                intSampleIdx = GetOnOffIndex(g_PgmData3.str_Data(intS, 8))
                intPauseIdx = GetOnOffIndex(g_PgmData3.str_Data(intS, 20))
                intWindIdx = GetWindIndex(g_PgmData3.str_Data(intS, 21))
                intHeaterIdx = GetHeaterIndex(g_PgmData3.str_Data(intS, 23))
                ' The allowed values come from the HedDBInf bounds, so the stored index depends on
                ' those bounds as well as on the text.
                intDehuIdx = GetAutoIndex(g_PgmData3.str_Data(intS, 24), CInt(g_PgmData3.HedDBInf.lngDehuMin), CInt(g_PgmData3.HedDBInf.lngDehuMax))
                intSubHuIdx = GetAutoIndex(g_PgmData3.str_Data(intS, 25), CInt(g_PgmData3.HedDBInf.lngSubHuMin), CInt(g_PgmData3.HedDBInf.lngSubHuMax))
                intAutoDrainIdx = GetOnOffIndex(g_PgmData3.str_Data(intS, 26))

                ' Column 27 lists channels to set to 1. A non-numeric entry instead sets entry 0
                ' to 1 and stops reading the list. Numbers must lie in 0 to 16, because any other
                ' index raises an exception that ends in the handler below.
                If g_PgmData3.str_Data(intS, 27) <> "" Then
                    strSplit = g_PgmData3.str_Data(intS, 27).Split(","c)
                    For intI = 0 To strSplit.Length - 1
                        If Not IsNumeric(strSplit(intI)) Then
                            intTSWork(0) = 1
                            Exit For
                        End If
                        intTSWork(CInt(strSplit(intI))) = 1
                    Next
                End If

                ' Column 28 is read after column 27, so a channel named in both ends up as 2.
                ' Non-numeric entries are skipped here.
                If g_PgmData3.str_Data(intS, 28) <> "" Then
                    strSplit = g_PgmData3.str_Data(intS, 28).Split(","c)
                    For intI = 0 To strSplit.Length - 1
                        If IsNumeric(strSplit(intI)) Then
                            intTSWork(CInt(strSplit(intI))) = 2
                        End If
                    Next
                End If

                ' The global strTS setting supplies defaults only when both columns are empty and
                ' strTS is neither empty nor the OFF text. It marks each listed channel from 0 to
                ' 16 as 2.
                If g_PgmData3.str_Data(intS, 27) = "" AndAlso g_PgmData3.str_Data(intS, 28) = "" AndAlso g_PrgInit.PrgInit.strTS <> "" AndAlso g_PrgInit.PrgInit.strTS <> rm.getString("OFF_F") Then
                    strSplit = g_PrgInit.PrgInit.strTS.Split(","c)
                    For intI = 0 To strSplit.Length - 1
                        If IsNumeric(strSplit(intI)) AndAlso CDbl(strSplit(intI)) >= 0 AndAlso CDbl(strSplit(intI)) <= 16 Then
                            intTSWork(CInt(strSplit(intI))) = 2
                        End If
                    Next
                End If

                intPressCtrlIdx = GetPressCtrlIndex(g_PgmData3.str_Data(intS, 5))
                intVentIdx = GetOnOffIndex(g_PgmData3.str_Data(intS, 6))

                ' The series are filled in the order 0, 1, 2, so series 1 can read the bleNot of
                ' the point that series 0 just built for the same step.
                For intG = 0 To 2
                    g_GD(intG).intCnt += 1
                    With g_GD(intG).GDI(g_GD(intG).intCnt)
                        If IsNumeric(g_PgmData3.str_Data(intS, intG + 1)) Then
                            .sngData = CSng(g_PgmData3.str_Data(intS, intG + 1))
                        Else
                            .sngData = 0
                        End If
                        ' Time adds onto the previous point's time. Step times of 3600 and 1800
                        ' seconds give point times 3600 and 5400, with point 0 at 0.
                        .sngTime = sngStepTime + g_GD(intG).GDI(g_GD(intG).intCnt - 1).sngTime

                        ' For the pressure series with pressure enabled, a step whose column 5
                        ' holds the OFF, AIREXPOSURE, VACUUMING or INERT text gets an unset point
                        ' with bleIncl -1.
                        If intG = 2 AndAlso g_PrgInit.PrgInit.lngPress = 1 AndAlso _
                           (g_PgmData3.str_Data(intS, 5) = rm.getString("OFF_F") OrElse _
                            g_PgmData3.str_Data(intS, 5) = rm.getString("AIREXPOSURE") OrElse _
                            g_PgmData3.str_Data(intS, 5) = rm.getString("VACUUMING") OrElse _
                            g_PgmData3.str_Data(intS, 5) = rm.getString("INERT")) Then
                            .bleIncl = -1
                            .bleNot = True
                        ElseIf intG = 1 AndAlso g_PrgInit.PrgInit.lngHumi = 1 AndAlso g_GD(0).GDI(g_GD(0).intCnt).bleNot Then
                            .bleIncl = CInt(Not (g_PgmData3.str_Data(intS, If(intG = 0, 11, intG + 12)) = rm.getString("ON_F")))
                            .bleNot = True
                        Else
                            ' bleIncl is -1 only when the slope column (11, 13 or 14) holds the OFF
                            ' text, otherwise 0. The point is not set when its data column is
                            ' empty or holds the NAS text.
                            .bleIncl = CInt(Not (g_PgmData3.str_Data(intS, If(intG = 0, 11, intG + 12)) <> rm.getString("OFF_F")))
                            .bleNot = CBool((g_PgmData3.str_Data(intS, intG + 1) = rm.getstring("NAS")) Or (g_PgmData3.str_Data(intS, intG + 1) = ""))
                        End If

                        ' Only series 0 takes a change rate, read from column 12. The other
                        ' series, and non-numeric text, store 0.
                        If intG = 0 AndAlso IsNumeric(g_PgmData3.str_Data(intS, 12)) Then
                            .cngRate = CDbl(g_PgmData3.str_Data(intS, 12))
                        Else
                            .cngRate = 0
                        End If

                        ' Records that at least one point in any series is unset, so SumDataNot
                        ' runs once after all points exist.
                        If .bleNot And Not bleNotFlg Then
                            bleNotFlg = True
                        End If

                        .strRef = strRefSel
                        .intSoak = intSoakIdx
                        .intSample = intSampleIdx

                        ' Column 9 is clamped to 0..50 and defaults to 10. For example, '75'
                        ' stores 50 and '-3' stores 0.
                        If IsNumeric(g_PgmData3.str_Data(intS, 9)) Then
                            If CSng(g_PgmData3.str_Data(intS, 9)) > 50 Then
                                .sngDevMax = 50
                            ElseIf CSng(g_PgmData3.str_Data(intS, 9)) < 0 Then
                                .sngDevMax = 0
                            Else
                                .sngDevMax = CSng(g_PgmData3.str_Data(intS, 9))
                            End If
                        Else
                            .sngDevMax = 10
                        End If

                        ' Column 10 is clamped to -50..0 and defaults to -10. For example, '5'
                        ' stores 0 and '-80' stores -50.
                        If IsNumeric(g_PgmData3.str_Data(intS, 10)) Then
                            If CSng(g_PgmData3.str_Data(intS, 10)) > 0 Then
                                .sngDevMin = 0
                            ElseIf CSng(g_PgmData3.str_Data(intS, 10)) < -50 Then
                                .sngDevMin = -50
                            Else
                                .sngDevMin = CSng(g_PgmData3.str_Data(intS, 10))
                            End If
                        Else
                            .sngDevMin = -10
                        End If

                        .intPause = intPauseIdx
                        .intWind = intWindIdx
                        .intHeater = intHeaterIdx
                        .intDehu = intDehuIdx
                        .intSubHu = intSubHuIdx
                        .intAutoDrain = intAutoDrainIdx
                        ' All 17 entries are copied, replacing the strTS presets that were written
                        ' for this point index at the start.
                        For intI = 0 To 16
                            .intTS(intI) = intTSWork(intI)
                        Next
                        .intPressCtrl = intPressCtrlIdx
                        .intVent = intVentIdx

                        ' Column 16 is clamped to 1..99 and defaults to 10 when it is not numeric.
                        If IsNumeric(g_PgmData3.str_Data(intS, 16)) Then
                            If CInt(g_PgmData3.str_Data(intS, 16)) > 99 Then
                                .intInertCnt = 99
                            ElseIf CInt(g_PgmData3.str_Data(intS, 16)) < 1 Then
                                .intInertCnt = 1
                            Else
                                .intInertCnt = CInt(g_PgmData3.str_Data(intS, 16))
                            End If
                        Else
                            .intInertCnt = 10
                        End If

                        ' Column 17 is clamped to the range lngPressMin..lngPressMax. Non-numeric
                        ' text gives 1013 if that value lies inside the range, and lngPressMax
                        ' otherwise.
                        If IsNumeric(g_PgmData3.str_Data(intS, 17)) Then
                            If CSng(g_PgmData3.str_Data(intS, 17)) > g_PrgInit.PrgInit.lngPressMax Then
                                .intInertMax = g_PrgInit.PrgInit.lngPressMax
                            ElseIf CSng(g_PgmData3.str_Data(intS, 17)) < g_PrgInit.PrgInit.lngPressMin Then
                                .intInertMax = g_PrgInit.PrgInit.lngPressMin
                            Else
                                .intInertMax = CSng(g_PgmData3.str_Data(intS, 17))
                            End If
                        ElseIf g_PrgInit.PrgInit.lngPressMin <= 1013 AndAlso 1013 <= g_PrgInit.PrgInit.lngPressMax Then
                            .intInertMax = 1013
                        Else
                            .intInertMax = g_PrgInit.PrgInit.lngPressMax
                        End If

                        ' Column 18 is clamped to the same range. Non-numeric text gives 3 if that
                        ' value lies inside the range, and lngPressMin otherwise.
                        If IsNumeric(g_PgmData3.str_Data(intS, 18)) Then
                            If CSng(g_PgmData3.str_Data(intS, 18)) > g_PrgInit.PrgInit.lngPressMax Then
                                .intInertMin = g_PrgInit.PrgInit.lngPressMax
                            ElseIf CSng(g_PgmData3.str_Data(intS, 18)) < g_PrgInit.PrgInit.lngPressMin Then
                                .intInertMin = g_PrgInit.PrgInit.lngPressMin
                            Else
                                .intInertMin = CSng(g_PgmData3.str_Data(intS, 18))
                            End If
                        ElseIf g_PrgInit.PrgInit.lngPressMin <= 3 AndAlso 3 <= g_PrgInit.PrgInit.lngPressMax Then
                            .intInertMin = 3
                        Else
                            .intInertMin = g_PrgInit.PrgInit.lngPressMin
                        End If
                    End With
                Next
            Next

            ' Point 0 takes the first step's value and is marked as set, so each line starts level
            ' at time 0 even when step 1 itself is unset.
            g_GD(0).GDI(0).sngData = g_GD(0).GDI(1).sngData
            g_GD(0).GDI(0).bleNot = False
            g_GD(1).GDI(0).sngData = g_GD(1).GDI(1).sngData
            g_GD(1).GDI(0).bleNot = False
            g_GD(2).GDI(0).sngData = g_GD(2).GDI(1).sngData
            g_GD(2).GDI(0).bleNot = False

            ' SumDataNot is called only when some point is unset, and only after point 0 is filled
            ' in, so it sees the finished series.
            If bleNotFlg Then
                SumDataNot()
            End If

            ' Reached only after a successful build. It clears the undo history, so no undo can
            ' bring back data from before the reload.
            g_intUndoCount = 0
            ReDim g_GDUndo(29)
        Catch ex As Exception
            ' Any exception, such as a time string too short to split or a channel number out of
            ' range, is shown to the user and leaves g_GD partly built.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Maps empty text to 0, the ON text to 1 and the OFF text to 2. Any other text also gives 0.
    ''' </summary>
    Private Function GetOnOffIndex(ByVal strSelect As String) As Integer
        Dim intIndex As Integer
        Dim strItems() As String = {"", CStr(rm.getString("ON_F")), CStr(rm.getString("OFF_F"))}
        Dim lngI As Long

        intIndex = 0
        For lngI = 0 To strItems.Length - 1
            If strSelect = strItems(lngI) Then
                intIndex = CInt(lngI)
                Exit For
            End If
        Next
        Return intIndex
    End Function

    ''' <summary>
    ''' Builds the choice list '' followed by the numbers lngWindMin to lngWindMax, and returns the
    ''' position of the cell's text, or 0 when it is not found. With a range of 1 to 5, '3' gives 3;
    ''' with 0 to 5 it gives 4. Trim removes the leading space that Str adds to non-negative
    ''' numbers.
    ''' </summary>
    Private Function GetWindIndex(ByVal strSelect As String) As Integer
        Dim intIndex As Integer
        Dim strItems() As String = {""}
        Dim intI As Integer
        Dim lngI As Long

        For intI = CInt(g_PgmData3.HedDBInf.lngWindMin) To CInt(g_PgmData3.HedDBInf.lngWindMax)
            ReDim Preserve strItems(strItems.Length)
            strItems(strItems.Length - 1) = Trim(Str(intI))
        Next

        intIndex = 0
        For lngI = 0 To strItems.Length - 1
            If strSelect = strItems(lngI) Then
                intIndex = CInt(lngI)
                Exit For
            End If
        Next
        Return intIndex
    End Function

    ''' <summary>
    ''' Uses the same scheme as GetWindIndex over the heater range. If the minimum exceeds the
    ''' maximum, the list holds only the empty entry and every cell maps to 0.
    ''' </summary>
    Private Function GetHeaterIndex(ByVal strSelect As String) As Integer
        Dim intIndex As Integer
        Dim strItems() As String = {""}
        Dim intI As Integer
        Dim lngI As Long

        For intI = CInt(g_PgmData3.HedDBInf.lngHeaterMin) To CInt(g_PgmData3.HedDBInf.lngHeaterMax)
            ReDim Preserve strItems(strItems.Length)
            strItems(strItems.Length - 1) = Trim(Str(intI))
        Next

        intIndex = 0
        For lngI = 0 To strItems.Length - 1
            If strSelect = strItems(lngI) Then
                intIndex = CInt(lngI)
                Exit For
            End If
        Next
        Return intIndex
    End Function

    ''' <summary>
    ''' The list is '', then the AUTO text, then the numbers intDataMin to intDataMax with 0 written
    ''' as the OFF text. For a range of 0 to 3 the list is '', AUTO, OFF, '1', '2', '3', so '2'
    ''' gives 4 and unmatched text gives 0.
    ''' </summary>
    Private Function GetAutoIndex(ByVal strSelect As String, ByVal intDataMin As Integer, ByVal intDataMax As Integer) As Integer
        Dim intIndex As Integer
        Dim strItems() As String = {"", CStr(rm.getString("AUTO_F"))}
        Dim intI As Integer
        Dim lngI As Long

        For intI = intDataMin To intDataMax
            ReDim Preserve strItems(strItems.Length)
            If intI = 0 Then
                strItems(strItems.Length - 1) = CStr(rm.getString("OFF_F"))
            Else
                strItems(strItems.Length - 1) = Trim(Str(intI))
            End If
        Next

        intIndex = 0
        For lngI = 0 To strItems.Length - 1
            If strSelect = strItems(lngI) Then
                intIndex = CInt(lngI)
                Exit For
            End If
        Next
        Return intIndex
    End Function

    ''' <summary>
    ''' Maps the empty, USUALCTRL, VACUUMING, AIREXPOSURE, INERT and OFF texts to 0 through 5.
    ''' Unmatched text gives 0, the same as empty.
    ''' </summary>
    Private Function GetPressCtrlIndex(ByVal strSelect As String) As Integer
        Dim intIndex As Integer
        Dim strItems() As String = {"", CStr(rm.getString("USUALCTRL")), CStr(rm.getString("VACUUMING")), CStr(rm.getString("AIREXPOSURE")), CStr(rm.getString("INERT")), CStr(rm.getString("OFF_F"))}
        Dim lngI As Long

        intIndex = 0
        For lngI = 0 To strItems.Length - 1
            If strSelect = strItems(lngI) Then
                intIndex = CInt(lngI)
                Exit For
            End If
        Next
        Return intIndex
    End Function
End Module
End Namespace
