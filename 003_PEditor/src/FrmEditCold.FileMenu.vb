' Handles the File menu of the editor form: opening a file, Save As, overwrite save, exit, and
' reopening the schedule settings. Save As checks the さらし時間 fields first, which can switch the
' TSA/TSB radio buttons on _FrmInitCold. It then asks for a path and calls SaveFormValue to copy
' every control into the _UpgmFile.r record. Only after that does _UpgmFile.SaveFile write the
' record. Overwrite save skips the checks and the dialog and writes straight to _fileName. The
' handlers share _fileName, _UpgmFile and the radio-button state on _FrmInitCold, which also
' decides which fields are checked and how the record is filled.
Option Explicit On

Imports System.IO
Imports System.Text

Partial Public Class FrmEditCold
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The application is shut down only when frm_FileNavi is hidden when this form closes. If the
    ''' navigator is still visible, the program keeps running with it.
    ''' </summary>
    Private Sub FrmEditCold_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If frm_FileNavi.Visible = False Then
            FrmStart.Close()
            Application.[Exit]()
        End If
    End Sub

    ''' <summary>
    ''' 「ファイルを開く」メニューのクリックイベント
    ''' </summary>
    ''' <param name="sender">イベント発生元のオブジェクトを示す Object です。</param>
    ''' <param name="e">イベントデータを格納する EventArgs オブジェクトです。</param>
    ''' <remarks></remarks>
    Private Sub tsmFile_Open_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmFile_Open.Click
        ' selectFileOpen reports the type of data that was opened. The Shown handler is re-run
        ' with the same arguments only for the Cold type, so the form is filled again from the new
        ' file.
        If enmPGDATA_TYPE.Cold = frm_FileNavi.selectFileOpen(sender, e) Then
            FrmEditCold_Shown(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' 名前を付けて保存
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsmFile_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmFile_Save.Click
        ' プロファイル作成モードの場合は確認メッセージを表示（OKなら保存続行）
        If _FrmInitCold.rdb_プロファイルのみ.Checked Then
            ' Button2 makes Cancel the default button, so pressing Enter cancels. Cancel stops
            ' before any check or write.
            If MessageBox.Show(rm.getString("T_SET_PROFILE"), rm.getString("TAITL"), MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        ' setTime is reused for each time field, and ConvSec fills it for the check that follows.
        ' mdfTSB keeps the CHANGE_TSB message to at most one per save, even when several fields
        ' fail the check.
        Dim setTime As Long = 0
        Dim remainder As Long = 0
        Dim mdfTSB As Boolean = False

        ' When ConvSec rejects the text, the save is abandoned with nothing written.
        If ConvSec(Ttxt_高温さらし時間.Text, Ttxt_高温さらし時間.Format, setTime) = False Then
            Exit Sub
        End If

        remainder = 0
        ' If TSB is chosen and the time is over 6000 s in whole minutes, TSA is chosen instead.
        ' Otherwise, any leftover seconds force TSB with a message. Example: 7200 s under TSB
        ' gives remainder 0, so TSA is chosen; 90 s gives remainder 30, so TSB is chosen. Over
        ' 6000 s with leftover seconds under TSB, nothing changes.
        remainder = setTime Mod 60
        If (setTime > 6000) And (_FrmInitCold.rdb_TSB.Checked = True) Then
            If remainder = 0 Then
                _FrmInitCold.rdb_TSA.Checked = True
            End If
        Else
            If (remainder <> 0) And (mdfTSB = False) Then
                MessageBox.Show(rm.getString("CHANGE_TSB"), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                _FrmInitCold.rdb_TSB.Checked = True
                mdfTSB = True
            End If
        End If

        ' Same minute check for the low-temperature field. Its result can undo a TSA/TSB switch
        ' made by the previous field.
        If ConvSec(Ttxt_低温さらし時間.Text, Ttxt_低温さらし時間.Format, setTime) = False Then
            Exit Sub
        End If

        remainder = 0
        remainder = setTime Mod 60
        If (setTime > 6000) And (_FrmInitCold.rdb_TSB.Checked = True) Then
            If remainder = 0 Then
                _FrmInitCold.rdb_TSA.Checked = True
            End If
        Else
            If (remainder <> 0) And (mdfTSB = False) Then
                MessageBox.Show(rm.getString("CHANGE_TSB"), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                _FrmInitCold.rdb_TSB.Checked = True
                mdfTSB = True
            End If
        End If

        ' In profile-only mode the 常温さらし時間 field is always checked; otherwise it is skipped under
        ' TSD and TSE.
        If _FrmInitCold.rdb_プロファイルのみ.Checked = True Then
            If ConvSec(Ttxt_常温さらし時間.Text, Ttxt_常温さらし時間.Format, setTime) = False Then
                Exit Sub
            End If

            remainder = 0
            remainder = setTime Mod 60
            If (setTime > 6000) And (_FrmInitCold.rdb_TSB.Checked = True) Then
                If remainder = 0 Then
                    _FrmInitCold.rdb_TSA.Checked = True
                End If
            Else
                If (remainder <> 0) And (mdfTSB = False) Then
                    MessageBox.Show(rm.getString("CHANGE_TSB"), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    _FrmInitCold.rdb_TSB.Checked = True
                    mdfTSB = True
                End If
            End If
        Else
            ' The empty branch means TSD and TSE schedules take no minute check on 常温さらし時間.
            If (_FrmInitCold.rdb_TSD.Checked = True) Or (_FrmInitCold.rdb_TSE.Checked = True) Then

            Else
                If ConvSec(Ttxt_常温さらし時間.Text, Ttxt_常温さらし時間.Format, setTime) = False Then
                    Exit Sub
                End If

                remainder = 0
                remainder = setTime Mod 60
                If (setTime > 6000) And (_FrmInitCold.rdb_TSB.Checked = True) Then
                    If remainder = 0 Then
                        _FrmInitCold.rdb_TSA.Checked = True
                    End If
                Else
                    If (remainder <> 0) And (mdfTSB = False) Then
                        MessageBox.Show(rm.getString("CHANGE_TSB"), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        _FrmInitCold.rdb_TSB.Checked = True
                        mdfTSB = True
                    End If
                End If
            End If
        End If

        Dim strFileName As String = ""
        ' Cancelling the dialog leaves the record, the title and _fileName untouched.
        If GetSaveFileName(strFileName) = True Then
            ' MOUSEカーソルを砂時計にする
            Cursor.Current = Cursors.WaitCursor
            ' フォームの入力内容をUpgmFileクラスに保存
            SaveFormValue()
            ' The title and _fileName change only when SaveFile reports success, so a later
            ' overwrite save targets the path just written.
            If _UpgmFile.SaveFile(strFileName) = True Then
                Me.Text = rm.getString("C_PROGRAM_EDITOR") & " - " & IO.Path.GetFileName(strFileName)
                _fileName = strFileName
            End If
            ' MOUSEカーソルを元に戻す
            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' [ファイル]-[上書き保存]メニューのクリックイベント
    ''' </summary>
    ''' <param name="sender">イベント発生元のオブジェクトを示す Object です。</param>
    ''' <param name="e">イベントデータを格納する EventArgs オブジェクトです。</param>
    ''' <remarks></remarks>
    Private Sub tsmFile_Update_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmFile_Update.Click
        ' プロファイル作成モードの場合は確認メッセージを表示（OKなら保存続行）
        If _FrmInitCold.rdb_プロファイルのみ.Checked Then
            If MessageBox.Show(rm.getString("T_SET_PROFILE"), rm.getString("TAITL"), MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        ' MOUSEカーソルを砂時計にする
        Cursor.Current = Cursors.WaitCursor
        ' フォームの入力内容をUpgmFileクラスに保存
        SaveFormValue()
        ' Writes to the current _fileName without the minute checks or a dialog. The SaveFile
        ' result is ignored and the title is not updated.
        Call _UpgmFile.SaveFile(_fileName)
        ' MOUSEカーソルを元に戻す
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' 保存先ファイル名の入手
    ''' </summary>
    ''' <param name="filename"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetSaveFileName(ByRef filename As String) As Boolean
        ' ディフォルトのディレクトリを設定
        Dim InitialDir As String = g_PrgInit.PrgInit.strFileDialogDir
        ' フォーカスを初期表示
        Etxt_パターン名称.Focus()

        ' Fallback order is the configured dialog folder, then the DATA folder under g_AppPath,
        ' then g_AppPath itself.
        If Not System.IO.Directory.Exists(InitialDir) Then
            If System.IO.Directory.Exists(g_AppPath & "\DATA") Then
                InitialDir = g_AppPath & "\DATA"
            Else
                InitialDir = g_AppPath
            End If
        End If

        With SaveFileDialog
            .InitialDirectory = InitialDir
            .Title = rm.getString("SAVEFILE")
            .AddExtension = True
            .DefaultExt = ".pgm"
            ' Suggests the current file's name without its folder, so the dialog opens in
            ' InitialDir rather than the last path.
            .FileName = IO.Path.GetFileName(_fileName).Trim
            .FilterIndex = 1
            ' Two filter entries. FilterIndex 1 preselects *.pgm, and DefaultExt supplies .pgm
            ' when the user types no extension.
            .Filter = rm.getString("PGFILE") & "(*.pgm)|*.pgm|" & rm.getString("JSONFILE") & "(*.json)|*.json"
            .CheckFileExists = False
            .CreatePrompt = False
            .OverwritePrompt = True

            ' The ByRef filename is set only on OK; on cancel the caller's string stays as it was.
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                filename = .FileName
                Return True
            Else
                Return False
            End If
        End With
    End Function

    ''' <summary>
    ''' フォームの入力内容をUpgmFileクラスに保存
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveFormValue()
        ' Code page 932 is Shift-JIS, so Japanese pattern names keep their characters; the arrays
        ' are cut or padded to the file's fixed lengths (16 and 64 bytes), as FilePut requires.
        _UpgmFile.r.pgm_index.para.pgm_name = System.Text.Encoding.GetEncoding(932).GetBytes(Etxt_パターン名称.Text)
        ReDim Preserve _UpgmFile.r.pgm_index.para.pgm_name(15)
        Ntxt_パターン番号.Save(_UpgmFile.r.pgm_index.pgm_no)
        ' Encoding.ASCII replaces each non-ASCII character with '?', so only the pattern name
        ' keeps Japanese text.
        _UpgmFile.r.pgm_index.cmmt = System.Text.Encoding.ASCII.GetBytes(txt_備考.Text)
        ReDim Preserve _UpgmFile.r.pgm_index.cmmt(63)

        ' ptn_type is 1 or 0 for 2ゾーン and 3 or 2 otherwise; the odd value marks 高温開始. Values pass
        ' through ntohl, so the field holds network byte order. If neither start radio is checked,
        ' the previous value stays.
        If _FrmInitCold.rdb_2ゾーン.Checked = True Then
            If rdb_高温開始.Checked = True Then
                _UpgmFile.r.pgm_index.para.ptn_type = ntohl(1)
            End If
            If rdb_低温開始.Checked = True Then
                _UpgmFile.r.pgm_index.para.ptn_type = ntohl(0)
            End If
        Else
            If rdb_高温開始.Checked = True Then
                _UpgmFile.r.pgm_index.para.ptn_type = ntohl(3)
            End If
            If rdb_低温開始.Checked = True Then
                _UpgmFile.r.pgm_index.para.ptn_type = ntohl(2)
            End If
        End If

        ' All eight steps get the same loop_stat and sv(2). The later 予冷 loop writes the same
        ' loop_stat fields again and sees the value left here.
        For hop As Integer = 0 To 7
            Ecmb_予熱.Save(_UpgmFile.r.pgm_step(hop).para.loop_stat)
            Ntxt_予熱温度.Save(_UpgmFile.r.pgm_step(hop).para.sv(2))
        Next

        Ntxt_高温さらし温度.Save(_UpgmFile.r.pgm_step(0).para.sv(0))
        Ttxt_高温さらし時間.Save(_UpgmFile.r.pgm_step(0).para.sv_time)

        ' The single 常温さらし時間 value is stored in both step 1 and step 3.
        Ttxt_常温さらし時間.Save(_UpgmFile.r.pgm_step(1).para.sv_time)
        Ttxt_常温さらし時間.Save(_UpgmFile.r.pgm_step(3).para.sv_time)

        Ntxt_低温さらし温度.Save(_UpgmFile.r.pgm_step(2).para.sv(0))
        Ttxt_低温さらし時間.Save(_UpgmFile.r.pgm_step(2).para.sv_time)

        Ntxt_サイクル数.Save(_UpgmFile.r.pgm_index.para.cycle)

        For hop As Integer = 0 To 7
            Ecmb_予冷.Save(_UpgmFile.r.pgm_step(hop).para.loop_stat)
            Ntxt_予冷温度.Save(_UpgmFile.r.pgm_step(hop).para.sv(3))
        Next

        ' These controls write into the same status word one after another, so each Save receives
        ' the value left by the one before.
        Ecmb_センサー位置.Save(_UpgmFile.r.pgm_index.para.status)


        Echk_エコ運転予熱.Save(_UpgmFile.r.pgm_index.para.status)
        Echk_エコ運転予冷.Save(_UpgmFile.r.pgm_index.para.status)
        Ecmb_節約運転.Save(_UpgmFile.r.pgm_index.para.status)

        ' Bits &HF0000 of status hold the さらし制御 code: &H10000 for time guarantee, &H40000 for
        ' quick exposure. Masks go through ntohl to match the stored byte order. Example: a status
        ' code of &H80000 with C_OFF_0 selected becomes &H10000.
        If _FrmInitCold.rdb_TSD.Checked = True OrElse _FrmInitCold.rdb_TSE.Checked = True OrElse _FrmInitCold.rdb_TSB.Checked = True Then
            'さらし制御
            Select Case Ecmb_さらし制御.SelectedItem.ToString()
                Case rm.getString("C_OFF_0")
                    If (_UpgmFile.r.pgm_index.para.status And ntohl(&H80000)) <> 0 Then
                        _UpgmFile.r.pgm_index.para.status = (_UpgmFile.r.pgm_index.para.status And Not ntohl(&HF0000)) Or ntohl(&H10000)
                    End If
                Case rm.getString("C_TM_GUARANTEE")
                    _UpgmFile.r.pgm_index.para.status = (_UpgmFile.r.pgm_index.para.status And Not ntohl(&HF0000)) Or ntohl(&H10000)
                Case rm.getString("C_QUICK_EXP")
                    _UpgmFile.r.pgm_index.para.status = (_UpgmFile.r.pgm_index.para.status And Not ntohl(&HF0000)) Or ntohl(&H40000)
            End Select

            '高湿多点監視[周期運転]
            If (_UpgmFile.r.pgm_index.para.pdt_mon_stat And ntohl(&H10)) <> 0 Then
                If (_UpgmFile.r.pgm_index.para.status And ntohl(&H80000)) <> 0 Then
                    _UpgmFile.r.pgm_index.para.status = (_UpgmFile.r.pgm_index.para.status And Not ntohl(&HF0000)) Or ntohl(&H10000)
                End If
            End If

            Ecmb_さらし制御.Save_OFF(_UpgmFile.r.pgm_index.para.status, _UpgmFile.r.pgm_index.para.pdt_mon_stat)

            '参照センサー
            Ecmb_参照センサー.DisabledValue = New Integer(0) {_UpgmFile.r.pgm_index.para.status}
            ' DisabledValue gets the raw status, but Save gets its ntohl conversion. Because the
            ' argument is a function result, no change Save makes through it can reach status. The
            ' Else branch passes status itself instead.
            Ecmb_参照センサー.Save(ntohl(_UpgmFile.r.pgm_index.para.status))

        Else
            Ecmb_さらし制御.Save_OFF(_UpgmFile.r.pgm_index.para.status, _UpgmFile.r.pgm_index.para.pdt_mon_stat)
            Ecmb_参照センサー.Save(_UpgmFile.r.pgm_index.para.status)
        End If

        '終了条件
        Ecmb_終了条件.Save(_UpgmFile.r.pgm_index.para.end_stat, _UpgmFile.r.pgm_index.para.end_stop_rsv)

        '試験中断
        Ecmb_試験中断.Save(_UpgmFile.r.pgm_index.para.ext_para(0))
        ' ext_para slots 0, 1 and 2 hold the 試験中断 choice, its cycle count and the 常温戻し choice.
        Ntxt_試験中断サイクル数.Save(_UpgmFile.r.pgm_index.para.ext_para(1))
        Ecmb_試験中断時の常温戻し.Save(_UpgmFile.r.pgm_index.para.ext_para(2))

        '除霜モード
        Ecmb_除霜モード.Save_OFF(_UpgmFile.r.pgm_index.para.def_status)

        '除霜サイクル数
        Ntxt_除霜サイクル数.Save(_UpgmFile.r.pgm_index.para.def_cycle)

        'テストエリア制御
        Ecmb_テストエリア制御.Save_OFF(_UpgmFile.r.pgm_index.para.def_status)

        'タイムシグナル1
        Ecmb_タイムシグナル1.Save_OFF(_UpgmFile.r.pgm_index.para.time_sig(0))
        'タイムシグナルOn1
        Ecmb_タイムシグナルOn1.Save_OFF(_UpgmFile.r.pgm_index.para.time_sig(0))
        'タイムシグナルOnTIME1
        Ntxt_タイムシグナルOntime1.Save(_UpgmFile.r.pgm_index.para.sig_ontime(0))
        'タイムシグナル2
        Ecmb_タイムシグナル2.Save_OFF(_UpgmFile.r.pgm_index.para.time_sig(1))
        'タイムシグナルOn2
        Ecmb_タイムシグナルOn2.Save_OFF(_UpgmFile.r.pgm_index.para.time_sig(1))
        'タイムシグナルOnTIME2
        Ntxt_タイムシグナルOntime2.Save(_UpgmFile.r.pgm_index.para.sig_ontime(1))

        '温度過昇防止
        Ntxt_温度過昇防止.Save(_UpgmFile.r.pgm_index.para.lmt_dv_hi)

        '温度過冷防止
        Ntxt_温度過冷防止.Save(_UpgmFile.r.pgm_index.para.lmt_dv_low)

        '前処理
        Ecmb_前処理.Save(_UpgmFile.r.pgm_index.para.cyc_start_rsv)

        '前処理温度
        Ntxt_前処理温度.Save(_UpgmFile.r.pgm_index.para.bef_run_sv(0))

        '前処理時間
        Ttxt_前処理時間.Save(_UpgmFile.r.pgm_index.para.bef_run_time)

        '後処理
        Ecmb_後処理.Save(_UpgmFile.r.pgm_index.para.end_stop_rsv)

        '後処理温度
        Ntxt_後処理温度.Save(_UpgmFile.r.pgm_index.para.aft_run_sv(0))

        '後処理時間
        Ttxt_後処理時間.Save(_UpgmFile.r.pgm_index.para.aft_run_time)

        '高湿多点監視[周期運転]
        '当該項目の前項目がTSAの場合に状態をクリア
        If _FrmInitCold.rdb_TSA.Checked = True Then
            ' The TSA trigger control clears its state in pdt_mon_stat only under TSA; the general
            ' trigger control below runs for every schedule.
            Ecmb_トリガー機能_TSA.Save_OFF(_UpgmFile.r.pgm_index.para.pdt_mon_stat)
        End If
        '高湿多点監視[それ以外]
        Ecmb_トリガー条件.Save_OFF(_UpgmFile.r.pgm_index.para.pdt_mon_stat)

        '異常時
        Ecmb_センサー.Save_OFF(_UpgmFile.r.pgm_index.para.pdt_mon_stat)

        '強制さらし移行時間
        Ttxt_強制さらし移行時間.Save(_UpgmFile.r.pgm_index.para.stt_frc_skip_time)

        '補助冷却
        Ecmb_補助冷却.Save(_UpgmFile.r.pgm_index.para.status)

        '-------------------------------------------------
        '   新形式の設定(UpgmFileクラスに保存)
        '-------------------------------------------------
        With _FrmInitCold
            '　試験スケジュール(パターン種別)
            If .rdb_TSA.Checked = True Then
                ' Header codes are TSA 0, TSD 1, TSE 2 and TSB 3. They are stored directly without
                ' ntohl, and if no radio is checked the old value stays.
                _UpgmFile.r.header.d_pattern_type = 0
            ElseIf .rdb_TSD.Checked = True Then
                _UpgmFile.r.header.d_pattern_type = 1
            ElseIf .rdb_TSE.Checked = True Then
                _UpgmFile.r.header.d_pattern_type = 2
            ElseIf .rdb_TSB.Checked = True Then
                _UpgmFile.r.header.d_pattern_type = 3
            End If

            ' 試験モード
            _UpgmFile.r.header.d_type = CInt(IIf(.rdb_プロファイルのみ.Checked = True, 1, 0))

            ' 2槽タイプ
            _UpgmFile.r.header.d_chamber_type_d = CInt(IIf(.rdb_3ゾーン.Checked = True, 1, 0))

            ' 試料温度制御
            .Echk_試料温度制御.Save(_UpgmFile.r.header.d_pgm_data_info)
            ' 試料温度モニタ
            .Echk_試料温度モニタ.Save(_UpgmFile.r.header.d_pgm_data_info)
            ' 試料温度モニター3点増設
            .Echk_試料温度モニター3点増設.Save(_UpgmFile.r.header.d_pgm_data_info)
            ' 補助冷却
            .Echk_補助冷却.Save(_UpgmFile.r.header.d_ref_data)

            ' 予熱温度上限
            .Ntxt_予熱温度上限.Save(_UpgmFile.r.header.base_sv_max(0, 2))
            ' 高温さらし温度上限
            .Ntxt_高温さらし温度上限.Save(_UpgmFile.r.header.base_sv_max(0, 0))
            ' 低温さらし温度下限
            .Ntxt_低温さらし温度下限.Save(_UpgmFile.r.header.base_sv_min(1, 0))
            ' 予冷温度下限
            .Ntxt_予冷温度下限.Save(_UpgmFile.r.header.base_sv_min(0, 3))
        End With
    End Sub

    ''' <summary>
    ''' [環境試験プログラム作成用エディタの終了]メニューのクリックイベント
    ''' </summary>
    ''' <param name="sender">イベント発生元のオブジェクトを示す Object です。</param>
    ''' <param name="e">イベントデータを格納する EventArgs オブジェクトです。</param>
    ''' <remarks></remarks>
    Private Sub tsmFile_End_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmFile_End.Click
        ' Ends the application straight away, with no save or confirmation in this handler.
        Application.[Exit]()
    End Sub

    '[設定]-[試験スケジュールの設定]メニューのクリックイベント
    Private Sub TSM_Edit_Chang_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSM_Edit_Chang.Click
        ' Opens the schedule settings form, whose radio buttons control the checks and the header
        ' values above.
        FrmInitColdShow()
    End Sub

End Class
