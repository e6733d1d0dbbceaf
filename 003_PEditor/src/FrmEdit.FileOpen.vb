' Keeps the Save and Update controls in step with the loaded program's state, and handles File
' Open. The open handler asks the user before unsaved changes are dropped, clears the change flag,
' runs the file navigator's OK handler and then stores the chosen path in
' g_PgmData1.strPgmNameFull.
Imports System.IO

Partial Public Class FrmEdit
    Inherits System.Windows.Forms.Form

    Public Sub tsmFileEnabled()
        Dim strFile As String
        strFile = System.IO.Path.GetFileNameWithoutExtension(g_PgmData1.strPgmNameFull)
        strFile.Trim()
        ' The controls are changed only while g_strOpenFile is empty; otherwise they keep their
        ' current state.
        If g_strOpenFile = "" Then
            ' Update is enabled only when a program path exists and blnPgmSave is set.
            If g_PgmData1.strPgmNameFull = "" Then
                tsmFile_Update.Enabled = False
            ElseIf g_PgmData1.blnPgmSave Then
                tsmFile_Update.Enabled = True
            Else
                tsmFile_Update.Enabled = False
            End If

            ' Both Save controls simply follow blnPgmSave.
            If g_PgmData1.blnPgmSave Then
                cmd_Save.Enabled = True
                tsmFile_Save.Enabled = True
            Else
                cmd_Save.Enabled = False
                tsmFile_Save.Enabled = False
            End If
        End If
    End Sub

    '/////////////////////////////////////////////////////////////////////////////////
    Public Function tsmFile_Open_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) _
                                        As System.Windows.Forms.DialogResult

        Dim StrPgmNameFull As String
        Dim StrDialogDir As String
        Dim DlgRet As System.Windows.Forms.DialogResult

        StrDialogDir = g_PrgInit.PrgInit.strFileDialogDir
        Try
            txt_PrgName.Focus()
            ' The prompt appears only when BleChagePrg and blnPgmSave are both True.
            If BleChagePrg Then
                If g_PgmData1.blnPgmSave Then
                    If (System.Windows.Forms.MessageBox.Show(rm.getString("T_NOT_DEL"),
                                                                rm.getString("TAITL"),
                                                                System.Windows.Forms.MessageBoxButtons.OKCancel,
                                                                System.Windows.Forms.MessageBoxIcon.Question,
                                                                System.Windows.Forms.MessageBoxDefaultButton.Button2)) = _
                                                                                System.Windows.Forms.DialogResult.Cancel Then

                        ' On Cancel the function returns its default DialogResult.None, not OK.
                        Exit Function
                    End If     'Show Msg end
                End If  'End of =True Save Data
            End If
            ' The flag is cleared before the new file loads, so the load does not count as a
            ' pending change.
            SetBleChagePrg(False)
            frm_FileNavi.btn_OK_Click(sender, e)

            ' The path is read from the navigator's dialog after its OK handler has run.
            g_PgmData1.strPgmNameFull = frm_FileNavi.OpenFileDialog.FileName
            tsmFile_Open_Click = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            ' After an error the function also returns DialogResult.None.
            System.Windows.Forms.MessageBox.Show(ex.StackTrace & ":" & ex.Message, "ERROR", _
                                                System.Windows.Forms.MessageBoxButtons.OK, _
                                                System.Windows.Forms.MessageBoxIcon.Exclamation)
        End Try

    End Function

End Class
