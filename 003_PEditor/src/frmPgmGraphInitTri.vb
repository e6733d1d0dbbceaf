' A dialog that edits the graph's display ranges and grid steps for temperature, humidity or
' pressure, and time, held in g_GEI, and writes them back to g_PrgInit. On load it turns the
' stored values into control values, fills the labels from rm, and shows either the humidity rows
' or the pressure rows. OK turns the control values back into g_GEI values, with time in seconds,
' copies them into PrgInit through GetDispInf and saves. The ValueChanged handlers and
' NumericUpDown_Leave keep each max at least 10 above its min. The shared g_BleNUDChanged flag
' lets one value change set by code skip that rule.
Namespace EditTri
Public Class frmPgmGraphInitTri

    ''' <summary>
    ''' One-shot skip flag. While it is True, the next min/max ValueChanged handler that fires
    ''' clears it and leaves the value alone instead of enforcing the 10-unit gap. One set skips
    ''' only one event, so code that changes several values must set it again before each change.
    ''' </summary>
    Dim g_BleNUDChanged As Boolean = False '!< NumericUpDownイベント前であることを示すフラグ
    ''' <summary>
    ''' Any exception shows a warning and returns before DialogResult is set, so the dialog stays
    ''' open with g_GEI possibly partly updated.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Try

            Dim fltTime As Single
            Dim fltTemp As Single
            Dim fltHumi As Single
            Dim fltPress As Single

            ' The display span in seconds is the number in NUD_TimeH times 3600, times 24 more
            ' when the unit combo is on days (index 0). For example, 2 in days mode gives
            ' 2*3600*24 = 172800.
            fltTime = NUD_TimeH.Value * 3600 * IIf(cmb_dspTime.SelectedIndex = 0, 24, 1)

            ' Each span is max minus min, and the gap rule keeps it at 10 or more. Humidity and
            ' pressure spans are computed even when those axes are off, but they are only stored
            ' inside their If blocks.
            fltTemp = NUD_TempMax.Value - NUD_TempMin.Value
            fltHumi = NUD_HumiMax.Value - NUD_HumiMin.Value
            fltPress = NUD_PressMax.Value - NUD_PressMin.Value

            '●温度軸
            With g_GEI.GJTemp
                .sng_Max = NUD_TempMax.Value
                .sng_Min = NUD_TempMin.Value
                .sng_Scr = fltTemp
                .sng_Grid = NUD_TempGrid.Value
            End With

            '●湿度軸
            If g_PrgInit.PrgInit.lngHumi = 1 Then
                With g_GEI.GJHumi
                    .sng_Max = NUD_HumiMax.Value
                    .sng_Min = NUD_HumiMin.Value
                    .sng_Scr = fltHumi
                    .sng_Grid = NUD_HumiGrid.Value
                End With
            End If

            '●圧力軸
            If g_PrgInit.PrgInit.lngPress = 1 Then
                With g_GEI.GJPress
                    .sng_Max = NUD_PressMax.Value
                    .sng_Min = NUD_PressMin.Value
                    .sng_Scr = fltPress
                    ' Combo index to step, using the same list that Load fills. Any other index,
                    ' including -1 when nothing is selected, falls back to 5.
                    Select Case cmb_GridPress.SelectedIndex
                        Case 0
                            .sng_Grid = 1
                        Case 1
                            .sng_Grid = 5
                        Case 2
                            .sng_Grid = 10
                        Case 3
                            .sng_Grid = 20
                        Case 4
                            .sng_Grid = 50
                        Case 5
                            .sng_Grid = 100
                        Case Else
                            .sng_Grid = 5

                    End Select
                End With


            End If

            '●時間軸
            With g_GEI.GJTime
                ' The time axis min is kept and only the max moves. With min 0 and span 172800,
                ' max becomes 172800.
                .sng_Scr = fltTime
                .sng_Max = .sng_Min + .sng_Scr

                ' Index maps to minutes 1, 5, 10, 30 or 60. Any other index gives 30, which
                ' matches Load's fallback index 3.
                Select Case cmb_gridTime.SelectedIndex
                    Case 0
                        .sng_Grid = 1
                    Case 1
                        .sng_Grid = 5
                    Case 2
                        .sng_Grid = 10
                    Case 3
                        .sng_Grid = 30
                    Case 4
                        .sng_Grid = 60
                    Case Else
                        .sng_Grid = 30
                End Select

                ' For example, index 2 gives 10 minutes, which is stored as 600.
                .sng_Grid *= 60 '秒単位に変換

                ' The unit index is stored so that Load can divide the span back into days (0) or
                ' hours (1).
                .int_Type = cmb_dspTime.SelectedIndex
            End With

            ' GetDispInf reads the g_GEI values written just above, so it must run after them and
            ' before the save persists PrgInit.
            GetDispInf(g_PrgInit.PrgInit)
            g_PrgInit.SaveInit_GraphInf("")

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Nothing is written to g_GEI or PrgInit before OK, so cancelling leaves both as they were.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmPgmGraphInit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim fltTime As Single '!<秒単位の画面表示する時間
            Dim bleisPa As Boolean '!< 圧力基準が[hPa]であるかどうか
            Dim bleDipPress As Boolean

            ' This reverses OK's conversion: seconds are integer-divided to whole hours, then
            ' divided by 24 in days mode. For example, 172800 gives 48 hours, then 2 days; 90000
            ' gives 25 hours, or 25/24 in days mode.
            fltTime = (g_GEI.GJTime.sng_Scr \ 3600) / IIf(g_GEI.GJTime.int_Type = 0, 24, 1)
            ' lngType 1 selects hPa labels, and any other value selects kPa.
            bleisPa = (g_PrgInit.PrgInit.lngType = 1)

            Me.Text = rm.getString("GR_INI")

            ' The layout is fixed by code: form height, group heights and the Top of the pressure
            ' and time rows inside each group.
            Me.Height = 280
            '●温度軸
            GroupBox1.Height = 95


            Lab_Press_AX.Top = 44
            NUD_PressMin.Top = 41
            Lab_Press_Kara.Top = 44
            NUD_PressMax.Top = 41

            Lab_dspTime.Top = 67
            NUD_TimeH.Top = 66
            cmb_dspTime.Top = 65

            '●間隔軸
            GroupBox2.Top = 118
            GroupBox2.Height = 95

            Lab_PressGrid.Top = 43
            cmb_GridPress.Top = 40
            Lab_PressGrid_T.Top = 44

            Lab_TimeGrid.Top = 67
            cmb_gridTime.Top = 64
            Lab_TimeGrid_T.Top = 69

            '■
            GroupBox1.Text = rm.getString("GR_INIT_G1")
            Lab_Temp_AX.Text = rm.getString("TEMP_RAN") & "[" & rm.getString("ONDO") & "]"
            Lab_Ondo_Kara.Text = rm.getString("KARA")
            Lab_Humi_AX.Text = rm.getString("HUMI_RAN") & "[" & rm.getString("PRH") & "]"
            Lab_Humi_Kara.Text = rm.getString("KARA")
            Lab_dspTime.Text = rm.getString("DSPTIME")
            GroupBox2.Text = rm.getString("GR_INIT_G2")
            Lab_TempGrid.Text = rm.getString("TEMP_GRID")
            Lab_TempGrid_T.Text = rm.getString("ONDO") + rm.getString("GRID")
            Lab_HumiGrid.Text = rm.getString("HUMI_GRID")
            Lab_HumiGrid_T.Text = rm.getString("PRH") + rm.getString("GRID")
            Lab_TimeGrid.Text = rm.getString("TIME_GRID")
            Lab_TimeGrid_T.Text = rm.getString("MIN") + rm.getString("GRID")
            Lab_Press_AX.Text = rm.getString("PRESS_RAN") & "[" & IIf(bleisPa, rm.getString("HPA"), rm.getString("KPA")) & "]"
            Lab_Press_Kara.Text = rm.getString("KARA")
            Lab_PressGrid.Text = rm.getString("PRESS_GRID")
            Lab_PressGrid_T.Text = IIf(bleisPa, rm.getString("HPA"), rm.getString("KPA")) + rm.getString("GRID")
            OK_Button.Text = "OK"
            Cancel_Button.Text = rm.getString("CANCEL")

            '●温度
            With NUD_TempMin
                g_BleNUDChanged = True
                ' Each min range sits 10 below its max range (-110..800 against -100..810), so a
                ' gap of 10 always fits inside both controls. Humidity and pressure follow the
                ' same pattern.
                .Minimum = -110
                .Maximum = 800
                .Value = g_GEI.GJTemp.sng_Min
                g_BleNUDChanged = False
            End With
            ' No flag is set here, so the stored max is checked against the min just loaded. If
            ' the stored gap is under 10, the max is raised to min + 10.
            With NUD_TempMax
                .Minimum = -100
                .Maximum = 810
                .Value = g_GEI.GJTemp.sng_Max
            End With

            '●湿度
            With NUD_HumiMin
                g_BleNUDChanged = True
                .Minimum = -10
                .Maximum = 100
                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    .Value = g_GEI.GJHumi.sng_Min
                Else
                    ' A disabled axis is blanked and its control disabled, so the user cannot
                    ' focus it or leave it.
                    .Text = ""
                    .Enabled = False
                End If
            End With
            With NUD_HumiMax
                .Minimum = 0
                .Maximum = 110
                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    .Value = g_GEI.GJHumi.sng_Max
                Else
                    .Text = ""
                    .Enabled = False
                End If
            End With
            '●表示時間
            With cmb_dspTime
                .Items.Clear()
                .Items.Add(rm.getString("GAR_DAY"))
                .Items.Add(rm.getString("GAR_TIME"))
                ' Assigning SelectedIndex raises cmb_dspTime_SelectedIndexChanged when the index
                ' changes. That resets NUD_TimeH to 1 and sets its limit to 20 days or 500 hours,
                ' so the stored span must be assigned after this line.
                .SelectedIndex = g_GEI.GJTime.int_Type
            End With
            ' A span above the new limit throws here, and the Catch below reports it.
            NUD_TimeH.Value = fltTime

            '●温度間隔
            NUD_TempGrid.Value = g_GEI.GJTemp.sng_Grid

            '●湿度間隔
            With NUD_HumiGrid
                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    .Value = g_GEI.GJHumi.sng_Grid
                Else
                    .Text = ""
                    .Enabled = False
                End If

            End With

            '●時間
            With cmb_gridTime
                Dim longVal As Long
                .Items.Clear()
                .Items.Add(1)
                .Items.Add(5)
                .Items.Add(10)
                .Items.Add(30)
                .Items.Add(60)

                ' The stored grid is in seconds, and \ 60 gives minutes: 600 gives 10, which is
                ' index 2. An unmatched value selects index 3 (30 minutes).
                longVal = (g_GEI.GJTime.sng_Grid \ 60)
                Select Case longVal
                    Case 1
                        .SelectedIndex = 0
                    Case 5
                        .SelectedIndex = 1
                    Case 10
                        .SelectedIndex = 2
                    Case 30
                        .SelectedIndex = 3
                    Case 60
                        .SelectedIndex = 4
                    Case Else
                        .SelectedIndex = 3
                End Select
            End With

            With NUD_PressMin
                g_BleNUDChanged = True
                .Minimum = -10
                ' PressMax may go up to GetPressMax() + 10, so the max can sit 10 above the
                ' highest allowed min.
                .Maximum = GetPressMax()
                If g_PrgInit.PrgInit.lngPress = 1 Then
                    .Value = g_GEI.GJPress.sng_Min
                Else
                    .Text = ""
                    .Enabled = False
                End If
            End With
            With NUD_PressMax
                .Minimum = 0
                .Maximum = GetPressMax() + 10
                If g_PrgInit.PrgInit.lngPress = 1 Then
                    .Value = g_GEI.GJPress.sng_Max
                Else
                    .Text = ""
                    .Enabled = False
                End If
            End With
            g_BleNUDChanged = False

            With cmb_GridPress
                .Items.Clear()
                .Items.Add(1)
                .Items.Add(5)
                .Items.Add(10)
                .Items.Add(20)
                .Items.Add(50)
                .Items.Add(100)

                If g_PrgInit.PrgInit.lngPress = 1 Then
                    ' The stored step is matched by value. The fallback, index 1 (step 5), mirrors
                    ' OK's fallback. When pressure is off, index -1 is never read, because OK
                    ' skips the pressure axis.
                    Select Case g_GEI.GJPress.sng_Grid
                        Case 1
                            .SelectedIndex = 0
                        Case 5
                            .SelectedIndex = 1
                        Case 10
                            .SelectedIndex = 2
                        Case 20
                            .SelectedIndex = 3
                        Case 50
                            .SelectedIndex = 4
                        Case 100
                            .SelectedIndex = 5
                        Case Else
                            .SelectedIndex = 1
                    End Select
                Else
                    .SelectedIndex = -1
                    .Enabled = False
                End If

            End With

            ' The pressure rows replace the humidity rows only when pressure is enabled and
            ' lngType is not 0. Otherwise the humidity rows show, blank and disabled if humidity
            ' is off.
            bleDipPress = (g_PrgInit.PrgInit.lngPress = 1 And g_PrgInit.PrgInit.lngType <> 0)

            Lab_Humi_AX.Visible = Not bleDipPress
            NUD_HumiMin.Visible = Not bleDipPress
            Lab_Humi_Kara.Visible = Not bleDipPress
            NUD_HumiMax.Visible = Not bleDipPress

            Lab_Press_AX.Visible = bleDipPress
            NUD_PressMin.Visible = bleDipPress
            Lab_Press_Kara.Visible = bleDipPress
            NUD_PressMax.Visible = bleDipPress

            Lab_HumiGrid.Visible = Not bleDipPress
            NUD_HumiGrid.Visible = Not bleDipPress
            Lab_HumiGrid_T.Visible = Not bleDipPress

            Lab_PressGrid.Visible = bleDipPress
            cmb_GridPress.Visible = bleDipPress
            Lab_PressGrid_T.Visible = bleDipPress

            ' The Leave handlers are attached at the end of Load, so an exception earlier in Load
            ' leaves them unattached.
            AddHandler NUD_TempMin.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_TempMax.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_HumiMin.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_HumiMax.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_TempGrid.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_HumiGrid.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_TimeH.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_PressMin.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_PressMax.Leave, AddressOf NumericUpDown_Leave

            Me.Font = New System.Drawing.Font(rm.getString("FONT_DEF").ToString, 9)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' When the flag is set, clear it and accept the value. Otherwise, if the gap is under 10, move
    ''' this control so the gap becomes exactly 10. For example, with max 30, a min of 25 becomes
    ''' 20. That assignment raises this event again, but the gap is now 10, so it stops.
    ''' </summary>
    Private Sub NUD_TempMin_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_TempMin.ValueChanged
        Try
            If g_BleNUDChanged = True Then
                g_BleNUDChanged = False
            ElseIf NUD_TempMax.Value - NUD_TempMin.Value < 10 Then
                NUD_TempMin.Value = NUD_TempMax.Value - 10
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' This mirrors the min handler by raising the max instead: with min 20, a max of 25 becomes
    ''' 30. If min + 10 exceeds Maximum, the assignment throws and is shown as a warning.
    ''' </summary>
    Private Sub NUD_TempMax_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_TempMax.ValueChanged
        Try
            If g_BleNUDChanged = True Then
                g_BleNUDChanged = False
            ElseIf NUD_TempMax.Value - NUD_TempMin.Value < 10 Then
                NUD_TempMax.Value = NUD_TempMin.Value + 10
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Same gap rule on the humidity pair. With max 100, a min of 95 becomes 90.
    ''' </summary>
    Private Sub NUD_HumiMin_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_HumiMin.ValueChanged
        Try
            If g_BleNUDChanged = True Then
                g_BleNUDChanged = False
            ElseIf NUD_HumiMax.Value - NUD_HumiMin.Value < 10 Then
                NUD_HumiMin.Value = NUD_HumiMax.Value - 10
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Raises the humidity max to min + 10 when the gap is under 10, for example 15 to 20 with min
    ''' 10.
    ''' </summary>
    Private Sub NUD_HumiMax_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_HumiMax.ValueChanged
        Try
            If g_BleNUDChanged = True Then
                g_BleNUDChanged = False
            ElseIf NUD_HumiMax.Value - NUD_HumiMin.Value < 10 Then
                NUD_HumiMax.Value = NUD_HumiMin.Value + 10
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Same gap rule on the pressure pair. The min moves down to max - 10.
    ''' </summary>
    Private Sub NUD_PressMin_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUD_PressMin.ValueChanged
        Try
            If g_BleNUDChanged = True Then
                g_BleNUDChanged = False
            ElseIf NUD_PressMax.Value - NUD_PressMin.Value < 10 Then
                NUD_PressMin.Value = NUD_PressMax.Value - 10
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub


    ''' <summary>
    ''' Raises the pressure max to min + 10. GetPressMax() + 10 as Maximum leaves room for this when
    ''' the min is at its top.
    ''' </summary>
    Private Sub NUD_PressMax_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUD_PressMax.ValueChanged
        Try
            If g_BleNUDChanged = True Then
                g_BleNUDChanged = False
            ElseIf NUD_PressMax.Value - NUD_PressMin.Value < 10 Then
                NUD_PressMax.Value = NUD_PressMin.Value + 10
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' When focus leaves a control, its value is re-committed. The Decimal value is converted to
    ''' Integer, which rounds to the nearest whole number with halves to even (12.6 gives 13), so
    ''' every box ends on a whole value.
    ''' </summary>
    Private Sub NumericUpDown_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim p_numbox As NumericUpDown
            Dim intVal As Integer


            p_NumBox = DirectCast(sender, NumericUpDown)

            intVal = p_NumBox.Value

            ' Setting the flag before each jump lets the handler absorb the jumps to Maximum and
            ' Minimum. The jumps make the final assignment of intVal differ from the current
            ' value, so its ValueChanged usually runs with the flag cleared and applies the gap
            ' rule.
            g_BleNUDChanged = True

            p_NumBox.Value = p_NumBox.Maximum
            g_BleNUDChanged = True
            p_NumBox.Value = p_NumBox.Minimum
            p_NumBox.Value = intVal

            ' The rule is repeated by control name so that it holds even when a jump or the final
            ' assignment raised no event. Grid and time boxes match no case and get only the
            ' rounding.
            Select Case p_NumBox.Name
                Case NUD_TempMin.Name
                    If NUD_TempMax.Value - NUD_TempMin.Value < 10 Then
                        NUD_TempMin.Value = NUD_TempMax.Value - 10
                    End If
                Case NUD_TempMax.Name
                    If NUD_TempMax.Value - NUD_TempMin.Value < 10 Then
                        NUD_TempMax.Value = NUD_TempMin.Value + 10
                    End If
                Case NUD_HumiMin.Name
                    If NUD_HumiMax.Value - NUD_HumiMin.Value < 10 Then
                        NUD_HumiMin.Value = NUD_HumiMax.Value - 10
                    End If
                Case NUD_HumiMax.Name
                    If NUD_HumiMax.Value - NUD_HumiMin.Value < 10 Then
                        NUD_HumiMax.Value = NUD_HumiMin.Value + 10
                    End If
                Case NUD_PressMin.Name
                    If NUD_PressMax.Value - NUD_PressMin.Value < 10 Then
                        NUD_PressMin.Value = NUD_PressMax.Value - 10
                    End If
                Case NUD_PressMax.Name
                    If NUD_PressMax.Value - NUD_PressMin.Value < 10 Then
                        NUD_PressMax.Value = NUD_PressMin.Value + 10
                    End If
            End Select

            ' Clears a flag that a jump may have left set when it did not change the value.
            g_BleNUDChanged = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub
    ''' <summary>
    ''' NUD_TimeH is set to 1 before Maximum changes, then jumped to the new Maximum and back. It
    ''' therefore always ends at 1 after a unit switch, including the switch made during Load.
    ''' </summary>
    Private Sub cmb_dspTime_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_dspTime.SelectedIndexChanged
        NUD_TimeH.Value = 1
        NUD_TimeH.Maximum = IIf(cmb_dspTime.SelectedIndex = 0, 20, 500)
        NUD_TimeH.Value = NUD_TimeH.Maximum
        NUD_TimeH.Value = 1

    End Sub

    '!< 現在の表示範囲設定をコンフィグに格納する
    Private Sub GetDispInf(ByRef objPRGinit As PRG_Init)
        ' Copies the g_GEI axis values into the given PrgInit. The humidity values are copied even
        ' when that axis is disabled, carrying whatever g_GEI holds.
        With objPRGinit
            .lngDspTempMax = g_GEI.GJTemp.sng_Max
            .lngDspTempMin = g_GEI.GJTemp.sng_Min
            .lngGridTemp = g_GEI.GJTemp.sng_Grid

            .lngDspHumiMax = g_GEI.GJHumi.sng_Max
            .lngDspHumiMin = g_GEI.GJHumi.sng_Min
            .lngGridHumi = g_GEI.GJHumi.sng_Grid

            '時間の表示グリッドによってグラフの横軸の色を区切るための時間刻み幅を格納
            Select Case g_GEI.GJTime.sng_Grid \ 60
                ' The time grid is stored as an index, not seconds: seconds \ 60 gives minutes,
                ' then the combo position. 1800 gives 30, which is index 3. An unmatched value
                ' also gives 3.
                Case 1
                    .intGridTime = 0
                Case 5
                    .intGridTime = 1
                Case 10
                    .intGridTime = 2
                Case 30
                    .intGridTime = 3
                Case 60
                    .intGridTime = 4
                Case Else
                    .intGridTime = 3
            End Select

            .lngDspPressMax = g_GEI.GJPress.sng_Max
            .lngDspPressMin = g_GEI.GJPress.sng_Min


            ' The pressure step is stored as its combo index 0..5. An unmatched step gives 1 (step
            ' 5), the same fallback that Load and OK use.
            Select Case g_GEI.GJPress.sng_Grid
                Case 1
                    .intGridPress = 0
                Case 5
                    .intGridPress = 1
                Case 10
                    .intGridPress = 2
                Case 20
                    .intGridPress = 3
                Case 50
                    .intGridPress = 4
                Case 100
                    .intGridPress = 5
                Case Else
                    .intGridPress = 1
            End Select

        End With
    End Sub
End Class
End Namespace
