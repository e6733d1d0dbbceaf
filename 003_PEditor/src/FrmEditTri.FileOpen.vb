' Keeps the File menu and Save button states in step with the shared program data, and handles
' File > Open. The Open handler asks before discarding unsaved changes, clears the change flag,
' hands off to frm_FileNavi and stores the chosen file name. Both rely on global state held in
' g_PgmData3 (full name and save flag) and g_strOpenFile.
Imports System.IO

Namespace EditTri
Partial Public Class FrmEditTri
    Inherits System.Windows.Forms.Form

#Region "フィールド"

#End Region

#Region "ファイル"

    ''' <summary>
    ''' [ファイル]メニューと保存ボタンの使用可否をセットする
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub tsmFileEnabled()

        Dim strNewFileName As String = Path.GetFileNameWithoutExtension(g_PgmData3.strPgmNameFull).Trim

        '開かれたファイルがある場合は何もしない
        If g_strOpenFile <> "" Then Exit Sub

        If g_PgmData3.strPgmNameFull = "" Then
            '無題
            '-->[ファイル]の[更新]を使用不可にする
            tsmFile_Update.Enabled = False
        Else
            ' When the program has a name, Update is enabled only if blnPgmSave is set.
            If g_PgmData3.blnPgmSave Then
                '>[ファイル]の[更新]の使用可否をセットする
                tsmFile_Update.Enabled = True
            Else
                '-->[ファイル]の[更新]を使用不可にする
                tsmFile_Update.Enabled = False
            End If
        End If
        ' The Save button and the Save menu item follow the same rule: both track blnPgmSave,
        ' whether or not the program has a name.
        If g_PgmData3.blnPgmSave Then
            cmd_Save.Enabled = True
            tsmFile_Save.Enabled = True
        Else
            cmd_Save.Enabled = False
            tsmFile_Save.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' イベントプロシージャ[ファイル]の[開く...]が選択された
    ''' </summary>
    ''' <remarks></remarks>
    Public Function tsmFile_Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) As System.Windows.Forms.DialogResult Handles tsmFile_Open.Click

        Dim strProgramDir As String = g_PrgInit.PrgInit.strFileDialogDir

        Try

            '変更有り
            txt_PrgName.Focus()
            ' The discard prompt appears only when both the change flag and blnPgmSave are true;
            ' otherwise opening goes ahead without asking.
            If BleChagePrg Then
                If g_PgmData3.blnPgmSave Then
                    If MessageBox.Show(rm.getString("T_NOT_DEL"), rm.getString("TAITL"), _
                        MessageBoxButtons.OKCancel, MessageBoxIcon.Question, _
                        MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
                        ' Leaving here returns the enum default, DialogResult.None (0), which
                        ' callers can tell apart from OK.
                        Exit Function
                    End If
                End If
            End If
            'データリセット
            Call SetBleChagePrg(False)

            ' The file name is read from frm_FileNavi's dialog after btn_OK_Click runs, so this
            ' call must come first.
            frm_FileNavi.btn_OK_Click(sender, e)
            '選択されたファイルを開く
            g_PgmData3.strPgmNameFull = frm_FileNavi.OpenFileDialog.FileName
            Return System.Windows.Forms.DialogResult.OK

        Catch ex As System.Exception
            ' The error is shown and not rethrown, so the function again returns
            ' DialogResult.None.
            MessageBox.Show(ex.StackTrace & ":" & ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Function

#End Region


End Class
End Namespace
