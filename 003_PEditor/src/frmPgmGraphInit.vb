''' <summary>
''' Edits the graph's axis settings in a modal dialog. On Load it copies the shared g_GEI axis data
''' and the g_PrgInit flags into the controls. On OK it writes the control values back into g_GEI,
''' copies them into g_PrgInit.PrgInit through GetDispInf and saves them, while Cancel closes
''' without touching g_GEI. The ValueChanged and Leave handlers keep each min/max pair at least 10
''' units apart. They share g_BleNUDChanged, which code sets before a programmatic Value change so
''' that the next ValueChanged call clears it and skips the check.
''' </summary>
Public Class frmPgmGraphInit

    ''' <summary>
    ''' One-shot suppression flag shared by the six min/max ValueChanged handlers. Whichever handler
    ''' runs first while it is True resets it to False and returns without clamping. If no
    ''' ValueChanged fires after it is set, it stays True until code clears it.
    ''' </summary>
    Private g_BleNUDChanged As Boolean = False

    ''' <summary>
    ''' Converts every control into g_GEI storage units (seconds for time), then persists. Any
    ''' exception, including one from the save, shows a message and leaves the dialog open without
    ''' setting DialogResult.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Try
            ' The span is stored in seconds. Index 0 of cmb_dspTime means the box holds days,
            ' otherwise hours: 2 days gives 2 × 3600 × 24 = 172800, and 5 hours gives 18000.
            Dim sngTimeH As Single
            'データ入力
            With g_GEI
                '      表示時間
                sngTimeH = CSng(NUD_TimeH.Value * 3600 * IIf(cmb_dspTime.SelectedIndex = 0, 24, 1))
            End With

            ' Each axis span is max minus min, e.g. a range of 20 to 80 gives a span of 60.
            Dim sngTempScr As Single = NUD_TempMax.Value - NUD_TempMin.Value
            Dim sngHumiScr As Single = NUD_HumiMax.Value - NUD_HumiMin.Value
            Dim sngPressScr As Single = NUD_PressMax.Value - NUD_PressMin.Value

            ' Temperature is always written. Humidity and pressure are written only when their
            ' lngHumi/lngPress flags are 1, so a disabled axis keeps its previous g_GEI values.
            With g_GEI.GJTemp
                .sng_Max = NUD_TempMax.Value
                .sng_Min = NUD_TempMin.Value
                .sng_Scr = sngTempScr
                .sng_Grid = NUD_TempGrid.Value
            End With

            If g_PrgInit.PrgInit.lngHumi = 1 Then
                With g_GEI.GJHumi
                    .sng_Max = NUD_HumiMax.Value
                    .sng_Min = NUD_HumiMin.Value
                    .sng_Scr = sngHumiScr
                    .sng_Grid = NUD_HumiGrid.Value
                End With
            End If

            If g_PrgInit.PrgInit.lngPress = 1 Then
                With g_GEI.GJPress
                    .sng_Max = NUD_PressMax.Value
                    .sng_Min = NUD_PressMin.Value
                    .sng_Scr = sngPressScr
                    ' The combo index maps to a step of 1, 5, 10, 20, 50 or 100, the order Load
                    ' fills it in. Any other index, such as -1 with nothing selected, falls back
                    ' to 5.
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

            ' The time axis keeps its current minimum and moves its maximum to minimum plus the
            ' new span, e.g. minimum 0 and span 172800 give maximum 172800.
            With g_GEI.GJTime
                .sng_Scr = sngTimeH
                .sng_Max = .sng_Min + .sng_Scr '最大 = 最小 + 表示幅
                ' Minute steps follow the combo order 1, 5, 10, 30, 60, with 30 as fallback, and
                ' are then multiplied by 60 into seconds; index 2 gives 10 × 60 = 600.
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
                .sng_Grid = .sng_Grid * 60
                ' Records whether the span was entered in days (0) or hours (1), which Load uses
                ' to convert the seconds back.
                .int_Type = cmb_dspTime.SelectedIndex
            End With
            '入力値反映および設定ファイルへ書き出し
            GetDispInf(g_PrgInit.PrgInit)
            ' GetDispInf has to run first so the saved settings contain the values just entered.
            g_PrgInit.SaveInit_GraphInf("")
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Nothing is written to g_GEI before OK, so closing here discards every edit.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The whole fill is inside one Try. If an exception occurs, for example when a stored value
    ''' outside a control's Minimum/Maximum makes the Value setter throw, a message is shown and the
    ''' remaining controls and the Leave handlers stay unset.
    ''' </summary>
    Private Sub frmPgmGraphInit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Converts the stored seconds back to the combo's unit: whole hours by integer
            ' division, then divided by 24 for days. 172800 s with type 0 gives 48 / 24 = 2; 5400
            ' s with type 1 gives 1, dropping the half hour.
            Dim sng_TimeHour As Single
            Dim bln_kPa As Boolean
            '表示時間を時間表示にする（秒表示できないため）
            sng_TimeHour = CSng(g_GEI.GJTime.sng_Scr \ 3600 / IIf(g_GEI.GJTime.int_Type = 0, 24, 1))
            ' While this comes from lngType = 1, the pressure labels use the HPA string, otherwise
            ' KPA. The variable is reassigned further down with a different test that drives
            ' visibility.
            bln_kPa = g_PrgInit.PrgInit.lngType = 1

            '表示文字列をセットする
            Me.Text = rm.getString("GR_INI")

            '> 20090603 BugTr-070 ダイアログの項目が表示しきれていない
            '位置合わせ
            Me.Height = 280
            ' Fixed heights and tops place the pressure and time rows in both group boxes. Only
            ' one of the humidity and pressure rows is made visible at the end of Load.
            GroupBox1.Height = 95
            Lab_Press_AX.Top = 44
            NUD_PressMin.Top = 41
            Lab_Press_Kara.Top = 44
            NUD_PressMax.Top = 41
            Lab_dspTime.Top = 67
            NUD_TimeH.Top = 66
            cmb_dspTime.Top = 65
            GroupBox2.Top = 118
            GroupBox2.Height = 95
            Lab_PressGrid.Top = 43
            cmb_GridPress.Top = 40
            Lab_PressGrid_T.Top = 44
            Lab_TimeGrid.Top = 67
            cmb_gridTime.Top = 64
            Lab_TimeGrid_T.Top = 69
            '< 20090603 BugTr-070 ダイアログの項目が表示しきれていない

            GroupBox1.Text = rm.getString("GR_INIT_G1")
            ' Each range caption gets its unit string appended in brackets.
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
            Lab_Press_AX.Text = rm.getString("PRESS_RAN") & "[" & IIf(bln_kPa, rm.getString("HPA"), rm.getString("KPA")) & "]"
            Lab_Press_Kara.Text = rm.getString("KARA")
            Lab_PressGrid.Text = rm.getString("PRESS_GRID")
            Lab_PressGrid_T.Text = IIf(bln_kPa, rm.getString("HPA"), rm.getString("KPA")) + rm.getString("GRID")

            OK_Button.Text = "OK"
            Cancel_Button.Text = rm.getString("CANCEL")
            '********温度関係********
            With NUD_TempMin
                ' Raised before Minimum, Maximum and Value change, so the first ValueChanged this
                ' causes is skipped instead of clamping against a NUD_TempMax that is not loaded
                ' yet.
                g_BleNUDChanged = True
                ' The min range -110..800 and max range -100..810 are offset by 10, so the clamped
                ' values Max - 10 and Min + 10 always stay within the limits of the control being
                ' set.
                .Minimum = CDec(-110)
                .Maximum = 800
                .Value = CDec(g_GEI.GJTemp.sng_Min)
                g_BleNUDChanged = False
            End With

            ' No flag here. The handler compares against the minimum just loaded and raises the
            ' maximum to minimum + 10 if the stored gap is smaller.
            With NUD_TempMax
                .Minimum = CDec(-100)
                .Maximum = 810
                .Value = CDec(g_GEI.GJTemp.sng_Max)
            End With

            '********湿度関係********
            '>V1.5 20090512 湿度機能削除対応
            With NUD_HumiMin
                ' Set here, but only cleared by a ValueChanged call or by the pressure block
                ' further down.
                g_BleNUDChanged = True
                .Minimum = -10
                .Maximum = 100
                ' With humidity off, the box is blanked and disabled and its Value is left as it
                ' was.
                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    .Value = CDec(g_GEI.GJHumi.sng_Min)
                Else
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
            '< V1.5 20090512 湿度機能削除対応

            '********時間関係********
            With cmb_dspTime
                .Items.Clear()
                .Items.Add(rm.getString("GAR_DAY"))
                .Items.Add(rm.getString("GAR_TIME"))
                ' Setting SelectedIndex fires cmb_dspTime_SelectedIndexChanged, which sets
                ' NUD_TimeH's Maximum for the unit and resets it to 1. For that reason, NUD_TimeH
                ' has to be loaded after this line.
                .SelectedIndex = g_GEI.GJTime.int_Type
            End With

            ' A stored span above the new Maximum (20 days or 500 hours) makes this assignment
            ' throw, which ends Load in the catch block.
            NUD_TimeH.Value = CDec(sng_TimeHour)

            '********温度間隔********
            NUD_TempGrid.Value = CDec(g_GEI.GJTemp.sng_Grid)

            '********湿度間隔********
            '>V1.5 20090512 湿度機能削除対応
            With NUD_HumiGrid
                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    .Value = CDec(g_GEI.GJHumi.sng_Grid)
                Else
                    .Text = ""
                    .Enabled = False
                End If
            End With
            '< V1.5 20090512 湿度機能削除対応

            '********時間間隔********
            With cmb_gridTime
                ' Items are minute steps in the same order OK and GetDispInf decode them. The
                ' stored step in seconds is divided by 60 to pick the index, e.g. 600 → 10 → index
                ' 2, and any unlisted step selects 30 minutes.
                .Items.Clear()
                .Items.Add(1)
                .Items.Add(5)
                .Items.Add(10)
                .Items.Add(30)
                .Items.Add(60)
                'この辺かなり怪しい
                Select Case CLng(g_GEI.GJTime.sng_Grid \ 60)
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

            '********圧力関係 Pa,kPa選択できるように
            With NUD_PressMin
                g_BleNUDChanged = True
                ' The pressure limits -10..GetPressMax() for the minimum and 0..GetPressMax() + 10
                ' for the maximum keep the same 10-unit offset as temperature.
                .Minimum = -10
                .Maximum = CDec(GetPressMax())
                If g_PrgInit.PrgInit.lngPress = 1 Then
                    .Value = CDec(g_GEI.GJPress.sng_Min)
                Else
                    .Text = ""
                    .Enabled = False
                End If
            End With

            With NUD_PressMax
                .Minimum = 0
                .Maximum = CDec(GetPressMax() + 10)
                If g_PrgInit.PrgInit.lngPress = 1 Then
                    .Value = CDec(g_GEI.GJPress.sng_Max)
                Else
                    .Text = ""
                    .Enabled = False
                End If
            End With
            ' Cleared in case no ValueChanged consumed it, so later user edits are clamped.
            g_BleNUDChanged = False

            '********気圧間隔********
            With cmb_GridPress
                .Items.Clear()
                .Items.Add(1)
                .Items.Add(5)
                .Items.Add(10)
                .Items.Add(20)
                .Items.Add(50)
                .Items.Add(100)
                ' The stored pressure step is matched directly, with no unit conversion, and
                ' unlisted values select 5. With pressure off, the combo is left empty and
                ' disabled.
                If g_PrgInit.PrgInit.lngPress = 1 Then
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
                ' bln_kPa now means pressure is enabled and lngType is non-zero. It decides below
                ' whether the pressure rows or the humidity rows are visible, never both.
                bln_kPa = ((g_PrgInit.PrgInit.lngPress = 1) And (g_PrgInit.PrgInit.lngType <> 0))
            End With

            Lab_Humi_AX.Visible = Not bln_kPa
            NUD_HumiMin.Visible = Not bln_kPa
            Lab_Humi_Kara.Visible = Not bln_kPa
            NUD_HumiMax.Visible = Not bln_kPa

            Lab_Press_AX.Visible = bln_kPa
            NUD_PressMin.Visible = bln_kPa
            Lab_Press_Kara.Visible = bln_kPa
            NUD_PressMax.Visible = bln_kPa
            '****************
            Lab_HumiGrid.Visible = Not bln_kPa
            NUD_HumiGrid.Visible = Not bln_kPa
            Lab_HumiGrid_T.Visible = Not bln_kPa

            Lab_PressGrid.Visible = bln_kPa
            cmb_GridPress.Visible = bln_kPa
            Lab_PressGrid_T.Visible = bln_kPa

            ' The Leave handlers are attached only at the end of a successful Load, so they cannot
            ' run while the controls are filled. The grid and time boxes get them too, although
            ' they have no min/max partner.
            AddHandler NUD_TempMin.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_TempMax.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_HumiMin.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_HumiMax.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_TempGrid.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_HumiGrid.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_TimeH.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_PressMin.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_PressMax.Leave, AddressOf NumericUpDown_Leave

            Me.Font = New Font(rm.getString("FONT_DEF").ToString, 9)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps at least 10 units in the temperature pair by pushing the minimum down when the user
    ''' raises it too far: with max 50, entering 45 gives 40. The assignment re-raises this event,
    ''' which then finds a gap of exactly 10 and stops.
    ''' </summary>
    Private Sub NUD_TempMin_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUD_TempMin.ValueChanged
        Try
            If g_BleNUDChanged Then
                g_BleNUDChanged = False
                Exit Sub
            End If
            If NUD_TempMax.Value - NUD_TempMin.Value < 10 Then
                NUD_TempMin.Value = NUD_TempMax.Value - 10
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the minimum handler: the maximum is pushed up to min + 10, so min 30 with max 35
    ''' becomes max 40.
    ''' </summary>
    Private Sub NUD_TempMax_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUD_TempMax.ValueChanged
        Try
            If g_BleNUDChanged Then
                g_BleNUDChanged = False
                Exit Sub
            End If
            If NUD_TempMax.Value - NUD_TempMin.Value < 10 Then
                NUD_TempMax.Value = NUD_TempMin.Value + 10
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Same 10-unit rule for the humidity pair, moving the minimum.
    ''' </summary>
    Private Sub NUD_HumiMin_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUD_HumiMin.ValueChanged
        Try
            If g_BleNUDChanged Then
                g_BleNUDChanged = False
                Exit Sub
            End If
            If NUD_HumiMax.Value - NUD_HumiMin.Value < 10 Then
                NUD_HumiMin.Value = NUD_HumiMax.Value - 10
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Same 10-unit rule for the humidity pair, moving the maximum.
    ''' </summary>
    Private Sub NUD_HumiMax_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUD_HumiMax.ValueChanged
        Try
            If g_BleNUDChanged Then
                g_BleNUDChanged = False
                Exit Sub
            End If
            If NUD_HumiMax.Value - NUD_HumiMin.Value < 10 Then
                NUD_HumiMax.Value = NUD_HumiMin.Value + 10
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Same 10-unit rule for the pressure pair, moving the minimum.
    ''' </summary>
    Private Sub NUD_PressMin_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUD_PressMin.ValueChanged
        Try
            If g_BleNUDChanged Then
                g_BleNUDChanged = False
                Exit Sub
            End If
            If NUD_PressMax.Value - NUD_PressMin.Value < 10 Then
                NUD_PressMin.Value = NUD_PressMax.Value - 10
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Same 10-unit rule for the pressure pair, moving the maximum.
    ''' </summary>
    Private Sub NUD_PressMax_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUD_PressMax.ValueChanged
        Try
            If g_BleNUDChanged Then
                g_BleNUDChanged = False
                Exit Sub
            End If
            If NUD_PressMax.Value - NUD_PressMin.Value < 10 Then
                NUD_PressMax.Value = NUD_PressMin.Value + 10
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    'NumericUpDownコントロールのValueを直接変更する際は無効になっていた。
    '(キーボードでの数字入力のみ)
    Private Sub NumericUpDown_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Re-applies the control's own value when focus leaves it, then enforces the 10-unit gap
        ' for the min/max boxes by name. Boxes with no case (the grid and time boxes) only get the
        ' value round trip.
        Try
            With CType(sender, NumericUpDown)
                ' The Integer conversion rounds away any fraction before the value is written
                ' back.
                Dim iValue As Integer = CType(.Value, Integer) 'とりあえず退避
                ' The flag precedes each jump to Maximum and then Minimum so the matching
                ' ValueChanged handler skips it. Passing through both bounds makes restoring
                ' iValue a real change, unless it equals Minimum, so ValueChanged clamps it.
                g_BleNUDChanged = True
                .Value = .Maximum
                g_BleNUDChanged = True
                .Value = .Minimum
                .Value = iValue
                ' Compares control names and repeats the ValueChanged gap rule; leaving
                ' NUD_PressMax at 5 with NUD_PressMin at 0 sets it to 10.
                Select Case .Name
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
                ' Cleared here because the grid and time boxes have no ValueChanged handler to
                ' consume the flag.
                g_BleNUDChanged = False
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' A change of unit resets the time box to 1 with a Maximum of 20 days or 500 hours. Load
    ''' relies on this running before it restores the stored span.
    ''' </summary>
    Private Sub cmb_dspTime_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_dspTime.SelectedIndexChanged
        NUD_TimeH.Value = 1
        NUD_TimeH.Maximum = CDec(IIf(cmb_dspTime.SelectedIndex = 0, 20, 500))
        NUD_TimeH.Value = NUD_TimeH.Maximum
        NUD_TimeH.Value = 1
    End Sub

    ''' <summary>
    ''' Copies the g_GEI axis values into the settings object that SaveInit_GraphInf writes. ByRef
    ''' lets the assignments reach g_PrgInit.PrgInit even if PRG_Init is a structure. Humidity and
    ''' pressure are copied whatever their flags.
    ''' </summary>
    Private Sub GetDispInf(ByRef objPRGinit As PRG_Init)
        With objPRGinit
            .lngDspTempMax = g_GEI.GJTemp.sng_Max
            .lngDspTempMin = g_GEI.GJTemp.sng_Min
            .lngGridTemp = g_GEI.GJTemp.sng_Grid
            .lngDspHumiMax = g_GEI.GJHumi.sng_Max
            .lngDspHumiMin = g_GEI.GJHumi.sng_Min
            .lngGridHumi = g_GEI.GJHumi.sng_Grid
            ' Grid steps are stored as combo indexes. Time in seconds is divided by 60 and mapped
            ' like the combo (600 → 10 → 2, unknown → 3), while pressure is mapped directly
            ' (unknown → 1, the 5 step).
            Select Case CLng(g_GEI.GJTime.sng_Grid \ 60)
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
            '****************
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
