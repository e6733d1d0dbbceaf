' Saves the program being edited in g_PgmData3, either over its current file or through a Save As
' dialog, and the Save button picks between the two. Both paths run SaveCheck, ask for
' confirmation when lngPrgDataType is 1, and copy the program name, start values and alarm limits
' from the window into g_PgmData3 scaled by 1000. They then call SaveProgramV and clear the
' changed flag with SetBleChagePrg(False) on success. Save As also stores the chosen folder in the
' init settings. For a JSON target it restores the previous file path, so the open file stays the
' same.
Imports System.IO

Namespace EditTri
Partial Public Class FrmEditTri
    Inherits System.Windows.Forms.Form

    '----------------------------------------------
    '[ファイルメニュー保存]
    '----------------------------------------------
    Private Sub tsmFile_Update_Click(sender As Object, e As EventArgs) Handles tsmFile_Update.Click

        Cursor.Current = Cursors.WaitCursor

        ' Exceptions from validation, the dialog or SaveProgramV are caught below and shown in a
        ' message box, so the click never throws to the form.
        Try

            '最終アイテムのフォーカスを外してチェンジイベントを発生
            'フォーカスがあるとそのコントロールがデータバインドされていないため、上書きできない
            Me.txt_PrgName.Focus()

            'NG等の入力チェックを行う
            If Not SaveCheck() Then
                Exit Sub
            End If

            '該当プロファイル反映するか問い合わせ(タクトの場合)
            If g_PrgInit.PrgInit.lngPrgDataType = 1 Then
                ' Button2 makes Cancel the default answer; cancelling returns before anything is
                ' copied into g_PgmData3.
                If MessageBox.Show(rm.getString("T_SET_PROFILE"), rm.getString("TAITL"), MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
            End If

            '各プロパティをセット　20
            g_PgmData3.DataIdxInf.strPgmName = Me.txt_PrgName.Text.Trim 'プログラム名
            ' A start value is copied only when the combo's third entry (index 2) is selected;
            ' otherwise the stored value stays as it was. Values are scaled by 1000, so 25.5 in
            ' the box is stored as 25500.
            If cmb_StartTemp.SelectedIndex = 2 Then g_PgmData3.DataIdxInf.lngStart(0) = Me.NUD_StartTemp.Value * 1000   '初期値上
            ' Slot 1 of lngStart is humidity and slot 6 is pressure, and each is written only when
            ' that sensor is enabled (lngHumi or lngPress equal to 1).
            If cmb_StartHumi.SelectedIndex = 2 AndAlso g_PrgInit.PrgInit.lngHumi = 1 Then g_PgmData3.DataIdxInf.lngStart(1) = Me.NUD_StartHumi.Value * 1000   '初期値上
            If cmb_StartPress.SelectedIndex = 2 AndAlso g_PrgInit.PrgInit.lngPress = 1 Then g_PgmData3.DataIdxInf.lngStart(6) = NUD_StartPress.Value * 1000   '初期値（圧力追加）
            ' When lngPrgDataType is 1, no alarm limit is taken from the window. Otherwise each
            ' limit is copied only where its HedDBInf flag is set, and disabled limits keep their
            ' earlier values.
            If g_PrgInit.PrgInit.lngPrgDataType <> 1 Then
                If g_PgmData3.HedDBInf.blnWarnMax(0) Then g_PgmData3.DataIdxInf.lngWarnMax(0) = Me.NUD_WarnTempMax.Value * 1000      '温度上
                If g_PgmData3.HedDBInf.blnWarnMin(0) Then g_PgmData3.DataIdxInf.lngWarnMin(0) = Me.NUD_WarnTempMin.Value * 1000      '温度下
                If g_PgmData3.HedDBInf.blnWarnDevMax(0) Then g_PgmData3.DataIdxInf.lngWarnDevMax(0) = Me.NUD_WarnDevTempMax.Value * 1000   '温度上偏差
                If g_PgmData3.HedDBInf.blnWarnDevMin(0) Then g_PgmData3.DataIdxInf.lngWarnDevMin(0) = Me.NUD_WarnDevTempMin.Value * 1000   '温度下偏差
                ' Humidity limits use slot 1, the same index as the humidity start value.
                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    If g_PgmData3.HedDBInf.blnWarnMax(1) Then g_PgmData3.DataIdxInf.lngWarnMax(1) = Me.NUD_WarnHumiMax.Value * 1000      '湿度上
                    If g_PgmData3.HedDBInf.blnWarnMin(1) Then g_PgmData3.DataIdxInf.lngWarnMin(1) = Me.NUD_WarnHumiMin.Value * 1000      '湿度下
                    If g_PgmData3.HedDBInf.blnWarnDevMax(1) Then g_PgmData3.DataIdxInf.lngWarnDevMax(1) = Me.NUD_WarnDevHumiMax.Value * 1000   '湿度上偏差
                    If g_PgmData3.HedDBInf.blnWarnDevMin(1) Then g_PgmData3.DataIdxInf.lngWarnDevMin(1) = Me.NUD_WarnDevHumiMin.Value * 1000   '湿度下偏差
                End If

                ' Pressure limits use slot 6, the same index as the pressure start value.
                If g_PrgInit.PrgInit.lngPress = 1 Then
                    If g_PgmData3.HedDBInf.blnWarnMax(6) Then g_PgmData3.DataIdxInf.lngWarnMax(6) = NUD_WarnPressMax.Value * 1000      '圧力上
                    If g_PgmData3.HedDBInf.blnWarnMin(6) Then g_PgmData3.DataIdxInf.lngWarnMin(6) = NUD_WarnPressMin.Value * 1000      '圧力下
                    If g_PgmData3.HedDBInf.blnWarnDevMax(6) Then g_PgmData3.DataIdxInf.lngWarnDevMax(6) = NUD_WarnDevPressMax.Value * 1000   '圧力上偏差
                    If g_PgmData3.HedDBInf.blnWarnDevMin(6) Then g_PgmData3.DataIdxInf.lngWarnDevMin(6) = NUD_WarnDevPressMin.Value * 1000   '圧力下偏差
                End If
            End If

            ' The changed flag is cleared only when SaveProgramV returns True, so a failed write
            ' leaves the program marked as changed.
            If SaveProgramV(g_PgmData3) Then
                '変更スイッチ切り替え
                Call SetBleChagePrg(False)
            End If

        Catch ex As Exception
            ' Only the exception message is shown; whatever was copied into g_PgmData3 before the
            ' failure stays there.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Cursor.Current = Cursors.Default

    End Sub

    '----------------------------------------------
    '[ファイルメニュー名前を付けて保存]
    '----------------------------------------------
    Private Sub tsmFile_Save_Click(sender As Object, e As EventArgs) Handles tsmFile_Save.Click
        Dim strFile As String

        Dim strPgmNameTmp As String

        Try

            ' The dialog starts in the remembered folder; if that folder no longer exists, it
            ' falls back to DATA under g_AppPath, and then to g_AppPath itself.
            Dim strDefaultDir As String = g_PrgInit.PrgInit.strFileDialogDir

            'フォーカスがあるとそのコントロールがデータバインドされていないため、上書きできない
            Me.txt_PrgName.Focus()

            If Directory.Exists(strDefaultDir) = False Then

                If Directory.Exists(g_AppPath & "\DATA") Then
                    strDefaultDir = g_AppPath & "\DATA"
                Else
                    strDefaultDir = g_AppPath
                End If

            End If

            'NG等の入力チェックを行う
            If Not SaveCheck() Then
                Exit Sub
            End If
            '該当プロファイル反映するか問い合わせ(タクトの場合)

            If g_PrgInit.PrgInit.lngPrgDataType = 1 Then
                If MessageBox.Show(rm.getString("T_SET_PROFILE"), rm.getString("TAITL"), MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
            End If

            ' When no file is open, strFile holds a folder path, so the suggested name becomes
            ' that folder's last segment; for example, "...\DATA" suggests "DATA".
            If g_PgmData3.strPgmNameFull = "" Then
                strFile = strDefaultDir
            Else
                strFile = g_PgmData3.strPgmNameFull
            End If

            With SaveFileDialog
                .InitialDirectory = strDefaultDir   '最初に表示されるフォルダ
                .Title = rm.getString("SAVEFILE")  'ダイアログの上部に表示される
                .AddExtension = True    '拡張子を自動的に付けるか判断
                .DefaultExt = ".pgm"
                ' The extension is stripped so the one for the selected filter is added by
                ' AddExtension.
                .FileName = Path.GetFileNameWithoutExtension(strFile.Trim)  '表示されるファイル名
                .FilterIndex = 1
                ' An assembly named "P-Inspector" offers only .pgmx; any other offers .pgm first,
                ' as FilterIndex 1, and .json second.
                If asm.GetName().Name.ToString <> "P-Inspector" Then
                    .Filter = rm.getString("PGFILE") & "(*.pgm)|*.pgm" & "|" & rm.getString("JSONFILE") & "(*.json)|*.json"
                Else
                    .Filter = rm.getString("PGFILE_X") & "(*.pgmx)|*.pgmx"
                End If
                .CheckFileExists = False '指定されたファイルが存在しないときに警告を表示するか判断
                .CreatePrompt = False  'ダイアログのボタン以外でファイルが作成されないようにするか判断
                .OverwritePrompt = True  '保存するときに同名ファイルが存在していると、警告表示
            End With

            ' Cancelling here returns before g_PgmData3 or the init settings are touched.
            If SaveFileDialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor

            ' The old path is kept so it can be put back after a JSON export or a failed save.
            strPgmNameTmp = g_PgmData3.strPgmNameFull

            ' The chosen path is placed in g_PgmData3 before SaveProgramV receives it.
            g_PgmData3.strPgmNameFull = SaveFileDialog.FileName.Trim
            g_PgmData3.DataIdxInf.strPgmName = Me.txt_PrgName.Text.Trim 'プログラム名

            '各プロパティをセット　20
            g_PrgInit.PrgInit.strFileDialogDir = Path.GetDirectoryName(SaveFileDialog.FileName.Trim)
            ' The folder is stored and written out before the save, so it is remembered even when
            ' SaveProgramV fails.
            g_PrgInit.SaveInit_FileDialogInf("")

            ' The name, the start values and the alarm limits are taken from the window.
            If cmb_StartTemp.SelectedIndex = 2 Then g_PgmData3.DataIdxInf.lngStart(0) = Me.NUD_StartTemp.Value * 1000   '初期値上
            If cmb_StartHumi.SelectedIndex = 2 AndAlso g_PrgInit.PrgInit.lngHumi = 1 Then g_PgmData3.DataIdxInf.lngStart(1) = Me.NUD_StartHumi.Value * 1000   '初期値上
            If cmb_StartPress.SelectedIndex = 2 AndAlso g_PrgInit.PrgInit.lngPress = 1 Then g_PgmData3.DataIdxInf.lngStart(6) = NUD_StartPress.Value * 1000   '初期値（圧力追加）
            If g_PrgInit.PrgInit.lngPrgDataType <> 1 Then
                If g_PgmData3.HedDBInf.blnWarnMax(0) Then g_PgmData3.DataIdxInf.lngWarnMax(0) = Me.NUD_WarnTempMax.Value * 1000      '温度上
                If g_PgmData3.HedDBInf.blnWarnMin(0) Then g_PgmData3.DataIdxInf.lngWarnMin(0) = Me.NUD_WarnTempMin.Value * 1000      '温度下
                If g_PgmData3.HedDBInf.blnWarnDevMax(0) Then g_PgmData3.DataIdxInf.lngWarnDevMax(0) = Me.NUD_WarnDevTempMax.Value * 1000   '温度上偏差
                If g_PgmData3.HedDBInf.blnWarnDevMin(0) Then g_PgmData3.DataIdxInf.lngWarnDevMin(0) = Me.NUD_WarnDevTempMin.Value * 1000   '温度下偏差

                If g_PrgInit.PrgInit.lngHumi = 1 Then
                    If g_PgmData3.HedDBInf.blnWarnMax(1) Then g_PgmData3.DataIdxInf.lngWarnMax(1) = Me.NUD_WarnHumiMax.Value * 1000      '湿度上
                    If g_PgmData3.HedDBInf.blnWarnMin(1) Then g_PgmData3.DataIdxInf.lngWarnMin(1) = Me.NUD_WarnHumiMin.Value * 1000      '湿度下
                    If g_PgmData3.HedDBInf.blnWarnDevMax(1) Then g_PgmData3.DataIdxInf.lngWarnDevMax(1) = Me.NUD_WarnDevHumiMax.Value * 1000   '湿度上偏差
                    If g_PgmData3.HedDBInf.blnWarnDevMin(1) Then g_PgmData3.DataIdxInf.lngWarnDevMin(1) = Me.NUD_WarnDevHumiMin.Value * 1000   '湿度下偏差
                End If
                If g_PrgInit.PrgInit.lngPress = 1 Then
                    If g_PgmData3.HedDBInf.blnWarnMax(6) Then g_PgmData3.DataIdxInf.lngWarnMax(6) = NUD_WarnPressMax.Value * 1000      '圧力上
                    If g_PgmData3.HedDBInf.blnWarnMin(6) Then g_PgmData3.DataIdxInf.lngWarnMin(6) = NUD_WarnPressMin.Value * 1000      '圧力下
                    If g_PgmData3.HedDBInf.blnWarnDevMax(6) Then g_PgmData3.DataIdxInf.lngWarnDevMax(6) = NUD_WarnDevPressMax.Value * 1000   '圧力上偏差
                    If g_PgmData3.HedDBInf.blnWarnDevMin(6) Then g_PgmData3.DataIdxInf.lngWarnDevMin(6) = NUD_WarnDevPressMin.Value * 1000   '圧力下偏差
                End If
            End If

            If SaveProgramV(g_PgmData3) Then
                '変更スイッチ切り替え
                Call SetBleChagePrg(False)

                ' The extension check ignores case. For JSON the previous path is restored after
                ' tsmFileEnabled, so the editor keeps its original file and the title bar is not
                ' changed.
                If String.Compare(Path.GetExtension(g_PgmData3.strPgmNameFull.Trim), ".json", True) = 0 Then
                    tsmFileEnabled()
                    g_PgmData3.strPgmNameFull = strPgmNameTmp
                Else
                    ' The name and number boxes are reloaded from g_PgmData3 so the window matches
                    ' the saved file.
                    txt_PrgName.Text = g_PgmData3.DataIdxInf.strPgmName
                    txt_PrgNo.Text = g_PgmData3.DataIdxInf.lngPgmNo.ToString

                    tsmFileEnabled()               'タイトルバー変更

                    ' Only the file's extension is lowercased, so ".PGM" still counts as .pgm. Any
                    ' other extension, such as .pgmx, gets the EDIT_TI_X caption.
                    If Path.GetExtension(g_PgmData3.strPgmNameFull).ToLower <> ".pgm".ToLower Then
                        Me.Text = rm.getString("EDIT_TI_X") & " - " & Path.GetFileName(g_PgmData3.strPgmNameFull).Trim
                    Else
                        Me.Text = rm.getString("EDIT_TI") & " - " & Path.GetFileName(g_PgmData3.strPgmNameFull).Trim
                    End If
                End If
            Else
                ' On failure g_PgmData3 goes back to naming the file it had before the dialog,
                ' although the remembered folder has already changed.
                g_PgmData3.strPgmNameFull = strPgmNameTmp
            End If

            Select Case g_PrgInit.PrgInit.lngType
                Case Else
            End Select
        Catch exp As Exception
            MessageBox.Show(exp.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' The button follows the menu state. It overwrites the current file when the Update menu is
    ''' enabled and otherwise runs Save As with its dialog.
    ''' </summary>
    Private Sub cmd_Save_Click(sender As Object, e As EventArgs) Handles cmd_Save.Click
        If tsmFile_Update.Enabled Then
            tsmFile_Update_Click(sender, e)
            '中断後の再開もあるため、名前を付けて保存を可能に
        Else
            tsmFile_Save_Click(sender, e)
        End If
    End Sub

End Class
End Namespace
