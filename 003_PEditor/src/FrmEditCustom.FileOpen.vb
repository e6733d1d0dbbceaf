' Enables the file menu items and save button from the shared program state, and opens a program
' file after an optional discard prompt. Both routines read g_PgmData2, and the open routine
' stores the chosen path there.
Imports System.IO

Namespace EditCustom
Partial Public Class FrmEditCustom
    Inherits System.Windows.Forms.Form

    '***********************************************
    'メニューの使用/未使用
    '***********************************************
    Public Sub tsmFileEnabled()

        Dim strFileName1 As String

        'ファイル選択済みか？
        strFileName1 = Path.GetFileNameWithoutExtension(g_PgmData2.strPgmNameFull).Trim
        ' While g_strOpenFile holds a value, nothing is changed and every item keeps its previous
        ' state.
        If g_strOpenFile = "" Then
            If g_PgmData2.strPgmNameFull = "" Then
                'ファイル選択未選択
                tsmFile_Update.Enabled = False
            Else
                ' Update needs both a program name and blnPgmSave, so a named program with the
                ' flag off stays disabled.
                If (g_PgmData2.blnPgmSave) Then
                    '保存中の場合のみEnabledに。
                    tsmFile_Update.Enabled = True
                Else
                    tsmFile_Update.Enabled = False
                End If
            End If

            ' Save button and menu item follow blnPgmSave alone, whether or not a name is set.
            If (g_PgmData2.blnPgmSave) Then
                cmd_Save.Enabled = True
                tsmFile_Save.Enabled = True
            Else
                cmd_Save.Enabled = False
                tsmFile_Save.Enabled = False
            End If
        End If
    End Sub

    '***********************************************
    'プログラムファイルを開く
    'ファイル内容保存機能追加
    '***********************************************
    Public Function tsmFile_Open_Click(ByVal sender As Object, ByVal e As System.EventArgs) As DialogResult

        Dim DialogResult As DialogResult
        Dim strDir As String
        'カレントディレクトリの取得
        strDir = g_PrgInit.PrgInit.strFileDialogDir

        'プログラムファイルを開く
        Try
            'フォーカス取得
            txt_PrgName.Focus()

            '内容が変わっていたら
            If BleChagePrg AndAlso g_PgmData2.blnPgmSave Then
                ' Button2 makes Cancel the default; choosing it exits with the unset return value,
                ' DialogResult.None, and keeps the changed flag.
                If MessageBox.Show(CStr(rm.getString("T_NOT_DEL")), CStr(rm.getString("TAITL")), MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
                    Exit Function
                End If
            End If
            ' Cleared before the navigator runs, so a later exception still loses the changed
            ' state.
            BleChagePrg = False

            Call frm_FileNavi.btn_OK_Click(sender, e)
            'ファイル名設定
            g_PgmData2.strPgmNameFull = frm_FileNavi.OpenFileDialog.FileName
            DialogResult = DialogResult.OK
        Catch ex As Exception
            MessageBox.Show(ex.StackTrace & ":" & ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        ' An exception before the path is stored leaves the result at None rather than OK.
        Return DialogResult

    End Function

End Class
End Namespace
