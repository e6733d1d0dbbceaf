' Saves the program being edited in g_PgmData2, either over its current file or to a file the user
' picks in a save dialog. Both paths focus the name box, run SaveCheck, ask for confirmation when
' lngPrgDataType is 1, copy the form's settings into g_PgmData2.DataIdxInf as thousandths, and
' then call SaveProgramV. A successful save clears BleChagePrg. The save-as path also stores the
' chosen folder in g_PrgInit, and it restores the previous file path when the save fails or the
' target is JSON. cmd_Save_Click picks between the two paths by whether the overwrite menu item is
' enabled.
Imports System.IO
Namespace EditCustom
Partial Public Class FrmEditCustom
    Inherits System.Windows.Forms.Form

    'SC-1000_名称設定機能追加 -S----
    'SC-1000_名称設定機能追加 -E----

    '--------------------------------------------------------------------------------
    '　機能：上書き保存

    '　　戻値：無し

    '　備考：SC-1000_名称設定機能追加
    '--------------------------------------------------------------------------------
    Private Sub tsmFile_Update_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmFile_Update.Click

        ' The wait cursor is set before the Try and reset after End Try, so an exception reported
        ' by the Catch still ends with the default cursor.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Try
            ' Moving focus off the control being edited lets a NumericUpDown commit text typed
            ' into it before its Value is read below.
            txt_PrgName.Focus()

            '入力チェック
            If SaveCheck() = False Then
                ' A failed input check leaves g_PgmData2 untouched, because no field is copied
                ' before this point.
                Exit Sub
            End If
            '初期データ込みの場合
            If g_PrgInit.PrgInit.lngPrgDataType = 1 Then
                ' For data type 1 the user must press OK to go on. Cancel is the default button,
                ' so pressing Enter abandons the save.
                If MessageBox.Show(rm.getString("T_SET_PROFILE"), rm.getString("TAITL"), MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = MsgBoxResult.Cancel Then
                    Exit Sub
                End If
            End If
            'プログラム情報保持
            g_PgmData2.DataIdxInf.strPgmName = txt_PrgName.Text.Trim

            '異常時処理
            If Me.cmb_Exit_Syori.SelectedIndex = 3 Then
                ' Index 3 records the program number and always resets the step to 1, and index 2
                ' records only the connection number. Any other selection leaves all three exit
                ' fields as they were.
                g_PgmData2.DataIdxInf.lngExit_PGNo = NUD_PGMNo.Value
                g_PgmData2.DataIdxInf.lngExit_PGStep = 1
            ElseIf Me.cmb_Exit_Syori.SelectedIndex = 2 Then
                g_PgmData2.DataIdxInf.lngExit_ConNo = NUD_ConNo.Value
            End If

            'スタート時　温度
            If Me.cmb_StartTemp.SelectedIndex = 2 Then
                ' A start value is written only when its combo is at index 2, scaled by 1000, so
                ' 25.5 becomes 25000+500 = 25500. The channel slots are 0 for temperature, 1 for
                ' humidity, 2 for wall temperature and 6 for pressure.
                g_PgmData2.DataIdxInf.lngStart(0) = (NUD_StartTemp.Value * 1000)
            End If

            '湿度
            If Me.cmb_StartHumi.SelectedIndex = 2 AndAlso g_PrgInit.PrgInit.lngHumi = 1 Then
                ' Humidity, pressure and wall temperature also need their PrgInit option flag to
                ' be 1. With the option off, the stored start value is kept even if the combo says
                ' otherwise.
                g_PgmData2.DataIdxInf.lngStart(1) = (NUD_StartHumi.Value * 1000)
            End If

            '気圧
            If Me.cmb_StartPress.SelectedIndex = 2 AndAlso g_PrgInit.PrgInit.lngPress = 1 Then
                g_PgmData2.DataIdxInf.lngStart(6) = (NUD_StartPress.Value * 1000)
            End If

            '壁面温度
            If Me.cmb_StartWallTemp.SelectedIndex = 2 AndAlso g_PrgInit.PrgInit.lngWallTemp = 1 Then
                g_PgmData2.DataIdxInf.lngStart(2) = NUD_StartWallTemp.Value * 1000
            End If

            ' Alarm limits are copied only when the data type is not 1. Each limit is copied only
            ' if its control is enabled, so a disabled limit keeps whatever value DataIdxInf
            ' already holds.
            If g_PrgInit.PrgInit.lngPrgDataType <> 1 Then
                '　異常値温度上限設定
                If NUD_WarnTempMax.Enabled Then
                    ' Convert.ToInt64 on the Decimal product rounds to the nearest integer, so
                    ' -5.0 becomes -5000. The same four arrays, lngWarnMax, lngWarnMin,
                    ' lngWarnDevMax and lngWarnDevMin, use the channel slots of lngStart.
                    g_PgmData2.DataIdxInf.lngWarnMax(0) = Convert.ToInt64(NUD_WarnTempMax.Value * 1000)
                End If
                '　異常値温度下限設定
                If NUD_WarnTempMin.Enabled Then
                    g_PgmData2.DataIdxInf.lngWarnMin(0) = Convert.ToInt64(NUD_WarnTempMin.Value * 1000)
                End If

                '　異常値温度偏差上限設定
                If NUD_WarnDevTempMax.Enabled Then
                    g_PgmData2.DataIdxInf.lngWarnDevMax(0) = Convert.ToInt64(NUD_WarnDevTempMax.Value * 1000)
                End If
                '　異常値温度偏差下限設定
                If NUD_WarnDevTempMin.Enabled Then
                    g_PgmData2.DataIdxInf.lngWarnDevMin(0) = Convert.ToInt64(NUD_WarnDevTempMin.Value * 1000)
                End If

                '　異常値湿度上限設定
                If NUD_WarnHumiMax.Enabled Then
                    g_PgmData2.DataIdxInf.lngWarnMax(1) = Convert.ToInt64(NUD_WarnHumiMax.Value * 1000)
                End If
                '　異常値湿度下限設定
                If NUD_WarnHumiMin.Enabled Then
                    g_PgmData2.DataIdxInf.lngWarnMin(1) = Convert.ToInt64(NUD_WarnHumiMin.Value * 1000)
                End If

                '　異常値湿度偏差上限設定
                If NUD_WarnDevHumiMax.Enabled Then
                    g_PgmData2.DataIdxInf.lngWarnDevMax(1) = Convert.ToInt64(NUD_WarnDevHumiMax.Value * 1000)
                End If
                '　異常値湿度偏差下限設定
                If NUD_WarnDevHumiMin.Enabled Then
                    g_PgmData2.DataIdxInf.lngWarnDevMin(1) = Convert.ToInt64(NUD_WarnDevHumiMin.Value * 1000)
                End If

                '　異常値気圧上限設定
                If NUD_WarnPressMax.Enabled Then
                    g_PgmData2.DataIdxInf.lngWarnMax(6) = Convert.ToInt64(NUD_WarnPressMax.Value * 1000)
                End If
                '　異常値気圧下限設定
                If NUD_WarnPressMin.Enabled Then
                    g_PgmData2.DataIdxInf.lngWarnMin(6) = Convert.ToInt64(NUD_WarnPressMin.Value * 1000)
                End If

                '　異常値気圧偏差上限設定
                If NUD_WarnDevPressMax.Enabled Then
                    g_PgmData2.DataIdxInf.lngWarnDevMax(6) = Convert.ToInt64(NUD_WarnDevPressMax.Value * 1000)
                End If
                '　異常値気圧偏差下限設定
                If NUD_WarnDevPressMin.Enabled Then
                    g_PgmData2.DataIdxInf.lngWarnDevMin(6) = Convert.ToInt64(NUD_WarnDevPressMin.Value * 1000)
                End If

                '　異常値壁面温度上限設定
                If NUD_WarnWallTempMax.Enabled Then
                    g_PgmData2.DataIdxInf.lngWarnMax(2) = Convert.ToInt64(NUD_WarnWallTempMax.Value * 1000)
                End If
                '　異常値壁面温度下限設定
                If NUD_WarnWallTempMin.Enabled Then
                    g_PgmData2.DataIdxInf.lngWarnMin(2) = Convert.ToInt64(NUD_WarnWallTempMin.Value * 1000)
                End If

                '　異常値壁面温度偏差上限設定
                If NUD_WarnDevWallTempMax.Enabled Then
                    g_PgmData2.DataIdxInf.lngWarnDevMax(2) = Convert.ToInt64(NUD_WarnDevWallTempMax.Value * 1000)
                End If
                '　異常値壁面温度偏差下限設定
                If NUD_WarnDevWallTempMin.Enabled Then
                    g_PgmData2.DataIdxInf.lngWarnDevMin(2) = Convert.ToInt64(NUD_WarnDevWallTempMin.Value * 1000)
                End If
            End If
            'DB保存
            If SaveProgramV(g_PgmData2) Then
                BleChagePrg = False
            End If

        Catch ex As Exception
            ' Any exception in the steps above is shown to the user instead of being raised, and
            ' the fields already copied into g_PgmData2 stay as written.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    '--------------------------------------------------------------------------------
    '　機能：名前を付けて保存

    '　　戻値：無し

    '　備考：SC-1000_名称設定機能追加
    '--------------------------------------------------------------------------------
    Private Sub tsmFile_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmFile_Save.Click
        Try
            Dim strInitPath As String
            Dim strTmp As String
            ' The dialog folder falls back in order: the folder remembered in PrgInit, then
            ' g_AppPath\DATA, then g_AppPath itself.
            strInitPath = g_PrgInit.PrgInit.strFileDialogDir
            txt_PrgName.Focus()

            If Not System.IO.Directory.Exists(strInitPath) Then
                If System.IO.Directory.Exists(g_AppPath & "\" & "DATA") Then
                    strInitPath = g_AppPath & "\" & "DATA"
                Else
                    strInitPath = g_AppPath
                End If
            End If

            '入力チェック
            If SaveCheck() = False Then
                Exit Sub
            End If

            '初期データ込みの場合
            If g_PrgInit.PrgInit.lngPrgDataType = 1 Then
                If MessageBox.Show(rm.getString("T_SET_PROFILE"), rm.getString("TAITL"), MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = MsgBoxResult.Cancel Then
                    Exit Sub
                End If
            End If

            '保存データ表示
            If g_PgmData2.strPgmNameFull = "" Then
                ' With no current file, the folder path stands in. GetFileNameWithoutExtension
                ' then suggests its last segment, so C:\App\DATA proposes DATA as the file name.
                strTmp = strInitPath
            Else
                strTmp = g_PgmData2.strPgmNameFull
            End If

            With SaveFileDialog
                .InitialDirectory = strInitPath
                .Title = rm.getString("SAVEFILE") 'データの保存先を指定してください。
                .AddExtension = True
                .DefaultExt = ".pgm"
                .FileName = System.IO.Path.GetFileNameWithoutExtension(strTmp.Trim)
                .FilterIndex = 1
                ' The filter depends on the running assembly's name. For P-Inspector only .pgmx is
                ' offered, and any other name offers .pgm and .json.
                If asm.GetName.Name.ToString = "P-Inspector" Then
                    .Filter = rm.getString("PGFILE_X") & "(*.pgmx)|*.pgmx" 'コマンドファイル
                Else
                    .Filter = rm.getString("PGFILE") & "(*.pgm)|*.pgm|" & rm.getString("JSONFILE") & "(*.json)|*.json" 'コマンドファイル
                End If
                .CheckFileExists = False    'ファイルが存在しない時に警告メッセージを表示するか
                '既存のファイルへの上書きで警告メッセージを表示するか
                .CreatePrompt = False
                ' Choosing an existing file asks before replacing it. A new name is accepted
                ' without a prompt because CreatePrompt is off.
                .OverwritePrompt = True
            End With

            ' Cancelling the dialog returns before anything in g_PgmData2 or PrgInit changes.
            If (SaveFileDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK) Then
                Exit Sub
            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            '保存ファイル名保持
            Dim strCurrentFile As String = g_PgmData2.strPgmNameFull
            ' The previous path is kept in strCurrentFile so it can be put back when the save
            ' fails or the target is JSON.
            g_PgmData2.strPgmNameFull = SaveFileDialog.FileName.Trim
            'プログラム情報保持
            g_PgmData2.DataIdxInf.strPgmName = txt_PrgName.Text.Trim
            'ファイルダイアログの初期ディレクトリのセットと保存

            g_PrgInit.PrgInit.strFileDialogDir = IO.Path.GetDirectoryName(SaveFileDialog.FileName.Trim)
            ' The chosen folder is written to PrgInit and persisted before the program is saved,
            ' so it is remembered even if SaveProgramV fails.
            g_PrgInit.SaveInit_FileDialogInf("")

            '異常時処理
            If Me.cmb_Exit_Syori.SelectedIndex = 3 Then
                g_PgmData2.DataIdxInf.lngExit_PGNo = NUD_PGMNo.Value
                g_PgmData2.DataIdxInf.lngExit_PGStep = 1
            ElseIf Me.cmb_Exit_Syori.SelectedIndex = 2 Then
                g_PgmData2.DataIdxInf.lngExit_ConNo = NUD_ConNo.Value
            End If

            'スタート時　温度
            If Me.cmb_StartTemp.SelectedIndex = 2 Then
                g_PgmData2.DataIdxInf.lngStart(0) = (NUD_StartTemp.Value * 1000)
            End If

            '湿度
            If Me.cmb_StartHumi.SelectedIndex = 2 AndAlso g_PrgInit.PrgInit.lngHumi = 1 Then
                g_PgmData2.DataIdxInf.lngStart(1) = (NUD_StartHumi.Value * 1000)
            End If

            '気圧
            If Me.cmb_StartPress.SelectedIndex = 2 AndAlso g_PrgInit.PrgInit.lngPress = 1 Then
                g_PgmData2.DataIdxInf.lngStart(6) = (NUD_StartPress.Value * 1000)
            End If

            '壁面温度
            If Me.cmb_StartWallTemp.SelectedIndex = 2 AndAlso g_PrgInit.PrgInit.lngWallTemp = 1 Then
                g_PgmData2.DataIdxInf.lngStart(2) = NUD_StartWallTemp.Value * 1000
            End If

            '　異常値温度上限設定
            If NUD_WarnTempMax.Enabled Then
                g_PgmData2.DataIdxInf.lngWarnMax(0) = Convert.ToInt64(NUD_WarnTempMax.Value * 1000)
            End If
            '　異常値温度下限設定
            If NUD_WarnTempMin.Enabled Then
                g_PgmData2.DataIdxInf.lngWarnMin(0) = Convert.ToInt64(NUD_WarnTempMin.Value * 1000)
            End If

            '　異常値温度偏差上限設定
            If NUD_WarnDevTempMax.Enabled Then
                g_PgmData2.DataIdxInf.lngWarnDevMax(0) = Convert.ToInt64(NUD_WarnDevTempMax.Value * 1000)
            End If
            '　異常値温度偏差下限設定
            If NUD_WarnDevTempMin.Enabled Then
                g_PgmData2.DataIdxInf.lngWarnDevMin(0) = Convert.ToInt64(NUD_WarnDevTempMin.Value * 1000)
            End If

            '　異常値湿度上限設定
            If NUD_WarnHumiMax.Enabled Then
                g_PgmData2.DataIdxInf.lngWarnMax(1) = Convert.ToInt64(NUD_WarnHumiMax.Value * 1000)
            End If
            '　異常値湿度下限設定
            If NUD_WarnHumiMin.Enabled Then
                g_PgmData2.DataIdxInf.lngWarnMin(1) = Convert.ToInt64(NUD_WarnHumiMin.Value * 1000)
            End If

            '　異常値湿度偏差上限設定
            If NUD_WarnDevHumiMax.Enabled Then
                g_PgmData2.DataIdxInf.lngWarnDevMax(1) = Convert.ToInt64(NUD_WarnDevHumiMax.Value * 1000)
            End If
            '　異常値湿度偏差下限設定
            If NUD_WarnDevHumiMin.Enabled Then
                g_PgmData2.DataIdxInf.lngWarnDevMin(1) = Convert.ToInt64(NUD_WarnDevHumiMin.Value * 1000)
            End If

            '　異常値気圧上限設定
            If g_PgmData2.HedDBInf.blnWarnMax(6) Then
                g_PgmData2.DataIdxInf.lngWarnMax(6) = Convert.ToInt64(NUD_WarnPressMax.Value * 1000)
            End If
            '　異常値気圧下限設定
            If g_PgmData2.HedDBInf.blnWarnMin(6) Then
                g_PgmData2.DataIdxInf.lngWarnMin(6) = Convert.ToInt64(NUD_WarnPressMin.Value * 1000)
            End If

            '　異常値気圧偏差上限設定
            If g_PgmData2.HedDBInf.blnWarnDevMax(6) Then
                g_PgmData2.DataIdxInf.lngWarnDevMax(6) = Convert.ToInt64(NUD_WarnDevPressMax.Value * 1000)
            End If
            '　異常値気圧偏差下限設定
            If g_PgmData2.HedDBInf.blnWarnDevMin(6) Then
                g_PgmData2.DataIdxInf.lngWarnDevMin(6) = Convert.ToInt64(NUD_WarnDevPressMin.Value * 1000)
            End If

            '　異常値壁面温度上限設定
            If g_PgmData2.HedDBInf.blnWarnMax(2) Then
                g_PgmData2.DataIdxInf.lngWarnMax(2) = Convert.ToInt64(NUD_WarnWallTempMax.Value * 1000)
            End If
            '　異常値壁面温度下限設定
            If g_PgmData2.HedDBInf.blnWarnMin(2) Then
                g_PgmData2.DataIdxInf.lngWarnMin(2) = Convert.ToInt64(NUD_WarnWallTempMin.Value * 1000)
            End If

            '　異常値壁面温度偏差上限設定
            If g_PgmData2.HedDBInf.blnWarnDevMax(2) Then
                g_PgmData2.DataIdxInf.lngWarnDevMax(2) = Convert.ToInt64(NUD_WarnDevWallTempMax.Value * 1000)
            End If
            '　異常値壁面温度偏差下限設定
            If g_PgmData2.HedDBInf.blnWarnDevMin(2) Then
                g_PgmData2.DataIdxInf.lngWarnDevMin(2) = Convert.ToInt64(NUD_WarnDevWallTempMin.Value * 1000)
            End If

            'DB保存
            If SaveProgramV(g_PgmData2) Then
                '保存完了
                BleChagePrg = False
                ' The extension comparison ignores case, so data.JSON also takes this branch. The
                ' path reverts to the earlier file, so a later overwrite targets that file and not
                ' the JSON.
                If String.Compare(System.IO.Path.GetExtension(g_PgmData2.strPgmNameFull.Trim), ".json", True) = 0 Then
                    'JSONフォーマット保存時は再編集不可のため元のファイル名に戻す
                    tsmFileEnabled()
                    ' If there was no earlier file, strCurrentFile is empty again after this.
                    g_PgmData2.strPgmNameFull = strCurrentFile
                Else
                    'プログラム名
                    Me.txt_PrgName.Text = g_PgmData2.DataIdxInf.strPgmName
                    ' The name and number boxes are refilled from g_PgmData2 after the save, so
                    ' the form shows what was stored.
                    Me.txt_PrgNo.Text = g_PgmData2.DataIdxInf.lngPgmNo.ToString
                    tsmFileEnabled()

                    ' Any extension other than .pgm, for example .pgmx, gets the EDIT_TI_X
                    ' caption. Test.PGM lowercases to .pgm and gets EDIT_TI.
                    If System.IO.Path.GetExtension(g_PgmData2.strPgmNameFull).ToLower <> ".pgm".ToLower Then
                        Me.Text = rm.getString("EDIT_TI_X") & " - " & System.IO.Path.GetFileName(g_PgmData2.strPgmNameFull).Trim
                    Else
                        Me.Text = rm.getString("EDIT_TI") & " - " & System.IO.Path.GetFileName(g_PgmData2.strPgmNameFull).Trim
                    End If

                End If
            Else
                ' After a failed save the path reverts, but the dialog folder saved earlier in
                ' PrgInit stays changed.
                g_PgmData2.strPgmNameFull = strCurrentFile
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        ' This reset is reached after normal completion and after a caught exception.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    '--------------------------------------------------------------------------------
    '　機能：保存処理

    '　引数：なし
    '--------------------------------------------------------------------------------
    Private Sub cmd_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Save.Click
        ' The enabled state of the overwrite menu item decides the path: enabled means overwrite
        ' the current file, disabled means show the save-as dialog. The sender and event arguments
        ' are passed on unchanged.
        If tsmFile_Update.Enabled Then
            tsmFile_Update_Click(sender, e)
        Else
            tsmFile_Save_Click(sender, e)
        End If
    End Sub
End Class
End Namespace
