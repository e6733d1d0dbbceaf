' Lets the user pick a program file and routes it to the editor form that matches the file's type.
' selectFileOpen sets up the open dialog from the last saved folder, hides this form and the
' FrmEdit forms, and passes the chosen path to fileOpen. fileOpen reads a type code from the file
' with getPGDataType, then shows and loads the editor for that type. If the load fails, it hides
' the editor and shows this form again. If the load succeeds, the file's folder is stored and
' saved through g_PrgInit so the next dialog starts there.
Imports System.IO

Public Class frm_FileNavi
    ''' <summary>
    ''' Closing this navigator closes FrmStart as well.
    ''' </summary>
    Private Sub frm_FileNavi_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        FrmStart.Close()
    End Sub

    Private Sub frm_FileNavi_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = rm.getstring("FILE_TI")
        Me.lbl_FileNavi.Text = rm.getstring("FILE_CHOICE")
        Me.btn_OK.Text = rm.getString("OK_F")
        Me.btn_Cancel.Text = rm.getString("CANCEL")
        ' The form is activated first and TopMost is cleared afterwards, so it comes to the front
        ' without staying above other windows.
        Me.Activate()
        Me.TopMost = False
        Me.Font = New Font(rm.getString("FONT_DEF").ToString, 9.0!)
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        ' Cancel ends the whole application, not just this form.
        Application.Exit()
    End Sub

    Public Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        selectFileOpen(sender, e)
    End Sub

    ''' <summary>
    ''' Returns the type code of the opened file. It returns enmPGDATA_TYPE.Max when the dialog is
    ''' cancelled or any step throws; an exception from fileOpen, such as a missing file, is shown
    ''' in a message box here.
    ''' </summary>
    Public Function selectFileOpen(ByVal sender As Object, ByVal e As System.EventArgs) As enmPGDATA_TYPE
        Try
            Dim strTargetDir As String = g_PrgInit.PrgInit.strFileDialogDir
            With OpenFileDialog
                'ファイル選択ダイアログのダイアログタイトルバーに表示するタイトルを指定
                If Directory.Exists(strTargetDir) = True Then
                    ' The start folder is chosen in order: the saved folder, then DATA under
                    ' g_AppPath, then g_AppPath itself. For example, if the saved folder was
                    ' deleted but the DATA folder exists, the dialog opens in DATA.
                    .InitialDirectory = strTargetDir
                ElseIf Directory.Exists(g_AppPath & "\DATA") Then
                    .InitialDirectory = g_AppPath & "\DATA"
                Else
                    .InitialDirectory = g_AppPath
                End If

                .Title = rm.getString("SELFILE")

                'デフォルトで表示するファイル名を指定する
                .FileName = ""

                ' The filter listed first is the one selected when the dialog opens, so for this
                ' assembly name .pgmx files are shown by default and .pgm files otherwise.
                If asm.GetName.Name.ToString = "P-Inspector" Then
                    .Filter = rm.getString("PGFILE_X") & "(*.pgmx)|*.pgmx" & "|" & rm.getString("PGFILE") & "(*.pgm)|*.pgm"
                Else
                    .Filter = rm.getString("PGFILE") & "(*.pgm)|*.pgm" & "|" & rm.getString("PGFILE_X") & "(*.pgmx)|*.pgmx"
                End If

            End With

            If OpenFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' fileOpen makes this form visible again only when the editor fails to load the
                ' file.
                Me.Visible = False
                FrmEdit.Visible = False
                FrmEditCold.Visible = False
                FrmEditCustom.Visible = False
                Return fileOpen(sender, e, OpenFileDialog.FileName.Trim)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.StackTrace + ":" + ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return enmPGDATA_TYPE.Max

    End Function

    ''' <summary>
    ''' Unlike selectFileOpen, this catches nothing, so a file that cannot be read throws to the
    ''' caller. The returned value is the type read from the file, even when the editor then fails
    ''' to load it.
    ''' </summary>
    Public Function fileOpen(ByVal sender As Object, ByVal e As System.EventArgs, ByVal strOpenFile As String) As enmPGDATA_TYPE

        Dim objPGDataType As enmPGDATA_TYPE = getPGDataType(strOpenFile)
        Dim blnLoadResult As Boolean

        Select Case objPGDataType
            Case enmPGDATA_TYPE.Cold
                ' Cold has no load result to check: the path is passed to Show, and the folder is
                ' saved straight away.
                FrmEditCold.Show(Me, strOpenFile)
                g_PrgInit.PrgInit.strFileDialogDir = Path.GetDirectoryName(strOpenFile)
                g_PrgInit.SaveInit_FileDialogInf("")

            Case enmPGDATA_TYPE.Custom
                ' Disposing the default instance makes the next reference build a new form, so the
                ' custom editor always starts fresh; the Tri branch below does the same.
                FrmEditCustom.Dispose()
                FrmEditCustom.Show(Me, True)
                blnLoadResult = FrmEditCustom.Load_PRGDATA(strOpenFile, True)
                FrmEditCustom.tsmFileEnabled()
                If blnLoadResult Then
                    g_PrgInit.PrgInit.strFileDialogDir = Path.GetDirectoryName(strOpenFile)
                    g_PrgInit.SaveInit_FileDialogInf("")
                    FrmEditCustom.TSM_Edit_Chang_Click(sender, e)
                Else
                    ' On a failed load the editor is hidden and the navigator is shown, so the
                    ' user can pick another file.
                    FrmEditCustom.Visible = False
                    Me.Visible = True
                End If

            Case enmPGDATA_TYPE.Tri
                FrmEditTri.Dispose()
                FrmEditTri.PGDataType = objPGDataType
                FrmEditTri.Show(Me, True)
                blnLoadResult = FrmEditTri.Load_PRGDATA(strOpenFile, True)
                FrmEditTri.tsmFileEnabled()
                If blnLoadResult Then
                    g_PrgInit.PrgInit.strFileDialogDir = Path.GetDirectoryName(strOpenFile)
                    g_PrgInit.SaveInit_FileDialogInf("")
                    FrmEditTri.TSM_Edit_Chang_Click(sender, e)
                Else
                    FrmEditTri.Visible = False
                    Me.Visible = True
                End If

            Case enmPGDATA_TYPE.ThermoHygro
                ' FrmEdit is reused only when it already holds this type. Otherwise it is
                ' disposed, so the new instance takes the new PGDataType.
                If FrmEdit.PGDataType <> enmPGDATA_TYPE.ThermoHygro Then
                    FrmEdit.Dispose()
                End If

                FrmEdit.PGDataType = enmPGDATA_TYPE.ThermoHygro
                FrmEdit.Show(Me, True)
                blnLoadResult = FrmEdit.Load_PRGDATA(strOpenFile, True)
                FrmEdit.tsmFileEnabled()
                If blnLoadResult Then
                    ' A file that loaded is also loaded into the custom and Tri editors without
                    ' showing them, and they are hidden again (a wrong file gives one message).
                    FrmEditCustom.Show(Me, False)
                    FrmEditCustom.Load_PRGDATA(strOpenFile, False)
                    FrmEditCustom.Hide()
                    FrmEditTri.PGDataType = enmPGDATA_TYPE.ThermoHygro
                    FrmEditTri.Show(Me, False)
                    FrmEditTri.Load_PRGDATA(strOpenFile, False)
                    FrmEditTri.Hide()
                    g_PrgInit.PrgInit.strFileDialogDir = Path.GetDirectoryName(strOpenFile)
                    g_PrgInit.SaveInit_FileDialogInf("")
                    FrmEdit.TSM_Edit_Chang_Click(sender, e)
                Else
                    FrmEdit.Visible = False
                    Me.Visible = True
                End If

            Case enmPGDATA_TYPE.Mta
                ' This follows the ThermoHygro branch, with the editor kept only when it is
                ' already set to Mta.
                If FrmEdit.PGDataType <> enmPGDATA_TYPE.Mta Then
                    FrmEdit.Dispose()
                End If
                FrmEdit.PGDataType = enmPGDATA_TYPE.Mta
                FrmEdit.Show(Me, True)
                blnLoadResult = FrmEdit.Load_PRGDATA(strOpenFile, True)
                FrmEdit.tsmFileEnabled()
                If blnLoadResult Then
                    FrmEditCustom.Show(Me, False)
                    FrmEditCustom.Load_PRGDATA(strOpenFile, False)
                    FrmEditCustom.Hide()
                    FrmEditTri.PGDataType = enmPGDATA_TYPE.ThermoHygro
                    FrmEditTri.Show(Me, False)
                    FrmEditTri.Load_PRGDATA(strOpenFile, False)
                    FrmEditTri.Hide()
                    g_PrgInit.PrgInit.strFileDialogDir = Path.GetDirectoryName(strOpenFile)
                    g_PrgInit.SaveInit_FileDialogInf("")
                    FrmEdit.TSM_Edit_Chang_Click(sender, e)
                Else
                    FrmEdit.Visible = False
                    Me.Visible = True
                End If

            ' Any code not matched above, including an unknown value, opens the file in FrmEdit as
            ' Oven.
            Case Else
                If FrmEdit.PGDataType <> enmPGDATA_TYPE.Oven Then
                    FrmEdit.Dispose()
                End If
                FrmEdit.PGDataType = enmPGDATA_TYPE.Oven
                FrmEdit.Show(Me, True)
                blnLoadResult = FrmEdit.Load_PRGDATA(strOpenFile, True)
                FrmEdit.tsmFileEnabled()
                If blnLoadResult Then
                    g_PrgInit.PrgInit.strFileDialogDir = Path.GetDirectoryName(strOpenFile)
                    g_PrgInit.SaveInit_FileDialogInf("")
                    FrmEdit.TSM_Edit_Chang_Click(sender, e)
                Else
                    FrmEdit.Visible = False
                    Me.Visible = True
                End If
        End Select
        Return objPGDataType

    End Function

    Public Function getPGDataType(ByVal strFileName As String) As Integer
        ' FileShare.Read still allows the file to be opened while another handle is reading it.
        Dim fs As New System.IO.FileStream(strFileName, _
                System.IO.FileMode.Open, _
                System.IO.FileAccess.Read, _
                System.IO.FileShare.Read)

        ' The array has five elements, but only the first four are filled and converted.
        Dim bnData(4) As Byte
        ' The type code is the four bytes starting at offset 352, turned into an Int32 by
        ' BitConverter in the machine's byte order. If the file is shorter, Read fills fewer bytes
        ' and the rest stay zero.
        fs.Seek(352, System.IO.SeekOrigin.Begin)
        fs.Read(bnData, 0, 4)
        fs.Close()
        Return BitConverter.ToInt32(bnData, 0)
    End Function

End Class
