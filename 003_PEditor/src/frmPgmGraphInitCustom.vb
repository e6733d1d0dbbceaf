' A dialog that edits the graph axis settings held in g_GEI: the temperature, humidity and
' pressure ranges and grids, and the time span and time grid. Load copies g_GEI into the controls
' and disables the humidity and pressure inputs when the matching PrgInit flag is not 1. The
' ValueChanged and Leave handlers keep each maximum at least 10 above its minimum. They share the
' one-shot flag g_BleNUDChanged, which lets programmatic value changes skip that check. OK
' converts the controls back into g_GEI, with time in seconds, then mirrors the values into
' g_PrgInit.PrgInit through GetDispInf and calls SaveInit_GraphInf.
Namespace EditCustom
Public Class frmPgmGraphInitCustom

    ''' <summary>
    ''' Writes the form back into g_GEI, pushes it into g_PrgInit.PrgInit, then closes with OK.
    ''' Nothing is written to g_GEI before OK, so Cancel needs no undo.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        Try
            'フォームデータをグラフ設定値にする
            Dim tmpS3 As Single
            ' Converts the span to seconds, with index 0 counting days and index 1 counting hours.
            ' For example, 2 in day mode gives 2*3600*24 = 172800, and 2 in hour mode gives 7200.
            tmpS3 = CSng(NUD_TimeH.Value * 3600 * IIf(cmb_dspTime.SelectedIndex = 0, 24, 1))
            Dim tmpR1 As Single
            ' The scale length is max minus min, e.g. 100 - (-20) = 120. The ValueChanged and
            ' Leave handlers keep each such difference at 10 or more.
            tmpR1 = CType(NUD_TempMax.Value - NUD_TempMin.Value, Single)
            Dim tmpR2 As Single
            tmpR2 = CType(NUD_HumiMax.Value - NUD_HumiMin.Value, Single)
            Dim tmpR3 As Single
            tmpR3 = CType(NUD_PressMax.Value - NUD_PressMin.Value, Single)

            With g_GEI.GJTemp
                .sng_Max = CSng(NUD_TempMax.Value)

                .sng_Min = CSng(NUD_TempMin.Value)
                .sng_Scr = CSng(tmpR1)
                .sng_Grid = CSng(NUD_TempGrid.Value)
            End With

            ' When humidity is off, GJHumi keeps whatever values it had before the dialog opened.
            If g_PrgInit.PrgInit.lngHumi = 1 Then
                With g_GEI.GJHumi
                    .sng_Max = CSng(NUD_HumiMax.Value)

                    .sng_Min = CSng(NUD_HumiMin.Value)
                    .sng_Scr = CSng(tmpR2)
                    .sng_Grid = CSng(NUD_HumiGrid.Value)
                End With
            End If

            If g_PrgInit.PrgInit.lngPress = 1 Then
                With g_GEI.GJPress
                    .sng_Max = CSng(NUD_PressMax.Value)
                    .sng_Min = CSng(NUD_PressMin.Value)
                    .sng_Scr = tmpR3
                    .sng_Grid = CSng(NUD_PressGrid.Value)
                End With
            End If


            With g_GEI.GJTime
                .sng_Scr = tmpS3
                ' The existing start time sng_Min is kept and only the end moves, e.g. Min 0 with
                ' Scr 172800 gives Max 172800.
                .sng_Max = .sng_Min + .sng_Scr
                ' Maps the combo index to minutes, using the same list as the items added in Load.
                ' Any other index, including -1, falls back to 30 minutes.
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
                ' Stores the grid in seconds, e.g. index 3 gives 30 * 60 = 1800.
                .sng_Grid = .sng_Grid * 60

                .int_Type = cmb_dspTime.SelectedIndex
            End With
            'フォーム閉じる
            With g_PrgInit
                ' Must run after g_GEI has been updated above, because GetDispInf reads the new
                ' values from g_GEI.
                GetDispInf(.PrgInit)
            End With

            With g_PrgInit
                ' Runs after GetDispInf, so anything it reads from PrgInit already reflects the
                ' dialog.
                .SaveInit_GraphInf(CStr(""))
            End With

            Me.DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception
            ' On an exception the dialog stays open, and g_GEI may already hold some of the new
            ' values.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Localises the captions, sets a fixed layout, fills every control from g_GEI and attaches the
    ''' Leave handlers. The order of the value assignments matters because several of them raise
    ''' events.
    ''' </summary>
    Private Sub frmPgmGraphInit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            '最初にグラフ設定値をフォームにデータ転送
            Dim tmpS6 As Single

            ' The backslash divides whole numbers: the seconds become whole hours, then are
            ' divided by 24 in day mode. For example, 172800 \ 3600 = 48, and 48 / 24 = 2.
            tmpS6 = CType((g_GEI.GJTime.sng_Scr \ 3600) / IIf(g_GEI.GJTime.int_Type = 0, 24, 1), Single)

            Me.Text = rm.getString("GR_INI")
            GroupBox1.Text = rm.getString("GR_INIT_G1")
            Lab_Temp_AX.Text = rm.getString("TEMP_RAN") & "[" & rm.getString("ONDO") & "]"
            Lab_Ondo_Kara.Text = rm.getString("KARA")
            Lab_Humi_AX.Text = rm.getString("HUMI_RAN") & "[" & rm.getString("PRH") & "]"
            Lab_Humi_Kara.Text = rm.getString("KARA")
            Lab_dspTime.Text = rm.getString("DSPTIME")

            GroupBox2.Text = rm.getString("GR_INIT_G2")
            Lab_TempGrid.Text = rm.getString("TEMP_GRID")
            Lab_TempGrid_T.Text = (rm.getString("ONDO") + rm.getString("GRID"))
            Lab_HumiGrid.Text = rm.getString("HUMI_GRID")
            Lab_HumiGrid_T.Text = (rm.getString("PRH") + rm.getString("GRID"))
            Lab_TimeGrid.Text = rm.getString("TIME_GRID")
            Lab_TimeGrid_T.Text = (rm.getString("MIN") + rm.getString("GRID"))

            Lab_Press_AX.Text = rm.getString("PRESS_RAN") & "[" & rm.getString("KPA") & "]"
            Lab_Press_Kara.Text = rm.getString("KARA")
            Lab_PressGrid.Text = rm.getString("PRESS_GRID")
            Lab_PressGrid_T.Text = (rm.getString("KPA") + rm.getString("GRID"))

            OK_Button.Text = "OK"
            Cancel_Button.Text = rm.getString("CANCEL")


            ' Places the pressure row and the time row at fixed positions inside the two group
            ' boxes.
            Me.Height = 328
            GroupBox1.Height = 118

            Lab_Press_AX.Top = 67
            NUD_PressMin.Top = 66
            Lab_Press_Kara.Top = 67
            NUD_PressMax.Top = 66

            Lab_dspTime.Top = 90
            NUD_TimeH.Top = 89
            cmb_dspTime.Top = 88

            GroupBox2.Top = 141
            GroupBox2.Height = 118

            Lab_PressGrid.Top = 67
            NUD_PressGrid.Top = 64
            Lab_PressGrid_T.Top = 68

            Lab_TimeGrid.Top = 91
            cmb_gridTime.Top = 88
            Lab_TimeGrid_T.Top = 92


            With NUD_TempMin
                ' Raising the flag makes NUD_TempMin's ValueChanged skip the gap check once for
                ' the assignment below.
                g_BleNUDChanged = True
                ' Each min range lies 10 below its max range (-110..800 against -100..810). So
                ' max-10 and min+10 always stay inside the other box's limits when the handlers
                ' push a value.
                .Minimum = -110
                .Maximum = 800
                ' The Value setter throws when the saved value is outside Minimum..Maximum. The
                ' Catch then skips the rest of Load.
                .Value = CDec(g_GEI.GJTemp.sng_Min)

                ' Cleared explicitly because no ValueChanged event fires when the value did not
                ' change.
                g_BleNUDChanged = False
            End With
            ' No suppression is used here, so the gap check runs and can raise TempMax to TempMin
            ' + 10.
            With NUD_TempMax
                .Minimum = -100
                .Maximum = 810
                .Value = CDec(g_GEI.GJTemp.sng_Max)
            End With
            With NUD_HumiMin
                ' The flag stays raised until the pressure block below. Whichever min/max
                ' ValueChanged handler fires next consumes it and skips its check.
                g_BleNUDChanged = True
                .Minimum = -10
                .Maximum = 100
                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    .Value = CDec(g_GEI.GJHumi.sng_Min)
                Else
                    ' When humidity is off the box shows empty and is disabled, and OK leaves
                    ' GJHumi unchanged.
                    .Text = ""
                    .Enabled = False
                End If

            End With
            With NUD_HumiMax
                .Minimum = 0
                .Maximum = 110
                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    .Value = CDec(g_GEI.GJHumi.sng_Max)
                Else
                    .Text = ""
                    .Enabled = False
                End If

            End With

            With cmb_dspTime
                .Items.Clear()
                .Items.Add(rm.getString("GAR_DAY"))
                .Items.Add(rm.getString("GAR_TIME"))
                ' Setting the index raises cmb_dspTime_SelectedIndexChanged, which resets
                ' NUD_TimeH and its Maximum. An int_Type outside 0..1 throws here.
                .SelectedIndex = g_GEI.GJTime.int_Type
            End With
            ' Has to follow the combo selection; done earlier, the handler would overwrite it with
            ' 1. The value must also fit the new Maximum of 20 or 500.
            NUD_TimeH.Value = CDec(tmpS6)

            NUD_TempGrid.Value = CDec(g_GEI.GJTemp.sng_Grid)
            With NUD_HumiGrid
                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    .Value = CDec(g_GEI.GJHumi.sng_Grid)
                Else
                    .Text = ""
                    .Enabled = False
                End If
            End With

            With cmb_gridTime
                .Items.Clear()
                .Items.Add(1)
                .Items.Add(5)
                .Items.Add(10)
                .Items.Add(30)
                .Items.Add(60)

                ' Converts the stored grid from seconds to minutes to pick the item, e.g. 1800
                ' gives 30 and index 3. Unknown values select 30 minutes, the same default OK
                ' uses.
                Select Case CType(g_GEI.GJTime.sng_Grid \ 60, Long)
                    Case 1 : .SelectedIndex = 0
                    Case 5 : .SelectedIndex = 1
                    Case 10 : .SelectedIndex = 2
                    Case 30 : .SelectedIndex = 3
                    Case 60 : .SelectedIndex = 4
                    Case Else : .SelectedIndex = 3
                End Select
            End With

            With NUD_PressMin
                g_BleNUDChanged = True
                .Minimum = 0
                .Maximum = 92
                If g_PrgInit.PrgInit.lngPress = 1 Then
                    .Value = CDec(g_GEI.GJPress.sng_Min)
                Else
                    .Text = ""
                    .Enabled = False
                End If

            End With
            With NUD_PressMax
                .Minimum = 10
                .Maximum = 102
                If g_PrgInit.PrgInit.lngPress = 1 Then
                    .Value = CDec(g_GEI.GJPress.sng_Max)
                Else
                    .Text = ""
                    .Enabled = False
                End If

            End With
            ' Clears any flag left unconsumed by the humidity and pressure assignments before the
            ' user starts editing.
            g_BleNUDChanged = False

            If g_PrgInit.PrgInit.lngPress = 1 Then
                NUD_PressGrid.Value = CDec(g_GEI.GJPress.sng_Grid)
            Else
                NUD_PressGrid.Text = ""
                NUD_PressGrid.Enabled = False
            End If

            ' The humidity row is always shown, and only enabled or disabled above.
            Lab_Humi_AX.Visible = True
            NUD_HumiMin.Visible = True
            Lab_Humi_Kara.Visible = True
            NUD_HumiMax.Visible = True
            Lab_HumiGrid.Visible = True
            NUD_HumiGrid.Visible = True
            Lab_HumiGrid_T.Visible = True

            ' These are attached at run time and run whenever the user leaves a box, including the
            ' grid boxes and the time box.
            AddHandler NUD_TempMin.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_TempMax.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_HumiMin.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_HumiMax.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_TempGrid.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_HumiGrid.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_PressGrid.Leave, AddressOf NumericUpDown_Leave

            AddHandler NUD_TimeH.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_PressMin.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_PressMax.Leave, AddressOf NumericUpDown_Leave

            'フォント実施
            Me.Font = New System.Drawing.Font(rm.getString("FONT_DEF").ToString(), CType(9, Single))

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' A one-shot flag: when True, the next min/max ValueChanged handler resets it and skips the
    ''' gap check.
    ''' </summary>
    Dim g_BleNUDChanged As Boolean = False

    ''' <summary>
    ''' Each of the six min/max handlers follows this pattern. Its own assignment raises
    ''' ValueChanged again, but by then the gap is exactly 10, so the handler stops.
    ''' </summary>
    Private Sub NUD_TempMin_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_TempMin.ValueChanged
        Try

            If g_BleNUDChanged = True Then
                g_BleNUDChanged = False
                Exit Sub
            End If

            ' Example: with a max of 30 and a min typed as 25, the gap is 5, so the min becomes
            ' 20.
            If NUD_TempMax.Value - NUD_TempMin.Value < 10 Then
                NUD_TempMin.Value = CDec(NUD_TempMax.Value - 10)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Raises the max instead of lowering the min, so the box the user edited is the one that
    ''' moves.
    ''' </summary>
    Private Sub NUD_TempMax_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_TempMax.ValueChanged
        Try
            If g_BleNUDChanged = True Then
                g_BleNUDChanged = False
                Exit Sub
            End If

            If NUD_TempMax.Value - NUD_TempMin.Value < 10 Then
                NUD_TempMax.Value = CDec(NUD_TempMin.Value + 10)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub NUD_HumiMin_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_HumiMin.ValueChanged
        Try
            If g_BleNUDChanged = True Then
                g_BleNUDChanged = False
                Exit Sub
            End If

            If NUD_HumiMax.Value - NUD_HumiMin.Value < 10 Then
                NUD_HumiMin.Value = CDec(NUD_HumiMax.Value - 10)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub NUD_HumiMax_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_HumiMax.ValueChanged
        Try
            If g_BleNUDChanged = True Then
                g_BleNUDChanged = False
                Exit Sub
            End If

            If NUD_HumiMax.Value - NUD_HumiMin.Value < 10 Then
                NUD_HumiMax.Value = CDec(NUD_HumiMin.Value + 10)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


    ''' <summary>
    ''' Re-commits the value the user typed when focus leaves the box and repeats the gap check for
    ''' temperature and humidity.
    ''' </summary>
    Private Sub NumericUpDown_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim nud As NumericUpDown
            nud = CType(sender, NumericUpDown)
            Dim wKeep As Single
            With nud
                ' The value the control settled on, which lies within Minimum..Maximum.
                wKeep = CSng(.Value)

                ' The flag is raised before each of the two jumps, so the first jump that really
                ' changes the value skips the gap check.
                g_BleNUDChanged = True
                .Value = .Maximum
                g_BleNUDChanged = True
                .Value = .Minimum

                ' After the jumps the value sits at Minimum, so restoring it raises ValueChanged
                ' unless wKeep equals Minimum. With the flag cleared, the min/max handlers then
                ' run their gap check.
                .Value = CDec(wKeep)

                ' Temperature and humidity are checked here as well. The pressure boxes rely on
                ' their ValueChanged handlers, and the grid and time boxes have no gap rule.
                Select Case .Name
                    Case NUD_TempMin.Name
                        If NUD_TempMax.Value - NUD_TempMin.Value < 10 Then
                            NUD_TempMin.Value = CDec(NUD_TempMax.Value - 10)
                        End If
                    Case NUD_TempMax.Name
                        If NUD_TempMax.Value - NUD_TempMin.Value < 10 Then
                            NUD_TempMax.Value = CDec(NUD_TempMin.Value + 10)
                        End If
                    Case NUD_HumiMin.Name
                        If NUD_HumiMax.Value - NUD_HumiMin.Value < 10 Then
                            NUD_HumiMin.Value = CDec(NUD_HumiMax.Value - 10)
                        End If
                    Case NUD_HumiMax.Name
                        If NUD_HumiMax.Value - NUD_HumiMin.Value < 10 Then
                            NUD_HumiMax.Value = CDec(NUD_HumiMin.Value + 10)
                        End If
                End Select
                ' Clears the flag in case no event consumed it, e.g. for the grid and time boxes,
                ' which have no ValueChanged handler.
                g_BleNUDChanged = False

            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Switching the unit resets the span to 1 and sets the limit to 20 days or 500 hours. The box
    ''' therefore always ends at 1 after a switch, including during Load.
    ''' </summary>
    Private Sub cmb_dspTime_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_dspTime.SelectedIndexChanged
        NUD_TimeH.Value = CDec(1)
        NUD_TimeH.Maximum = CDec(IIf(cmb_dspTime.SelectedIndex = 0, 20, 500))
        NUD_TimeH.Value = NUD_TimeH.Maximum
        NUD_TimeH.Value = CDec(1)
    End Sub

    ''' <summary>
    ''' Copies g_GEI into the PRG_Init record passed by reference, so the caller's g_PrgInit.PrgInit
    ''' receives the values.
    ''' </summary>
    Private Sub GetDispInf(ByRef objPRGinit As PRG_Init)
        With objPRGinit
            ' Converting Single to Long rounds to the nearest whole number rather than cutting off
            ' the fraction.
            .lngDspTempMax = CType(g_GEI.GJTemp.sng_Max, Long)
            .lngDspTempMin = CType(g_GEI.GJTemp.sng_Min, Long)
            .lngGridTemp = CType(g_GEI.GJTemp.sng_Grid, Long)
            ' Humidity is copied even when it is disabled; the values are then the ones GJHumi
            ' already held.
            .lngDspHumiMax = CType(g_GEI.GJHumi.sng_Max, Long)
            .lngDspHumiMin = CType(g_GEI.GJHumi.sng_Min, Long)
            .lngGridHumi = CType(g_GEI.GJHumi.sng_Grid, Long)
            .lngDspPressMax = g_GEI.GJPress.sng_Max
            .lngDspPressMin = g_GEI.GJPress.sng_Min
            .intGridPress = CType(g_GEI.GJPress.sng_Grid, Integer)
            ' The time grid is stored as a combo index, using the same seconds-to-minutes mapping
            ' and default 3 as Load.
            Select Case CType(g_GEI.GJTime.sng_Grid \ 60, Long)
                Case 1 : .intGridTime = 0
                Case 5 : .intGridTime = 1
                Case 10 : .intGridTime = 2
                Case 30 : .intGridTime = 3
                Case 60 : .intGridTime = 4
                Case Else : .intGridTime = 3
            End Select
            .lngDspPressMax = g_GEI.GJPress.sng_Max
            .lngDspPressMin = g_GEI.GJPress.sng_Min
            If g_GEI.GJPress.sng_Grid >= 1 AndAlso g_GEI.GJPress.sng_Grid <= 10 Then
                .intGridPress = CType(g_GEI.GJPress.sng_Grid, Integer)
            End If

        End With

    End Sub

    ''' <summary>
    ''' Keeps the pressure max at least 10 above the min by raising the max, e.g. a min of 50 with a
    ''' max typed as 55 gives 60.
    ''' </summary>
    Private Sub NUD_PressMax_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_PressMax.ValueChanged
        Try
            If g_BleNUDChanged = True Then
                g_BleNUDChanged = False
                Exit Sub
            End If

            If NUD_PressMax.Value - NUD_PressMin.Value < 10 Then
                NUD_PressMax.Value = CDec(NUD_PressMin.Value + 10)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the pressure min at least 10 below the max by lowering the min. The range 0..92 means
    ''' max-10 always fits.
    ''' </summary>
    Private Sub NUD_PressMin_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_PressMin.ValueChanged
        Try
            If g_BleNUDChanged = True Then
                g_BleNUDChanged = False
                Exit Sub
            End If

            If NUD_PressMax.Value - NUD_PressMin.Value < 10 Then
                NUD_PressMin.Value = CDec(NUD_PressMax.Value - 10)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
End Class
End Namespace
