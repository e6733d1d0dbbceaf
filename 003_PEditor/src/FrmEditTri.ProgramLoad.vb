' Reads a program file into the shared structure g_PgmData3 and copies its contents onto the
' editor form's controls. Load_Binnay_PRG does the read; a failed read shows a warning and returns
' False. On success, the function rebuilds the seven rows of air, heater, dehumidify and
' sub-humidify combo lists from the header's min and max ranges. It then fills the name, exit
' handling, counts, start values, warning limits, graph bounds and decimal places. ListMoveCancel
' stays True while this runs, and the Finally block clears it on every exit path. A successful
' load ends by copying g_PgmData3 into g_PgmData3Old as the baseline for later comparison.
Namespace EditTri
Partial Public Class FrmEditTri
    Inherits System.Windows.Forms.Form

    '↓【新規構造体変数化対応】10行----------↓
    '↑【新規構造体変数化対応】10行----------↑
    ' ↓【処理速度向上対応】---------------------------------------------------
    ' ↑【処理速度向上対応】---------------------------------------------------
    Private d As Integer

    '機能      :PgmファイルのロードとTextBoxへのセット
    '返り値    :True:ロード成功
    '処理      :
    '引数      :strFileName PGMファイル名  X
    '備考      :
    Public Function Load_PRGDATA(ByVal strFileName As String, Optional ByVal blnVisible As Boolean = False) As Boolean

        ' The result stays False on every early Exit Function and on the Catch path; only the last
        ' statement of the Try block sets it True.
        Load_PRGDATA = False
        ' ↓【処理速度向上対応】---------------------------------------------------
        '描画処理中はListMoveイベントで処理を行わない
        ListMoveCancel = True
        ' ↑【処理速度向上対応】---------------------------------------------------

        Try
            'PGMファイルのロード
            Select Case Load_Binnay_PRG(Me, strFileName, g_PgmData3, False)
                ' Size and version failures share the T_READ_ERR1 warning. Either way the function
                ' returns False, and Finally still re-enables ListMove and restores the cursor.
                Case enmPGREAD.FileSizeErr
                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_READ_ERR1")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Function
                Case enmPGREAD.FileVerErr
                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_READ_ERR1")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Function
                Case enmPGREAD.Success
                    'エラーなし
                Case enmPGREAD.Other
                    ' Read results reported as Other get the separate T_READ_ERR2 text.
                    MessageBox.Show(MsgStrAdjustment(rm.getString("T_READ_ERR2")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Function
                ' Any other result code leaves without a message, still returning False.
                Case Else
                    Exit Function
            End Select


            ' The wait cursor is set only after the read has succeeded. Finally puts the default
            ' cursor back even if a later step throws.
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            '構成品のコンボデータセット
            Dim Loop_Z As Integer = 0
            ' Rows 0 to 6 are rebuilt, so each of the four combo arrays must hold at least seven
            ' controls.
            Dim i As Integer
            '--↓Mod 2019/04/08 棚小さい対応 10バージョンで作っていた 対応------------↓
            For Loop_Z = 0 To 6
                '--↑Mod 2019/04/08 棚小さい対応 10バージョンで作っていた 対応------------↑


                With cmb_Wind(Loop_Z)
                    .Items.Clear()
                    ' Item 0 of each combo is a blank entry, so value i sits at index i - Min + 1.
                    ' Example: lngWindMin 1 and lngWindMax 3 give "", "1", "2", "3". Trim removes
                    ' the leading space that Str puts before non-negative numbers. If Min is
                    ' greater than Max, the loop adds nothing and only the blank entry remains.
                    .Items.Add("")
                    For i = g_PgmData3.HedDBInf.lngWindMin To g_PgmData3.HedDBInf.lngWindMax
                        .Items.Add(Trim(Str(i)))
                    Next
                End With
                With cmb_Heater(Loop_Z)
                    .Items.Clear()
                    .Items.Add("")
                    For i = g_PgmData3.HedDBInf.lngHeaterMin To g_PgmData3.HedDBInf.lngHeaterMax
                        .Items.Add(Trim(Str(i)))
                    Next
                End With
                With cmb_Dehu(Loop_Z)
                    .Items.Clear()
                    .Items.Add("")
                    ' Dehumidify lists hold a blank entry and then AUTO before the numeric range.
                    ' Value 0 is shown with the OFF text instead of "0". Example: Min 0 and Max 2
                    ' give "", AUTO, OFF, "1", "2", so value i sits at index i - Min + 2.
                    .Items.Add(rm.getString("AUTO_F"))
                    For i = g_PgmData3.HedDBInf.lngDehuMin To g_PgmData3.HedDBInf.lngDehuMax
                        If i = 0 Then
                            .Items.Add(rm.getString("OFF_F"))  'Offのとき
                        Else
                            .Items.Add(Trim(Str(i)))
                        End If
                    Next
                End With
                With cmb_SubHu(Loop_Z)
                    .Items.Clear()
                    .Items.Add("")
                    .Items.Add(rm.getString("AUTO_F"))
                    ' Sub-humidify lists use the same layout as dehumidify: a blank entry, AUTO,
                    ' then the range, with 0 shown as OFF.
                    For i = g_PgmData3.HedDBInf.lngSubHuMin To g_PgmData3.HedDBInf.lngSubHuMax
                        If i = 0 Then
                            .Items.Add(rm.getString("OFF_F"))  'Offのとき
                        Else
                            .Items.Add(Trim(Str(i)))
                        End If

                    Next
                End With
            Next

            ' For a visible load, g_PrgInit.SaveInit runs and then InitSet(True) runs. Both happen
            ' before any control is filled from the file's data.
            If blnVisible Then
                Dim strTestFile As String = ""
                g_PrgInit.SaveInit(strTestFile)
            End If

            If blnVisible Then
                Call InitSet(True)
            End If

            'PGMデータ表示
            With g_PgmData3
                ' BleLoadChanged stays True while the display values are written below. It is
                ' cleared once the With block ends.
                BleLoadChanged = True
                txt_PrgName.Text = .DataIdxInf.strPgmName.Trim()        'ﾌﾟﾛｸﾞﾗﾑ名
                txt_PrgNo.Text = .DataIdxInf.lngPgmNo.ToString          'ﾌﾟﾛｸﾞﾗﾑ番号
                txt_PrgMemo.Text = .DataIdxInf.strMemo.Trim()           'ﾒﾓ

                ' Both number pickers are disabled first. Only exit code 4 re-enables NUD_ConNo,
                ' and only code 256 re-enables NUD_PGMNo.
                NUD_PGMNo.Enabled = False                                'ﾌﾟﾛｸﾞﾗﾑ番号、構成品番号の変更が出来る場合はTrueにする
                NUD_ConNo.Enabled = False

                ' The stored exit code maps to a combo index: 1 to 0, 2 to 1, 4 to 2, 256 to 3,
                ' 8388608 to 4, and 8 to 6. Index 5 is never chosen by this mapping.
                Select Case .DataIdxInf.lngExit                         '終了処理
                    Case 1
                        cmb_Exit_Syori.SelectedIndex = 0
                    Case 2
                        cmb_Exit_Syori.SelectedIndex = 1
                    Case 4
                        cmb_Exit_Syori.SelectedIndex = 2
                        NUD_ConNo.Enabled = True                         '構成品番号が変更出来るときTrue
                    Case 8
                        cmb_Exit_Syori.SelectedIndex = 6
                    Case 256
                        cmb_Exit_Syori.SelectedIndex = 3
                        NUD_PGMNo.Enabled = True                         'プログラム番号が変更出来るときTrue
                    Case 8388608
                        ' Index 4 is used only when the combo has more than four items. Otherwise
                        ' the last item is selected; for example, a four-item list gets index 3.
                        If cmb_Exit_Syori.Items.Count > 4 Then
                            cmb_Exit_Syori.SelectedIndex = 4
                        Else
                            cmb_Exit_Syori.SelectedIndex = cmb_Exit_Syori.Items.Count - 1
                        End If
                    Case Else
                        ' An unknown code selects item 0 and rewrites lngExit to 1 in the loaded
                        ' data. The baseline copy is taken later, so it already holds this
                        ' corrected value.
                        cmb_Exit_Syori.SelectedIndex = 0
                        'あり得ない状態なので，強制的に１．停止に直す
                        .DataIdxInf.lngExit = 1
                End Select
                'プログラム番号
                NUD_PGMNo.Value = .DataIdxInf.lngExit_PGNo
                'モータ構成品番号
                NUD_ConNo.Value = .DataIdxInf.lngExit_ConNo

                ' The count setting is used directly as a combo index. Any nonzero setting
                ' disables the count, from and to boxes; those boxes still receive their stored
                ' values below.
                cmb_Count1.SelectedIndex = .DataIdxInf.Count(0).lngCountSet 'カウント設定1
                If (cmb_Count1.SelectedIndex <> 0) Then
                    NUD_Count1.Enabled = False
                    NUD_Count1F.Enabled = False
                    NUD_Count1T.Enabled = False
                Else
                    NUD_Count1.Enabled = True
                    NUD_Count1F.Enabled = True
                    NUD_Count1T.Enabled = True
                End If
                ' Count values are assigned without the range check used for the start and warning
                ' values. A NumericUpDown value outside Minimum and Maximum throws, which lands in
                ' the Catch block.
                NUD_Count1.Value = .DataIdxInf.Count(0).lngCount            'カウント値1
                NUD_Count1F.Value = .DataIdxInf.Count(0).lngFrom            'カウントF
                NUD_Count1T.Value = .DataIdxInf.Count(0).lngTo              'カウントT
                cmb_Count2.SelectedIndex = .DataIdxInf.Count(1).lngCountSet 'カウント設定2
                If (cmb_Count2.SelectedIndex <> 0) Then
                    NUD_Count2.Enabled = False
                    NUD_Count2F.Enabled = False
                    NUD_Count2T.Enabled = False
                Else
                    NUD_Count2.Enabled = True
                    NUD_Count2F.Enabled = True
                    NUD_Count2T.Enabled = True
                End If
                NUD_Count2.Value = .DataIdxInf.Count(1).lngCount            'カウント値2
                'カウントF
                NUD_Count2F.Value = .DataIdxInf.Count(1).lngFrom
                'カウントT
                NUD_Count2T.Value = .DataIdxInf.Count(1).lngTo

                ' Stored temperature, humidity and pressure readings are divided by 1000. The
                ' result passes through GetRoundDownVal with the header's decimal count, is
                ' formatted with the header's format string, and is parsed back with Val. Example:
                ' a raw 25678 becomes 25.678 before those two steps.
                Dim ss As Single


                '開始
                '開始設定温度
                ss = Val(Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngStart(OnKnd.Temp) / 1000, g_PgmData3.HedDBInf.lngTempFormat), g_PgmData3.HedDBInf.strTempFormat))
                ' A value is written only when it lies inside the control's Minimum and Maximum.
                ' Otherwise the control keeps its previous value and no message appears. Text is
                ' set as well, so the shown text matches the new Value.
                If NUD_StartTemp.Maximum >= ss And NUD_StartTemp.Minimum <= ss Then
                    NUD_StartTemp.Value = ss
                    NUD_StartTemp.Text = ss.ToString
                End If
                '開始設定湿度
                If g_PrgInit.PrgInit.lngHumi = 1 Then                '湿度あり
                    '変換処理
                    ss = Val(Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngStart(OnKnd.Humi) / 1000, g_PgmData3.HedDBInf.lngHumiFormat), g_PgmData3.HedDBInf.strHumiFormat))
                    If NUD_StartHumi.Maximum >= ss And NUD_StartHumi.Minimum <= ss Then
                        NUD_StartHumi.Value = ss
                        NUD_StartHumi.Text = ss.ToString
                    End If
                End If

                ' The special-key settings are used as combo indexes without a range check.
                cmb_StartTemp.SelectedIndex = .DataIdxInf.lngStartInfTemp   '開始特殊キー温度

                If g_PrgInit.PrgInit.lngHumi = 1 Then                '湿度あり
                    cmb_StartHumi.SelectedIndex = .DataIdxInf.lngStartInfHumi   '開始特殊キー湿度
                Else
                    ' Without humidity, index -1 leaves the humidity special-key combo with no
                    ' selection.
                    cmb_StartHumi.SelectedIndex = -1
                End If

                ' Pressure support controls the start pressure and also whether the graph pressure
                ' bounds are shown. It also sets where cmd_GOK sits: gc_intGOKLeft_Press or
                ' gc_intGOKLeft_Humi.
                If (g_PrgInit.PrgInit.lngPress = 1) Then             '圧力使用
                    ss = CSng(Val(Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngStart(OnKnd.Press) / 1000, g_PgmData3.HedDBInf.lngPressFormat), g_PgmData3.HedDBInf.strPressFormat)))
                    If NUD_StartPress.Maximum >= ss And NUD_StartPress.Minimum <= ss Then
                        NUD_StartPress.Value = ss
                        NUD_StartPress.Text = ss.ToString
                    End If
                    '開始特殊キー圧力
                    cmb_StartPress.SelectedIndex = .DataIdxInf.lngStartInfPress '開始特殊キー設定圧力

                    '2019/02/01 Add Start 【圧電】
                    NUD_GPressMax.Visible = True
                    NUD_GPressMin.Visible = True
                    Lab_GPress.Visible = True
                    Lab_GPress_Kara.Visible = True
                    cmd_GOK.Left = gc_intGOKLeft_Press
                    ' IsNumeric skips a graph bound string that is not a number and leaves that
                    ' control unchanged. A numeric string is assigned with no range check against
                    ' the control.
                    If IsNumeric(.str_GPressMax) Then
                        NUD_GPressMax.Value = .str_GPressMax  'グラフ圧力上限
                    End If
                    If IsNumeric(.str_GPressMin) Then
                        NUD_GPressMin.Value = .str_GPressMin  'グラフ圧力下限
                    End If
                    '2019/02/01 Add End 【圧電】
                Else
                    ' Without pressure, the pressure special-key selection is cleared and the
                    ' graph pressure controls are hidden.
                    cmb_StartPress.SelectedIndex = -1

                    '2019/02/01 Add Start 【圧電】
                    NUD_GPressMax.Visible = False
                    NUD_GPressMin.Visible = False
                    Lab_GPress.Visible = False
                    Lab_GPress_Kara.Visible = False
                    cmd_GOK.Left = gc_intGOKLeft_Humi

                    '2019/02/01 Add End 【圧電】
                End If

                'ワーニングMAXチェック
                If (g_PgmData3.HedDBInf.blnWarnMax(OnKnd.Temp) = True) Then
                    ' Each temperature warning limit is loaded only when its header flag is True.
                    ' The same divide, format and range check is used as for the start values.
                    ss = CSng(Val(Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngWarnMax(OnKnd.Temp) / 1000, g_PgmData3.HedDBInf.lngTempFormat), g_PgmData3.HedDBInf.strTempFormat)))
                    If NUD_WarnTempMax.Maximum >= ss And NUD_WarnTempMax.Minimum <= ss Then
                        NUD_WarnTempMax.Value = ss
                        NUD_WarnTempMax.Text = ss.ToString
                    End If
                End If
                'ワーニングMINチェック
                If (g_PgmData3.HedDBInf.blnWarnMin(OnKnd.Temp) = True) Then
                    ss = CSng(Val(Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngWarnMin(OnKnd.Temp) / 1000, g_PgmData3.HedDBInf.lngTempFormat), g_PgmData3.HedDBInf.strTempFormat)))
                    If NUD_WarnTempMin.Maximum >= ss And NUD_WarnTempMin.Minimum <= ss Then
                        NUD_WarnTempMin.Value = ss
                        NUD_WarnTempMin.Text = ss.ToString
                    End If
                End If
                'ワーニング偏差MAXチェック
                If (g_PgmData3.HedDBInf.blnWarnDevMax(OnKnd.Temp) = True) Then
                    ss = CSng(Val(Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngWarnDevMax(OnKnd.Temp) / 1000, g_PgmData3.HedDBInf.lngTempFormat), g_PgmData3.HedDBInf.strTempFormat)))
                    If NUD_WarnDevTempMax.Maximum >= ss And NUD_WarnDevTempMax.Minimum <= ss Then
                        NUD_WarnDevTempMax.Value = ss
                        NUD_WarnDevTempMax.Text = ss.ToString
                    End If
                End If
                'ワーニング偏差MINチェック
                If (g_PgmData3.HedDBInf.blnWarnDevMin(OnKnd.Temp) = True) Then
                    ss = CSng(Val(Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngWarnDevMin(OnKnd.Temp) / 1000, g_PgmData3.HedDBInf.lngTempFormat), g_PgmData3.HedDBInf.strTempFormat)))
                    If NUD_WarnDevTempMin.Maximum >= ss And NUD_WarnDevTempMin.Minimum <= ss Then
                        NUD_WarnDevTempMin.Value = ss
                        NUD_WarnDevTempMin.Text = ss.ToString
                    End If
                End If
                ' Humidity warning limits are filled only when lngHumi is 1. Otherwise those
                ' controls keep whatever they held before.
                If g_PrgInit.PrgInit.lngHumi = 1 Then                '湿度あり
                    'ワーニングMAXチェック
                    If (g_PgmData3.HedDBInf.blnWarnMax(OnKnd.Humi) = True) Then
                        ss = CSng(Val(Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngWarnMax(OnKnd.Humi) / 1000, g_PgmData3.HedDBInf.lngHumiFormat), g_PgmData3.HedDBInf.strHumiFormat)))
                        If NUD_WarnHumiMax.Maximum >= ss And NUD_WarnHumiMax.Minimum <= ss Then
                            NUD_WarnHumiMax.Value = ss
                            NUD_WarnHumiMax.Text = ss.ToString
                        End If
                    End If
                    'ワーニングMINチェック
                    If (g_PgmData3.HedDBInf.blnWarnMin(OnKnd.Humi) = True) Then
                        ss = CSng(Val(Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngWarnMin(OnKnd.Humi) / 1000, g_PgmData3.HedDBInf.lngHumiFormat), g_PgmData3.HedDBInf.strHumiFormat)))
                        If NUD_WarnHumiMin.Maximum >= ss And NUD_WarnHumiMin.Minimum <= ss Then
                            NUD_WarnHumiMin.Value = ss
                            NUD_WarnHumiMin.Text = ss.ToString
                        End If
                    End If
                    'ワーニング偏差MAXチェック
                    If (g_PgmData3.HedDBInf.blnWarnDevMax(OnKnd.Humi) = True) Then
                        ss = CSng(Val(Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngWarnDevMax(OnKnd.Humi) / 1000, g_PgmData3.HedDBInf.lngHumiFormat), g_PgmData3.HedDBInf.strHumiFormat)))
                        If NUD_WarnDevHumiMax.Maximum >= ss And NUD_WarnDevHumiMax.Minimum <= ss Then
                            NUD_WarnDevHumiMax.Value = ss
                            NUD_WarnDevHumiMax.Text = ss.ToString
                        End If
                    End If
                    'ワーニング偏差MINチェック
                    If (g_PgmData3.HedDBInf.blnWarnDevMin(OnKnd.Humi) = True) Then
                        ss = CSng(Val(Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngWarnDevMin(OnKnd.Humi) / 1000, g_PgmData3.HedDBInf.lngHumiFormat), g_PgmData3.HedDBInf.strHumiFormat)))
                        If NUD_WarnDevHumiMin.Maximum >= ss And NUD_WarnDevHumiMin.Minimum <= ss Then
                            NUD_WarnDevHumiMin.Value = ss
                            NUD_WarnDevHumiMin.Text = ss.ToString
                        End If
                    End If
                End If
                ' Pressure warning limits are filled only when lngPress is 1, and each one also
                ' needs its own header flag.
                If (g_PrgInit.PrgInit.lngPress = 1) Then             '圧力使用
                    'ワーニングMAXチェック
                    If (g_PgmData3.HedDBInf.blnWarnMax(OnKnd.Press) = True) Then
                        ss = CSng(Val(Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngWarnMax(OnKnd.Press) / 1000, g_PgmData3.HedDBInf.lngPressFormat), g_PgmData3.HedDBInf.strPressFormat)))
                        If NUD_WarnPressMax.Maximum >= ss And NUD_WarnPressMax.Minimum <= ss Then
                            NUD_WarnPressMax.Value = ss
                            NUD_WarnPressMax.Text = ss.ToString
                        End If
                    End If
                    'ワーニングMINチェック
                    If (g_PgmData3.HedDBInf.blnWarnMin(OnKnd.Press) = True) Then
                        ss = CSng(Val(Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngWarnMin(OnKnd.Press) / 1000, g_PgmData3.HedDBInf.lngPressFormat), g_PgmData3.HedDBInf.strPressFormat)))
                        If NUD_WarnPressMin.Maximum >= ss And NUD_WarnPressMin.Minimum <= ss Then
                            NUD_WarnPressMin.Value = ss
                            NUD_WarnPressMin.Text = ss.ToString
                        End If
                    End If
                    'ワーニング偏差MAXチェック
                    If (g_PgmData3.HedDBInf.blnWarnDevMax(OnKnd.Press) = True) Then
                        ss = CSng(Val(Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngWarnDevMax(OnKnd.Press) / 1000, g_PgmData3.HedDBInf.lngPressFormat), g_PgmData3.HedDBInf.strPressFormat)))
                        If NUD_WarnDevPressMax.Maximum >= ss And NUD_WarnDevPressMax.Minimum <= ss Then
                            NUD_WarnDevPressMax.Value = ss
                            NUD_WarnDevPressMax.Text = ss.ToString
                        End If
                    End If
                    'ワーニング偏差MINチェック
                    If (g_PgmData3.HedDBInf.blnWarnDevMin(OnKnd.Press) = True) Then
                        ss = CSng(Val(Format(GetRoundDownVal(g_PgmData3.DataIdxInf.lngWarnDevMin(OnKnd.Press) / 1000, g_PgmData3.HedDBInf.lngPressFormat), g_PgmData3.HedDBInf.strPressFormat)))
                        If NUD_WarnDevPressMin.Maximum >= ss And NUD_WarnDevPressMin.Minimum <= ss Then
                            NUD_WarnDevPressMin.Value = ss
                            NUD_WarnDevPressMin.Text = ss.ToString
                        End If
                    End If
                End If

                'グラフ温度上限
                If IsNumeric(.str_GTempMax) Then
                    ' The graph temperature bounds are read as stored strings, not as values
                    ' scaled by 1000. They use the same IsNumeric guard as the pressure bounds.
                    NUD_GTempMax.Value = .str_GTempMax
                End If

                'グラフ温度下限
                If IsNumeric(.str_GTempMin) Then
                    NUD_GTempMin.Value = .str_GTempMin
                End If

            End With


            ' Clearing the flag here marks the end of the loading phase.
            BleLoadChanged = False
            ' The extension test ignores case. "A.PGM" and "a.pgm" both get the EDIT_TI title,
            ' while any other extension, or none, gets EDIT_TI_X.
            If System.IO.Path.GetExtension(g_PgmData3.strPgmNameFull).ToLower() <> (".pgm").ToLower Then
                Me.Text = rm.getString("EDIT_TI_X") & " - " & IO.Path.GetFileName(g_PgmData3.strPgmNameFull).Trim
            Else
                Me.Text = rm.getString("EDIT_TI") & " - " & IO.Path.GetFileName(g_PgmData3.strPgmNameFull).Trim
            End If
            '開始設定温度
            NUD_StartTemp.DecimalPlaces = g_PgmData3.HedDBInf.lngTempFormat
            'ワーニングMAX温度，MIN
            NUD_WarnTempMax.DecimalPlaces = g_PgmData3.HedDBInf.lngTempFormat
            ' Decimal places come from the same header counts used to format the loaded values.
            ' They are set after the values are written, and the humidity and pressure boxes get
            ' them even when those features are off.
            NUD_WarnTempMin.DecimalPlaces = g_PgmData3.HedDBInf.lngTempFormat
            'ワーニング偏差MAX温度，MIN
            NUD_WarnDevTempMax.DecimalPlaces = g_PgmData3.HedDBInf.lngTempFormat
            NUD_WarnDevTempMin.DecimalPlaces = g_PgmData3.HedDBInf.lngTempFormat
            'グラフ温度上限・下限
            NUD_GTempMin.DecimalPlaces = g_PgmData3.HedDBInf.lngTempFormat
            NUD_GTempMax.DecimalPlaces = g_PgmData3.HedDBInf.lngTempFormat

            '開始設定湿度
            NUD_StartHumi.DecimalPlaces = g_PgmData3.HedDBInf.lngHumiFormat
            'ワーニングMAX湿度，MIN
            NUD_WarnHumiMax.DecimalPlaces = g_PgmData3.HedDBInf.lngHumiFormat
            NUD_WarnHumiMin.DecimalPlaces = g_PgmData3.HedDBInf.lngHumiFormat
            'ワーニング偏差MAX湿度，MIN
            NUD_WarnDevHumiMax.DecimalPlaces = g_PgmData3.HedDBInf.lngHumiFormat
            NUD_WarnDevHumiMin.DecimalPlaces = g_PgmData3.HedDBInf.lngHumiFormat

            '開始設定圧力
            NUD_StartPress.DecimalPlaces = g_PgmData3.HedDBInf.lngPressFormat
            'ワーニングMAX圧力，MIN
            NUD_WarnPressMax.DecimalPlaces = g_PgmData3.HedDBInf.lngPressFormat
            NUD_WarnPressMin.DecimalPlaces = g_PgmData3.HedDBInf.lngPressFormat
            'ワーニング偏差MAX圧力，MIN
            NUD_WarnDevPressMax.DecimalPlaces = g_PgmData3.HedDBInf.lngPressFormat
            NUD_WarnDevPressMin.DecimalPlaces = g_PgmData3.HedDBInf.lngPressFormat

            ' The graph pressure bounds use the pressure decimal count, like the other pressure
            ' boxes.
            NUD_GPressMin.DecimalPlaces = g_PgmData3.HedDBInf.lngPressFormat
            NUD_GPressMax.DecimalPlaces = g_PgmData3.HedDBInf.lngPressFormat

            ' ↓【処理速度向上対応】---------------------------------------------------
            'ListMove有効
            ListMoveCancel = False
            ' ListMove is re-enabled before the scroll bar is reset to 1. An explicit ListMove
            ' call redraws the list only for a visible load.
            VSB_List.Value = 1
            ' ↑【処理速度向上対応】---------------------------------------------------

            If blnVisible Then
                Call ListMove(VSB_List.Value)
            End If
            'データ比較用変数にバックアップ
            g_PgmData3Old = g_PgmData3
            ' The baseline copy is taken only after all display work is done, then
            ' SetBleChagePrg(False) runs. Any edit that changes g_PgmData3 after this point can
            ' then be compared against g_PgmData3Old.
            Call SetBleChagePrg(False)
            Me.Cursor = System.Windows.Forms.Cursors.Default
            ' Only this line returns True, so callers get True only after the whole display and
            ' the baseline copy are finished.
            Load_PRGDATA = True
        Catch ex As Exception
            ' Any exception shows its stack trace and message in a box, and the function returns
            ' False. The copy into g_PgmData3Old is skipped on this path.
            MessageBox.Show(ex.StackTrace & ":" & ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Finally runs on every path, including the early exits after read errors. So
            ' ListMoveCancel and the cursor are always restored.
            ListMoveCancel = False
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Function

End Class
End Namespace
