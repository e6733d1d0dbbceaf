' Switches the custom-program editor form between its list view and its graph-edit view, and
' handles the menus and controls around that switch. It also checks that the program can be
' graphed, edits the start-condition pressure and wall-temperature values, and fills the
' exit-action drop-down. All of it works on the shared program record g_PgmData2 and reads display
' strings from rm. Most handlers that change start conditions store the value, redraw the graph
' with GraphMove and set BleChagePrg to mark the program as changed. SetBleChagePrg ignores writes
' while BleInit is True. SwitchDisplay(True) shows the list and SwitchDisplay(False) shows graph
' editing, and it sets enabled states, visibility, window size and title together.
Imports System.IO

Namespace EditCustom
Partial Public Class FrmEditCustom
    Inherits System.Windows.Forms.Form

#Region "定数定義"
    ''' <summary>
    ''' Column indexes for list data. ListSetData_MAX is not given a value, so it takes 18, the
    ''' number of items before it.
    ''' </summary>
    Private Enum enmListSetData As Integer
        TEMP = 0                'テンプ
        HUMI = 1                '湿度
        PRESS = 2               '圧力
        WALLTEMP = 3            '壁面設定
        TIME_H = 4              '時間H
        TIME_M = 5              '時間M
        SAMPLE = 6              'サンプル
        DEVMAX = 7              'DEV+
        DEVMIN = 8              'DEV-
        TEMP_SLOPES = 9         '傾斜テンプ
        HUMI_SLOPES = 10        '傾斜湿度
        PRESS_SLOPES = 11       '傾斜圧力
        WALLTEMP_SLOPES = 12    '傾斜壁面設定
        SOAK = 13               'ソーク
        PAUSE = 14              'ポーズ
        WIND = 15               '風量
        REF = 16                '冷却
        TS = 17                 'TS温度
        ListSetData_MAX         '項目数
    End Enum

    ''' <summary>
    ''' Header label indexes. Four extra leading columns and a single TIME entry shift the shared
    ''' names against enmListSetData: TEMP is 0 there but 4 here. HeadLab_MAX takes 21, the number
    ''' of items.
    ''' </summary>
    Private Enum enmHeadLab As Integer
        STEP_N = 0              'ステップ
        POINT = 1               'ポイント
        SLOPES = 2              '傾斜
        DET_SEL = 3             'DET選択
        TEMP = 4                'テンプ
        HUMI = 5                '湿度
        PRESS = 6               '圧力
        WALLTEMP = 7            '壁面設定
        TIME = 8                '時間
        SAMPLE = 9              'サンプル
        DEVMAX = 10             'DEV+
        DEVMIN = 11             'DEV-
        TEMP_SLOPES = 12        '傾斜テンプ
        HUMI_SLOPES = 13        '傾斜湿度
        PRESS_SLOPES = 14       '傾斜圧力
        WALLTEMP_SLOPES = 15    '傾斜壁面設定
        SOAK = 16               'ソーク
        PAUSE = 17              'ポーズ
        WIND = 18               '風量
        REF = 19                '冷却
        TS = 20                 'TS温度
        HeadLab_MAX             '項目数
    End Enum

    ''' <summary>
    ''' Print modes start at 1, not 0, so 0 matches no mode.
    ''' </summary>
    Private Enum enmPrintMode As Integer
        PRINT_LIST = 1          'プリントモード
        PRINT_SIM = 2
        PRINT_GRAPH = 3
    End Enum


#End Region

#Region "ローカル変数"

