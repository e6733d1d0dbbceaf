' Saves the program being edited in g_PgmData1, either to its current file or under a name chosen
' in a save dialog, and the Save button routes to one or the other. Both save paths follow the
' same order. They move focus to the name box, validate with SaveCheck and ask for confirmation
' when lngPrgDataType is 1. They then copy the form's start and warning values into
' g_PgmData1.DataIdxInf, scaled by 1000, write the data with SaveProgramV and call
' SetBleChagePrg(False) only on success. Exceptions are shown in a message box rather than passed
' to the caller.
Imports System.IO
Imports P_Common

Partial Public Class FrmEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Overwrite save: writes g_PgmData1 to the file it already names, without showing a dialog.
    ''' </summary>
    Private Sub tsmFile_Update_Click(sender As System.Object, e As System.EventArgs) Handles tsmFile_Update.Click
        '上書き保存

        Cursor.Current = Cursors.WaitCursor

        Try
            ' Focus moves to the name box before any control value is read, so an edit still
            ' pending in another control (such as a NumericUpDown) is committed first.
            txt_PrgName.Focus()
            'データ確認
            If SaveCheck() = False Then
                Exit Sub
            End If
            '確認メッセージ
            If g_PrgInit.PrgInit.lngPrgDataType = 1 Then
                ' The confirmation is asked only for data type 1, and its default button is Cancel
                ' (Button2), so pressing Enter abandons the save.
                If MessageBox.Show(rm.getString("T_SET_PROFILE"), rm.getString("TAITL"), MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
            End If

            g_PgmData1.DataIdxInf.strPgmName = txt_PrgName.Text.Trim '名称

            ''スタート-----------------------
            If cmb_StartTemp.SelectedIndex = 2 Then
                ' Start values are copied only when the combo is at index 2; other choices leave
                ' the stored value untouched. Values are kept as thousandths, so 25.5 on the form
                ' is stored as 25500. Slot 0 is temperature, 1 humidity and 6 pressure.
                g_PgmData1.DataIdxInf.lngStart(0) = NUD_StartTemp.Value * 1000 '初期温度設定値
            End If
            If cmb_StartHumi.SelectedIndex = 2 AndAlso g_PrgInit.PrgInit.lngHumi = 1 Then
                ' Humidity and pressure slots are written only when that channel is enabled in
                ' PrgInit (lngHumi or lngPress equal to 1).
                g_PgmData1.DataIdxInf.lngStart(1) = NUD_StartHumi.Value * 1000 '初期湿度設定値
            End If
            If cmb_StartPress.SelectedIndex = 2 AndAlso g_PrgInit.PrgInit.lngPress = 1 Then
                g_PgmData1.DataIdxInf.lngStart(6) = NUD_StartPress.Value * 1000 '初期圧力設定値
            End If

            ''警告---------------------------
            If g_PrgInit.PrgInit.lngPrgDataType <> 1 Then
                '温度
                If g_PgmData1.HedDBInf.blnWarnMax(0) = True Then
                    ' Warning limits are copied only for data types other than 1, and each one
                    ' only if its enable flag in HedDBInf is set. A disabled limit keeps whatever
                    ' value DataIdxInf already held.
                    g_PgmData1.DataIdxInf.lngWarnMax(0) = NUD_WarnTempMax.Value * 1000
                End If
                If g_PgmData1.HedDBInf.blnWarnMin(0) = True Then
                    g_PgmData1.DataIdxInf.lngWarnMin(0) = NUD_WarnTempMin.Value * 1000
                End If
                If g_PgmData1.HedDBInf.blnWarnDevMax(0) = True Then
                    g_PgmData1.DataIdxInf.lngWarnDevMax(0) = NUD_WarnDevTempMax.Value * 1000
                End If
                If g_PgmData1.HedDBInf.blnWarnDevMin(0) = True Then
                    g_PgmData1.DataIdxInf.lngWarnDevMin(0) = NUD_WarnDevTempMin.Value * 1000
                End If
                '湿度
                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    ' Humidity limits use slot 1 and are skipped entirely when humidity is not
                    ' enabled.
                    If g_PgmData1.HedDBInf.blnWarnMax(1) = True Then
                        g_PgmData1.DataIdxInf.lngWarnMax(1) = NUD_WarnHumiMax.Value * 1000
                    End If
                    If g_PgmData1.HedDBInf.blnWarnMin(1) = True Then
                        g_PgmData1.DataIdxInf.lngWarnMin(1) = NUD_WarnHumiMin.Value * 1000
                    End If
                    If g_PgmData1.HedDBInf.blnWarnDevMax(1) = True Then
                        g_PgmData1.DataIdxInf.lngWarnDevMax(1) = NUD_WarnDevHumiMax.Value * 1000
                    End If
                    If g_PgmData1.HedDBInf.blnWarnDevMin(1) = True Then
                        g_PgmData1.DataIdxInf.lngWarnDevMin(1) = NUD_WarnDevHumiMin.Value * 1000
                    End If
                End If
                '圧力
                If g_PrgInit.PrgInit.lngPress = 1 Then
                    ' Pressure limits use slot 6 and are skipped entirely when pressure is not
                    ' enabled.
                    If g_PgmData1.HedDBInf.blnWarnMax(6) = True Then
                        g_PgmData1.DataIdxInf.lngWarnMax(6) = NUD_WarnPressMax.Value * 1000
                    End If
                    If g_PgmData1.HedDBInf.blnWarnMin(6) = True Then
                        g_PgmData1.DataIdxInf.lngWarnMin(6) = NUD_WarnPressMin.Value * 1000
                    End If
                    If g_PgmData1.HedDBInf.blnWarnDevMax(6) = True Then
                        g_PgmData1.DataIdxInf.lngWarnDevMax(6) = NUD_WarnDevPressMax.Value * 1000
                    End If
                    If g_PgmData1.HedDBInf.blnWarnDevMin(6) = True Then
                        g_PgmData1.DataIdxInf.lngWarnDevMin(6) = NUD_WarnDevPressMin.Value * 1000
                    End If
                End If
            End If

            'ファイル保存
            If SaveProgramV(g_PgmData1) = True Then
                ' The flag is cleared only when SaveProgramV reports success; after a failed write
                ' it is left as it was.
                SetBleChagePrg(False)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Save under a new name: the user picks the target file, which becomes the current file unless
    ''' the save is a JSON export.
    ''' </summary>
    Private Sub tsmFile_Save_Click(sender As System.Object, e As System.EventArgs) Handles tsmFile_Save.Click
        '名称を付けて保存

        Try
            Dim strDir As String = g_PrgInit.PrgInit.strFileDialogDir

            txt_PrgName.Focus()

            ' Fallback order for the dialog folder: the last-used folder if it still exists, then
            ' g_AppPath\DATA, then g_AppPath itself.
            If Directory.Exists(strDir) = False Then
                If Directory.Exists(g_AppPath & "\DATA") Then
                    strDir = g_AppPath & "\DATA"
                Else
                    strDir = g_AppPath
                End If
            End If
            'データ確認
            If SaveCheck() = False Then
                Exit Sub
            End If
            '確認メッセージ
            If g_PrgInit.PrgInit.lngPrgDataType = 1 Then
                If MessageBox.Show(rm.getString("T_SET_PROFILE"), rm.getString("TAITL"), MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
            End If

            Dim strPath As String

            ' strPath only seeds the suggested file name. With no current file it is the folder,
            ' so "C:\App\DATA" suggests the name "DATA".
            If g_PgmData1.strPgmNameFull = "" Then
                strPath = strDir
            Else
                strPath = g_PgmData1.strPgmNameFull
            End If

            '拡張子を付ける
            With Me.SaveFileDialog
                .InitialDirectory = strDir
                .Title = rm.getString("SAVEFILE")
                .AddExtension = True
                .DefaultExt = ".pgm"
                .FileName = IO.Path.GetFileNameWithoutExtension(strPath.Trim)
                .FilterIndex = 1
                ' The file types offered depend on the running assembly's name: "P-Inspector"
                ' offers only .pgmx, and any other name offers .pgm and .json. FilterIndex 1
                ' preselects the first type listed.
                If asm.GetName.Name.ToString = "P-Inspector" Then
                    .Filter = rm.getString("PGFILE_X") & "(*" & ".pgmx" & ")|*" & ".pgmx"
                Else
                    .Filter = rm.getString("PGFILE") & "(*" & ".pgm" & ")|*" & ".pgm" & "|" & rm.getString("JSONFILE") & "(*" & ".json" & ")|*" & ".json"
                End If
                .CheckFileExists = False
                .CreatePrompt = False
                ' CheckFileExists is off so a new name can be typed, and OverwritePrompt asks
                ' before an existing file is replaced.
                .OverwritePrompt = True
            End With

            'ダイアログボックスを表示する
            If Me.SaveFileDialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                ' Cancelling here leaves g_PgmData1 unchanged, because nothing has been written to
                ' it yet.
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor

            ' The previous path is kept so it can be put back after a JSON export or a failed
            ' save.
            Dim strSaveFile As String = g_PgmData1.strPgmNameFull

            'データセット
            g_PgmData1.strPgmNameFull = Me.SaveFileDialog.FileName.Trim
            g_PgmData1.DataIdxInf.strPgmName = txt_PrgName.Text.Trim '名称

            ''スタート-----------------------
            If cmb_StartTemp.SelectedIndex = 2 Then
                ' Same start-value transfer as in the overwrite save: only index 2 writes a value,
                ' and humidity and pressure depend on their enable flags.
                g_PgmData1.DataIdxInf.lngStart(0) = NUD_StartTemp.Value * 1000 '初期温度設定値
            End If
            If cmb_StartHumi.SelectedIndex = 2 AndAlso g_PrgInit.PrgInit.lngHumi = 1 Then
                g_PgmData1.DataIdxInf.lngStart(1) = NUD_StartHumi.Value * 1000 '初期湿度設定値
            End If
            If cmb_StartPress.SelectedIndex = 2 AndAlso g_PrgInit.PrgInit.lngPress = 1 Then
                g_PgmData1.DataIdxInf.lngStart(6) = NUD_StartPress.Value * 1000 '初期圧力設定値
            End If

            '最後に開いた初期値ディレクトリを保存
            g_PrgInit.PrgInit.strFileDialogDir = Path.GetDirectoryName(Me.SaveFileDialog.FileName.Trim)
            ' The chosen folder is persisted before the file is written, so it is remembered even
            ' if SaveProgramV fails.
            g_PrgInit.SaveInit_FileDialogInf("")


            ''警告---------------------------
            If g_PrgInit.PrgInit.lngPrgDataType <> 1 Then
                '温度
                If g_PgmData1.HedDBInf.blnWarnMax(0) = True Then
                    ' Same warning-limit transfer as in the overwrite save, with the same
                    ' per-limit enable flags and slots 0, 1 and 6.
                    g_PgmData1.DataIdxInf.lngWarnMax(0) = NUD_WarnTempMax.Value * 1000
                End If
                If g_PgmData1.HedDBInf.blnWarnMin(0) = True Then
                    g_PgmData1.DataIdxInf.lngWarnMin(0) = NUD_WarnTempMin.Value * 1000
                End If
                If g_PgmData1.HedDBInf.blnWarnDevMax(0) = True Then
                    g_PgmData1.DataIdxInf.lngWarnDevMax(0) = NUD_WarnDevTempMax.Value * 1000
                End If
                If g_PgmData1.HedDBInf.blnWarnDevMin(0) = True Then
                    g_PgmData1.DataIdxInf.lngWarnDevMin(0) = NUD_WarnDevTempMin.Value * 1000
                End If
                '湿度
                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    If g_PgmData1.HedDBInf.blnWarnMax(1) = True Then
                        g_PgmData1.DataIdxInf.lngWarnMax(1) = NUD_WarnHumiMax.Value * 1000
                    End If
                    If g_PgmData1.HedDBInf.blnWarnMin(1) = True Then
                        g_PgmData1.DataIdxInf.lngWarnMin(1) = NUD_WarnHumiMin.Value * 1000
                    End If
                    If g_PgmData1.HedDBInf.blnWarnDevMax(1) = True Then
                        g_PgmData1.DataIdxInf.lngWarnDevMax(1) = NUD_WarnDevHumiMax.Value * 1000
                    End If
                    If g_PgmData1.HedDBInf.blnWarnDevMin(1) = True Then
                        g_PgmData1.DataIdxInf.lngWarnDevMin(1) = NUD_WarnDevHumiMin.Value * 1000
                    End If
                End If
                '圧力
                If g_PrgInit.PrgInit.lngPress = 1 Then
                    If g_PgmData1.HedDBInf.blnWarnMax(6) = True Then
                        g_PgmData1.DataIdxInf.lngWarnMax(6) = NUD_WarnPressMax.Value * 1000
                    End If
                    If g_PgmData1.HedDBInf.blnWarnMin(6) = True Then
                        g_PgmData1.DataIdxInf.lngWarnMin(6) = NUD_WarnPressMin.Value * 1000
                    End If
                    If g_PgmData1.HedDBInf.blnWarnDevMax(6) = True Then
                        g_PgmData1.DataIdxInf.lngWarnDevMax(6) = NUD_WarnDevPressMax.Value * 1000
                    End If
                    If g_PgmData1.HedDBInf.blnWarnDevMin(6) = True Then
                        g_PgmData1.DataIdxInf.lngWarnDevMin(6) = NUD_WarnDevPressMin.Value * 1000
                    End If
                End If
            End If
            'ファイル保存
            If SaveProgramV(g_PgmData1) = True Then
                SetBleChagePrg(False)
                ' The case-insensitive check treats a .json save as an export. The path is
                ' restored to the previous file, so later overwrite saves still target it, and the
                ' title and text boxes are left alone.
                If String.Compare(IO.Path.GetExtension(g_PgmData1.strPgmNameFull.Trim), ".json", True) = 0 Then
                    tsmFileEnabled()
                    g_PgmData1.strPgmNameFull = strSaveFile
                Else
                    'テキストボックスに表示
                    txt_PrgName.Text = g_PgmData1.DataIdxInf.strPgmName 'プログラム名称
                    ' For a non-JSON save, the new file becomes current and the name and number
                    ' boxes are refreshed from the saved data.
                    txt_PrgNo.Text = g_PgmData1.DataIdxInf.lngPgmNo.ToString

                    tsmFileEnabled()

                    ' The caption uses EDIT_TI only for a .pgm extension in any letter case; any
                    ' other extension, such as .pgmx, gets EDIT_TI_X.
                    If Path.GetExtension(g_PgmData1.strPgmNameFull).ToLower <> ".pgm".ToLower Then
                        Me.Text = rm.getString("EDIT_TI_X") & " - " & Path.GetFileName(g_PgmData1.strPgmNameFull).Trim
                    Else
                        Me.Text = rm.getString("EDIT_TI") & " - " & Path.GetFileName(g_PgmData1.strPgmNameFull).Trim
                    End If
                End If
            Else
                ' On a failed write the full name reverts to the previous path, so the form keeps
                ' pointing at the last file that was saved.
                g_PgmData1.strPgmNameFull = strSaveFile
            End If

            Dim lngType As Long = g_PrgInit.PrgInit.lngType   '機種


        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Overwrites when the overwrite menu item is enabled and falls back to Save As otherwise, so a
    ''' program without a usable file name always gets the dialog.
    ''' </summary>
    Private Sub cmd_Save_Click(sender As System.Object, e As System.EventArgs) Handles cmd_Save.Click

        If tsmFile_Update.Enabled Then
            Call tsmFile_Update_Click(sender, e)
        Else
            Call tsmFile_Save_Click(sender, e)
        End If

    End Sub

End Class