#End Region

    Private Sub TSM_Help_Ver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Help_Ver.Click
        Try
            ' Any failure while opening the version dialog is shown as a message box, and the form
            ' stays open.
            FrmVersion.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#Region "言語設定"
    '*************************************************************************************
    '　機能：言語設定(日本語)
    '　引数：ByVal sender As System.Object, ByVal e As System.EventArgs
    '　戻値：なし
    '*************************************************************************************
    Private Sub TSM_Language_J_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Language_J.Click
        LanguageSet(sender, e, enmLANG.Japanese)
    End Sub

    '*************************************************************************************
    '　機能：言語設定(英語)
    '　引数：ByVal sender As System.Object, ByVal e As System.EventArgs
    '　戻値：なし
    '*************************************************************************************
    Private Sub TSM_Language_E_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Language_E.Click
        LanguageSet(sender, e, enmLANG.English)
    End Sub

    '*************************************************************************************
    '　機能：言語設定
    '　引数：ByVal sender As System.Object, ByVal e As System.EventArgs
    '　　　：ByVal lngLang As enmLANG　新規設定言語
    '　戻値：なし
    '*************************************************************************************
    Private Sub LanguageSet(ByVal sender As System.Object, ByVal e As System.EventArgs, ByVal lngLang As enmLANG)

        ' Button2 (Cancel) is the default, so pressing Enter on this question leaves the language
        ' unchanged.
        If MessageBox.Show(rm.getString("T_LANGUAGE_CHG"), _
                           rm.getString("TAITL"), _
                           MessageBoxButtons.OKCancel, _
                           MessageBoxIcon.Question, _
                           MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        ' The change flag is cleared before SetLanguage runs, so the form is rebuilt in the new
        ' language with the program marked unchanged.
        BleChagePrg = False
        SetLanguage(sender, e, lngLang, 1)

    End Sub
#End Region

    ''' <summary>
    ''' display True gives the list view and False gives the graph-edit view. Each control is set
    ''' from the flag or its inverse, so calling this twice with the same value changes nothing more
    ''' than calling it once.
    ''' </summary>
    Private Sub SwitchDisplay(ByVal display As Boolean)
        '各種有効化
        grb_List.Enabled = display
        grb_Exit.Enabled = display
        grb_Graph.Enabled = display
        grb_Count.Enabled = display
        grb_Start.Enabled = display
        grb_Warn.Enabled = display
        grb_WarnDev.Enabled = display
        TSM_LANGUAGE.Enabled = display
        cmd_Graph.Enabled = display

        ' The button image follows its enabled state: bmpGraph when usable, bmpGraphSelect when
        ' not. The OK button below uses the same pattern.
        If cmd_Graph.Enabled Then
            cmd_Graph.Image = CType(bmpGraph, System.Drawing.Image)
        Else
            cmd_Graph.Image = CType(bmpGraphSelect, System.Drawing.Image)
        End If

        Cmd_Print.Enabled = display

        ' The edit menu is only switched when g_strOpenFile is empty. Otherwise it keeps whatever
        ' state it had before.
        If g_strOpenFile = "" Then
            tsmEdit.Enabled = display
        End If

        tsmFile.Enabled = display
        ' Runs after tsmFile is set, so its per-item settings apply on top of the menu-level
        ' state.
        tsmFileEnabled()

        ' OK and Cancel belong to the graph-edit panel, so they are enabled only when the list is
        ' hidden.
        cmd_Ok.Enabled = Not display
        If cmd_Ok.Enabled Then
            cmd_Ok.Image = CType(bmpList, System.Drawing.Image)
        Else
            cmd_Ok.Image = CType(bmpListSelect, System.Drawing.Image)
        End If

        cmd_GECancel.Enabled = Not display

        ' Save is possible only in list view, and only when the program's blnPgmSave allows it.
        If g_PgmData2.blnPgmSave Then
            cmd_Save.Enabled = display
        Else
            cmd_Save.Enabled = False
        End If

        grb_GraphEdit.Visible = Not display
        txt_SumTime.Visible = display
        Label11.Visible = display
        ' The graph-mode total-time label and box stay hidden in both views.
        lbl_SumTimeG.Visible = False
        txt_SumTimeG.Visible = False

        If Not display Then
            ' Raises the graph-edit panel above the list controls it overlaps.
            grb_GraphEdit.BringToFront()
        End If

        If display = True Then       'リストの時 
            If g_PgmData2.strPgmNameFull <> "" Then
                ' Only the file's extension is lowercased, so "A.PGM" gives ".pgm" and gets
                ' EDIT_TI, while "A.bin" gets EDIT_TI_X. An empty path leaves the title as it is.
                If (Path.GetExtension(g_PgmData2.strPgmNameFull).ToLower <> ".pgm".ToLower) Then
                    Me.Text = rm.getString("EDIT_TI_X") & " - " & Path.GetFileName(g_PgmData2.strPgmNameFull).Trim
                Else
                    Me.Text = rm.getString("EDIT_TI") & " - " & Path.GetFileName(g_PgmData2.strPgmNameFull).Trim
                End If
            End If

            ' The total time is worked out again every time the list comes back, so edits made in
            ' graph mode show up.
            txt_SumTime.Text = GetSumTime()

            Me.Size = New Drawing.Size(960, 720)

            grb_Graph.Visible = True

        Else
            If g_PgmData2.strPgmNameFull <> "" Then
                If (Path.GetExtension(g_PgmData2.strPgmNameFull).ToLower <> ".pgm".ToLower) Then
                    Me.Text = rm.getString("EDIT_TI_X_G") & " - " & Path.GetFileName(g_PgmData2.strPgmNameFull).Trim
                Else
                    Me.Text = rm.getString("EDIT_TI_G") & " - " & Path.GetFileName(g_PgmData2.strPgmNameFull).Trim
                End If

            End If

            ' The graph-edit view uses a shorter window (643 instead of 720) and a resized
            ' GroupBox3.
            Me.Size = New Drawing.Size(960, 643)
            GroupBox3.Size = New Drawing.Size(94, 88)

            Rab_Press.Visible = True
            Rab_WallTemp.Visible = True

            grb_Graph.Visible = False

        End If

        ' Set at the end of both branches, whichever view was chosen.
        g_bleCntAreaPaintFlag = True

    End Sub

    '*************************************************************************************
    '　機能：最大ステップ取得
    '　引数：なし
    '　戻値：データのある最大ステップ
    '*************************************************************************************
    Private Function GetMaxStep() As Integer
        ' Scans steps from 99 down to 1 and returns the first step that has any non-empty cell in
        ' columns 1 to 28. For example, with data only in steps 1 to 5, steps 99 to 6 are all
        ' empty and the result is 5. It returns 0 when every step is empty. Step 0 and column 0
        ' are never read.
        Dim lngStep As Integer
        Dim lngGmax As Integer
        lngGmax = 0
        For lngStep = 99 To 1 Step -1  '抜いた時に走らせる
            For k = 1 To 28
                If g_PgmData2.str_Data(lngStep, k) = "" Then

                Else
                    lngGmax = lngStep
                    ' This exits only the column loop. The check on lngGmax below then ends the
                    ' step loop.
                    Exit For
                End If
            Next
            If lngGmax > 0 Then
                Exit For
            End If
        Next
        GetMaxStep = lngGmax
    End Function

    '*************************************************************************************
    '　機能：グラフ表示チェック
    '　引数：なし
    '　戻値：True - OK、False - NG
    '*************************************************************************************
    Private Function DrawGraphCheck() As Boolean
        ' The checks run in order and only the first one that fails is reported. GetMaxStep is
        ' called even when the first check fails.
        Dim intMaxStep As Integer
        intMaxStep = GetMaxStep()
        ' The total-time box holding the rm "SUM" text stops graphing before any counter check is
        ' made.
        If txt_SumTime.Text = rm.getString("SUM") Then
            MessageBox.Show(MsgStrAdjustment(rm.getString("T_COUNT_SUM")), _
                            rm.getString("TAITL"), _
                           MessageBoxButtons.OK, _
                           MessageBoxIcon.Exclamation, _
                           MessageBoxDefaultButton.Button1)
            Return False
        ElseIf g_PgmData2.DataIdxInf.Count(0).lngCountSet = 0 AndAlso NUD_Count1.Value > 0 AndAlso NUD_Count1T.Value > intMaxStep Then
            MessageBox.Show(MsgStrAdjustment(rm.getString("T_COUNT_MAX1")), _
                            rm.getString("TAITL"), _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation, _
                            MessageBoxDefaultButton.Button1)
            Return False
        ElseIf g_PgmData2.DataIdxInf.Count(1).lngCountSet = 0 AndAlso NUD_Count2.Value > 0 AndAlso NUD_Count2T.Value > intMaxStep Then
            MessageBox.Show(MsgStrAdjustment(rm.getString("T_COUNT_MAX2")), _
                           rm.getString("TAITL"), _
                           MessageBoxButtons.OK, _
                           MessageBoxIcon.Exclamation, _
                           MessageBoxDefaultButton.Button1)
            Return False
        Else
            Return True
        End If
    End Function

#Region "運転スタート情報"

    Private Sub cmb_StartPress_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_StartPress.SelectedIndexChanged
        Try
            ' Does nothing unless pressure is configured (lngPress = 1).
            If g_PrgInit.PrgInit.lngPress = 1 Then
                g_PgmData2.DataIdxInf.lngStartInfPress = cmb_StartPress.SelectedIndex
                ' The numeric entry is usable only for list index 2.
                If cmb_StartPress.SelectedIndex <> 2 Then
                    NUD_StartPress.Enabled = False
                Else
                    NUD_StartPress.Enabled = True
                End If
                ' The variable named Temp holds the stored pressure lngStart(6) divided by 1000
                ' (so 12345 becomes 12.345). It is then rounded down with the temperature format
                ' settings, formatted and parsed back with Val.
                Dim Temp As Single = CType(Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngStart(6) / 1000, g_PgmData2.HedDBInf.lngTempFormat), g_PgmData2.HedDBInf.strTempFormat)), Single)
                ' The value is assigned only when it lies between Minimum and Maximum, because
                ' NumericUpDown throws on out-of-range values. If it is out of range, the control
                ' keeps its previous value.
                If CType(NUD_StartPress.Maximum, Single) >= Temp And Temp >= CType(NUD_StartPress.Minimum, Single) Then
                    NUD_StartPress.Value = CType(Temp, Decimal)
                    NUD_StartPress.Text = Temp.ToString
                End If

                GraphMove(pic_Graph, intGraphTopStep, intGraphStepCount)
                BleChagePrg = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cmb_StartWallTemp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_StartWallTemp.SelectedIndexChanged
        Try
            ' Mirrors the pressure handler, but is gated by lngWallTemp and reads lngStart(2).
            If g_PrgInit.PrgInit.lngWallTemp = 1 Then
                g_PgmData2.DataIdxInf.lngStartInfWallTemp = cmb_StartWallTemp.SelectedIndex
                If cmb_StartWallTemp.SelectedIndex <> 2 Then
                    NUD_StartWallTemp.Enabled = False
                Else
                    NUD_StartWallTemp.Enabled = True
                End If
                Dim Temp As Single = CType(Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngStart(2) / 1000, g_PgmData2.HedDBInf.lngTempFormat), g_PgmData2.HedDBInf.strTempFormat)), Single)
                If CType(NUD_StartWallTemp.Maximum, Single) >= Temp And Temp >= CType(NUD_StartWallTemp.Minimum, Single) Then
                    NUD_StartWallTemp.Value = CType(Temp, Decimal)
                    NUD_StartWallTemp.Text = Temp.ToString
                End If

                GraphMove(pic_Graph, intGraphTopStep, intGraphStepCount)
                BleChagePrg = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub NUD_StartWallTemp_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_StartWallTemp.Leave
        Try
            Dim vl As System.Windows.Forms.NumericUpDown
            vl = CType(sender, System.Windows.Forms.NumericUpDown)
            ' Reading Value commits any typed text. Stepping through Maximum and Minimum before
            ' restoring makes Value really change, unless all three values are equal, so the
            ' control refreshes its text and raises ValueChanged even when the final value is the
            ' same as before.
            Dim Temp As Single = CType(vl.Value, Single)
            vl.Value = vl.Maximum
            vl.Value = vl.Minimum
            vl.Value = CType(Temp, Decimal)
            ' Marks step 1, column 15 with the rm ON_F text after a wall-temperature edit. The
            ' pressure handler below uses column 14.
            g_PgmData2.str_Data(1, 15) = rm.getString("ON_F")

            GraphMove(pic_Graph, intGraphTopStep, intGraphStepCount)
            BleChagePrg = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub NUD_StartPRESS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUD_StartPress.Leave
        Try
            Dim vl As System.Windows.Forms.NumericUpDown
            vl = CType(sender, System.Windows.Forms.NumericUpDown)
            Dim Temp As Single = CType(vl.Value, Single)
            vl.Value = vl.Maximum
            vl.Value = vl.Minimum
            vl.Value = CType(Temp, Decimal)
            g_PgmData2.str_Data(1, 14) = rm.getString("ON_F")

            GraphMove(pic_Graph, intGraphTopStep, intGraphStepCount)
            BleChagePrg = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End Region

    Private Sub Rab_Press_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Rab_Press.CheckedChanged
        Try
            ' sender is read late-bound. The handler also runs for the button being cleared, so a
            ' switch can repaint twice, but only the newly checked button writes int_Kind.
            If CType(sender.Checked, Boolean) = True Then
                g_GEI.int_Kind = enmKind.kindPress
            End If

            GE_PaintStab(Pic_GE)

            Cmd_GS_Enabled()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub Rab_WallTemp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Rab_WallTemp.CheckedChanged
        Try
            If CType(sender.Checked, Boolean) = True Then
                g_GEI.int_Kind = enmKind.kindWallTemp
            End If

            GE_PaintStab(Pic_GE)

            Cmd_GS_Enabled()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#Region "コンボマスター"
    Private Sub cmb_Exit_Syori_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Exit_Syori.DropDown
        Try
            ' The items are rebuilt on every open, so their text follows the current language.
            ' AT_RETURN is added as index 5 only when lngAtReturn is 1.
            cmb_Exit_Syori.Items.Clear()    '抜け動作
            cmb_Exit_Syori.Items.Add(rm.getString("POW_OFF"))
            cmb_Exit_Syori.Items.Add(rm.getString("STANDBY"))
            cmb_Exit_Syori.Items.Add(rm.getString("EXIT_CON"))
            cmb_Exit_Syori.Items.Add(rm.getString("NEXTPG"))
            cmb_Exit_Syori.Items.Add(rm.getString("HOLD"))
            If g_PrgInit.PrgInit.lngAtReturn = 1 Then cmb_Exit_Syori.Items.Add(rm.getString("AT_RETURN"))

            ' Maps the stored exit code to a list index: 1→0, 2→1, 4→2 (enables NUD_ConNo), 256→3
            ' (enables NUD_PGMNo), 8388608→4, and 8→5 when the AT_RETURN item exists, otherwise 0.
            Select Case g_PgmData2.DataIdxInf.lngExit
                Case Is = 1
                    cmb_Exit_Syori.SelectedIndex = 0
                Case Is = 2
                    cmb_Exit_Syori.SelectedIndex = 1
                Case Is = 4
                    cmb_Exit_Syori.SelectedIndex = 2
                    NUD_ConNo.Enabled = True
                Case Is = 256
                    cmb_Exit_Syori.SelectedIndex = 3
                    NUD_PGMNo.Enabled = True
                Case Is = 8388608
                    cmb_Exit_Syori.SelectedIndex = 4
                Case Is = 8
                    If g_PrgInit.PrgInit.lngAtReturn = 0 Then '0はなし
                        cmb_Exit_Syori.SelectedIndex = 0
                    Else
                        cmb_Exit_Syori.SelectedIndex = 5
                    End If
                ' Any other code shows index 0 and is rewritten to 1 in the program data.
                Case Else
                    cmb_Exit_Syori.SelectedIndex = 0
                    g_PgmData2.DataIdxInf.lngExit = 1
            End Select

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region

#Region "プロパティ"

    Public Sub SetBleChagePrg(ByVal value As Boolean)
        ' Writes are dropped while BleInit is True, so filling controls during setup does not mark
        ' the program as changed.
        If Me.BleInit = False Then
            Me.BleChagePrg = value
        End If
    End Sub

    ''' <summary>
    ''' Load_Binnay_PRG calls this before it reads a file: the program is cleared to its defaults,
    ''' with its step arrays made, so the reader can fill them.
    ''' </summary>
    Public Sub NewPrg()
        PgmClser(g_PgmData2)
    End Sub
#End Region

End Class
End Namespace
