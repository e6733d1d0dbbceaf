' Loads and saves a fixed-length binary recipe record made of a header, one program index and
' eight steps, moved whole by the VB runtime FileGet and FilePut calls. ReadFile checks the file
' length and the header constants, and the record it reads lands in the shared field r. It then
' loads four initial program indexes from an INIT folder beside the application into the public
' TS* fields and sets one flag per file. SaveFile writes r back as it stands, so any edits made to
' r between the two calls are what reach disk. Failures are reported by message boxes and a False
' result rather than by exceptions.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Runtime.InteropServices

''' <summary>
''' Holds one recipe record in r plus four reference indexes, with no constructor; every field
''' starts empty until ReadFile runs.
''' </summary>
Public Class UpgmFile
    ''' <summary>
    ''' Field order here is the order FileGet and FilePut read and write, so reordering or resizing
    ''' any member changes the file layout.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)>
    Public Structure UPGM_FILE
        Dim header As _UPGM_FILE_HEAD
        Dim pgm_index As DB_PGM_INDEX
        ''' <summary>
        ''' Upper bound 7 gives eight DB_PGM_STEP entries following the index.
        ''' </summary>
        <VBFixedArray(7)> Dim pgm_step() As DB_PGM_STEP
    End Structure

    ''' <summary>
    ''' Shared record: ReadFile overwrites it and SaveFile writes it unchanged.
    ''' </summary>
    Public r As UPGM_FILE
    Const VER_CHAR_NUM As Integer = 16
    Const LOOP_MAX As Integer = 8
    Const PTN_CMT_CHAR_NUM As Integer = 64
    Const PGM_FILE_NAME As Integer = 64
    Const REF_UNIT_MAX As Integer = 4
    Const USR_DO_MAX As Integer = 32
    Const PTN_CHAR_NUM As Integer = 16

    ''' <summary>
    ''' ReadFile requires both the file length and the header's f_size to equal 3024 bytes, and
    ''' f_head_size to equal 1180.
    ''' </summary>
    Const PGFILE_SIZE As Integer = 3024
    Const PGFILE_HEADERSIZE As Integer = 1180
    Const PGFILE_VER As Integer = 1
    Const PGFILE_VERDUMSIZE As Integer = 2
    ''' <summary>
    ''' The header's f_type must equal this value, together with f_ver equal to PGFILE_VER, for
    ''' ReadFile to accept the file.
    ''' </summary>
    Const PGFILE_KIND As Integer = 16
    Public Const STRPRG As String = ".pgm"

    '1) (1) ｒｒｒｒ１２３４５：室全体，２：機種コード，３：機番，
    '   ４：モデル No. ５：シリアル No.

    '  *-- レシピファイル関連 ----------------------

    <StructLayout(LayoutKind.Sequential, Pack:=1)>
    Public Structure _UPGM_FILE_HEAD
        Dim f_size As Integer   '1) (4) 3024
        Dim f_head_size As Integer   '1) (4) 1180
        Dim f_ver As Short   '1) (2) 1
        Dim f_ver_sub As Short   '1) (2)
        Dim f_type As Integer   '1) (4)
        ''' <summary>
        ''' VER_CHAR_NUM - 1 is an upper bound of 15, so each of these byte arrays holds 16 bytes,
        ''' matching the (16) noted beside it.
        ''' </summary>
        <VBFixedArray(VER_CHAR_NUM - 1)> Dim f_work() As Byte   '1) (16)
        Dim chb_model_no As Integer   '1) (4) <- IdModel
        Dim chb_id_model As Integer   '1) (4) <- IdSerial
        Dim chb_id_serial As Integer   '1) (4)
        <VBFixedArray(3)> Dim chb_work1() As Byte   '1) (4)
        <VBFixedArray(VER_CHAR_NUM - 1)> Dim chb_dispsw_ver() As Byte   '1) (16)
        <VBFixedArray(VER_CHAR_NUM - 1)> Dim chb_ctrlsw_ver() As Byte   '1) (16)
        <VBFixedArray(VER_CHAR_NUM - 1)> Dim chb_ladder_ver() As Byte   '1) (16)
        <VBFixedArray(VER_CHAR_NUM - 1)> Dim chb_dispdd_ver() As Byte   '1) (16)
        <VBFixedArray(VER_CHAR_NUM - 1)> Dim chb_work2() As Byte   '1) (16)
        Dim d_pgm_ptn_max As Integer    '1) (4) 最大パターン数
        Dim d_pgm_step_max As Integer    '1) (4) 最大ステップ数
        Dim d_index_size As Integer    '1) (4) DB_PGM_INDEXのサイズ
        Dim d_step_size As Integer    '1) (4) DB_PGM_STEPのサイズ
        Dim d_type As Integer    '1) (4) パターンファイルリード用
        Dim d_pattern_type As Integer    '1) (4) Counting / Alarm / Rate / Ramp and Soak 
        <VBFixedArray(7)> Dim d_work() As Byte    '1) (8) 
        ''' <summary>
        ''' Bounds (1, 7) make a 2 by 8 array, so each of these two fields holds 16 Integers, or 64
        ''' bytes.
        ''' </summary>
        <VBFixedArray(1, 7)> Dim base_sv_min(,) As Integer ' 4:基準±最小幅(分割小数点)
        <VBFixedArray(1, 7)> Dim base_sv_max(,) As Integer ' 4:基準±最大幅(分割小数点)
        <VBFixedArray(7)> Dim low_limit_min() As Integer   ' 4:最小下限値(分割小数点)
        <VBFixedArray(7)> Dim hi_limit_max() As Integer   ' 4:最大上限値(分割小数点)
        Dim d_chamber_type As Integer    ' 4:チャンバタイプ
        Dim d_chamber_type_d As Integer    ' 4:
        Dim d_time_sv_min As Integer     ' 4:移行時間下限
        Dim d_time_sv_max As Integer     ' 4:移行時間上限
        Dim d_use_loop As Integer     ' 4:使用ループ数
        Dim d_pgm_data_info As Integer     ' 4 0:時間×温湿度 1:温度×時間 2:温度×湿度
        Dim d_opt_data As Integer     ' 4:目標値（分割小数点）
        <VBFixedArray(7)> Dim d_limit_chk_hi() As Integer ' 4:制限上上限値 (limit_chk)(分割小数点) *1.2.1.0*　制限上上限値 実装の為追加 (DB_PGM_STEP.para は途中で変更されたので Unit分のデータ保持)
        <VBFixedArray(7)> Dim d_limit_chk_low() As Integer ' 4:制限下下限値 (limit_chk)(分割小数点) *1.2.1.0*　制限上上限値 実装の為追加 (DB_PGM_STEP.para は途中で変更されたので Unit分のデータ保持)
        Dim d_pre_run_sv_max As Integer     ' 4:予備運転設定最大値
        Dim d_pre_run_sv_min As Integer     ' 4:予備運転設定最小値
        Dim d_aft_run_sv_max As Integer     ' 4:後書き設定最大値
        Dim d_aft_run_sv_min As Integer     ' 4:後書き設定最小値
        Dim d_time_format As Integer     ' 4:時間表示フォーマット 0x10:TYPE1(h) 0x11:TYPE1(m) 0x00:TYPE2(h´m") 0x01:TYPE2(m´s") 0x02:TYPE2(m'0")
        ''' <summary>
        ''' Upper bound REF_UNIT_MAX gives five elements here, while ref_manu in INDEX_PARA uses
        ''' REF_UNIT_MAX - 1 and so holds four.
        ''' </summary>
        <VBFixedArray(REF_UNIT_MAX)> Dim d_wk_ch() As Integer     ' 5:dispdd 用ワーク
        Dim d_limit_hi_flag As Integer     ' 制限上限 D5820=-1 の場合 H ( 0 or 1 )
        Dim d_limit_low_flag As Integer     ' 制限下限 D5840=-1 の場合 L ( 0 or 1 )
        Dim d_limit_hi_dv_flag As Integer     ' 制限上上限 D5818=-1 の場合 HH ( 0 or 1 )
        Dim d_limit_low_dv_flag As Integer     ' 制限下下限 D5841=-1 の場合 LL ( 0 or 1 )
        Dim d_check_flag As Integer     ' 再生チェック D87 = -1 の場合 ( 0 or 1 )
        Dim d_set_eff_dig As Integer     ' 有効設定桁数
        Dim d_ref_data As Integer     ' 参照元データ 0:温度 ( 5879 ) 1:湿度 ( 5880 )
        <VBFixedArray(7)> Dim work() As Byte
        ''' <summary>
        ''' The header ends with its own program index, separate from UPGM_FILE.pgm_index and from
        ''' the four TS* indexes loaded from the INIT folder.
        ''' </summary>
        Dim init_pgm_index As DB_PGM_INDEX
    End Structure

    ''' <summary>
    ''' Filled in place by readInitFile during each successful ReadFile; each is meaningful only
    ''' when its matching flag below is True.
    ''' </summary>
    Public TSA_init_pgm_index As DB_PGM_INDEX
    Public TSD_init_pgm_index As DB_PGM_INDEX
    Public TSE_init_pgm_index As DB_PGM_INDEX
    Public TSB_init_pgm_index As DB_PGM_INDEX

    ''' <summary>
    ''' Set from readInitFile's result, so False means the matching index was not loaded on the last
    ''' ReadFile.
    ''' </summary>
    Public TSAinit As Boolean
    Public TSDinit As Boolean
    Public TSEinit As Boolean
    Public TSBinit As Boolean

    <StructLayout(LayoutKind.Sequential, Pack:=1)>
    Public Structure DB_PGM_INDEX
        Dim pgm_no As Integer
        Dim step_cnt As Integer    ' 3:ステップ数
        Dim status As Integer    ' 3:状態
        ' D3030 6 TMP[1]
        <VBFixedArray(PTN_CMT_CHAR_NUM - 1)> Dim cmmt() As Byte ' 3:制御コメント
        <VBFixedArray(PGM_FILE_NAME - 1)> Dim fname() As Byte  ' 0 : ファイル名称
        ' D3036-7 6 TMP[1]
        Dim para As INDEX_PARA  ' 3:セットパラメータ
        <VBFixedArray(7)> Dim work() As Integer  '1:ワーク(7)
    End Structure

    <StructLayout(LayoutKind.Sequential, Pack:=1)>
    Public Structure DB_PGM_STEP
        Dim step_no As Integer     ' 1:ステップ番号
        Dim status As Integer     ' 3:状態
        Dim para As STEP_PARA     ' 3:セットパラメータ
        <VBFixedArray(7)> Dim work() As Integer     '1:ワーク(7)
    End Structure
    <StructLayout(LayoutKind.Sequential, Pack:=1)>
    Public Structure STEP_PARA
        Dim status As Integer     ' 4 ステータス
        Dim loop_stat As Integer     ' 4 LOOP ループ／ループエンド
        Dim sv_time As Integer     ' 4 時間設定 
        <VBFixedArray(7)> Dim sv() As Integer ' 温度×時間 ( 複数の温湿度時間を指定して１ステップとする ) 
        <VBFixedArray(7)> Dim ext_para() As Integer ' 拡張パラメータ（制御温度コード［TSE Teperature Data Code］ ) 
        <VBFixedArray(7)> Dim ext_para2() As Integer ' 拡張パラメータ2 31158用
    End Structure
    <StructLayout(LayoutKind.Sequential, Pack:=1)>
    Public Structure INDEX_PARA
        Dim status As Integer     ' 状態 ( 0 - 213-2 15 ) 0:unused ( default = 0 )
        Dim ptn_type As Integer     ' パターンタイプ ( Counting / Alarm / Rate / Ramp and Soak ) ( default = normal )
        Dim cycle As Integer     ' 繰り返し回数 ( default = 0 )
        Dim ref_stat As Integer     ' 温度と温湿度 ( default = normal )
        ' 自動制御設定（１～３）
        <VBFixedArray(REF_UNIT_MAX - 1)> Dim ref_manu() As Integer  ' 手動制御設定（１～３）
        Dim def_status As Integer     ' 初期状態 ( default = 0 )
        Dim def_cycle As Integer     ' 初期繰り返し回数 ( default = 1 )
        Dim lmt_dv_hi As Integer   ' 警報（上上限）*1.2.1.0* 実装の為追加
        Dim lmt_dv_low As Integer   ' 警報（上下上限）*1.2.1.0* 実装の為追加
        ' 以下 seq[seq_num-1] 代入 END
        <VBFixedArray(USR_DO_MAX - 1)> Dim time_sig() As Integer     ' 出力信号のＯＮ／ＯＦＦ ( 0 - 213-2 15 ) 0:Off 
        <VBFixedArray(USR_DO_MAX - 1)> Dim sig_ontime() As Integer     ' 出力信号のタイミング(0 〜 999)
        ' RUN前後に戻す場合（31158）
        <VBFixedArray(7)> Dim bef_run_sv() As Integer     ' 予備運転 設定                                                      ' 設定設定時間 ( 0 - 213-2 15 ) 
        Dim bef_run_time As Integer     ' 予備運転 設定時間 (Sec)
        <VBFixedArray(7)> Dim aft_run_sv() As Integer     ' 後書き　設定                                                      ' 設定設定時間 ( 0 - 213-2 15 ) 
        Dim aft_run_time As Integer     ' 後書き　設定時間 (Sec)
        ' PID制御を使わない（旧24648)
        Dim pdt_ctrl_enb As Integer     ' 0;使用しない strsens[4] 
        Dim pdt_ctrl_dev_max As Integer     ' 1;設定偏差上(%) sens[4] 
        Dim pdt_ctrl_dev_min As Integer     ' 1;設定偏差下(%) sens[4] 
        Dim pdt_mon_stat As Integer     ' 1;運転中の終生データ方法 sens[4] 
        ' RUN中パラメータ（旧24934）
        Dim end_stat As Integer     ' 0:運転終了時の制御方法（停止，ループ，定常運転）*22931と合わせる runp.endsw 
        Dim end_stop_rsv As Integer     ' 1:運転終了時の保留　0:Not Stop ( 旧24937 )
        Dim cyc_start_rsv As Integer     ' 1:繰り返し運転時の保留　1:Hold at Start ( 旧24938 )
        Dim w_date As Integer   ' work for Date and Time ☆DB_PGM_INDEX
        '------------------------------------------------↑↑↑
        <VBFixedArray(PTN_CHAR_NUM - 1)> Dim pgm_name() As Byte ' 使用していない
        Dim stt_frc_skip_time As Integer     ' STTモニタでジャンプする時間*CU-220と同じ* ☆DB_PGM_INDEX
        <VBFixedArray(6)> Dim ext_para() As Integer ' 拡張パラメータ（制御温度コード［TSE Teperature Data Code］ ) 
        <VBFixedArray(7)> Dim ext_para2() As Integer ' 拡張パラメータ2 31158用
    End Structure

    ''' <summary>
    ''' Declared without a return type, so under Option Strict Off it returns an Object holding a
    ''' Boolean.
    ''' </summary>
    Function ReadFile(ByVal filename As String)
        ' An empty name returns False with no message.
        If "" = filename Then Return False
        Try
            ' FileLen throws for a missing or unreadable file; the Catch sends that case to the
            ' same message as a wrong length.
            If FileLen(filename) <> PGFILE_SIZE Then GoTo fileError
        Catch ex As Exception
            GoTo fileError
        End Try
        Dim FNum As Integer = FreeFile()
        Try
            ' このファイルには 1 バイトごとのアクセスでアクセスできます。
            FileOpen(FNum, filename, OpenMode.Binary)
            ' r is overwritten before the header is checked, so a file rejected below still leaves
            ' its contents in r.
            FileGet(FNum, r)
            FileClose(FNum)
        Catch ex As Exception
            FileClose(FNum)
            GoTo fileError
        End Try
        With r.header
            ' Any mismatch among the four header values falls through to the generic read error.
            If PGFILE_SIZE <> .f_size OrElse PGFILE_HEADERSIZE <> .f_head_size OrElse PGFILE_VER <> .f_ver OrElse PGFILE_KIND <> .f_type Then GoTo fileError
            ' Pattern types above 3 get their own message and return False without the generic
            ' one; negative values pass this test.
            If 3 < CInt(.d_pattern_type) Then
                MessageBox.Show(MsgStrAdjustment(rm.getString("T_READ_ERR_CUSTOM")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            ' The four loads run independently: a missing file shows its own message and clears
            ' its flag, but ReadFile still returns True.
            TSAinit = readInitFile(TSA_init_pgm_index, "pgm_index_ini_TSA.bin")
            TSDinit = readInitFile(TSD_init_pgm_index, "pgm_index_ini_TSD.bin")
            TSEinit = readInitFile(TSE_init_pgm_index, "pgm_index_ini_TSE.bin")
            TSBinit = readInitFile(TSB_init_pgm_index, "pgm_index_ini_TSB.bin")

            Return True
        End With
' Reached only through GoTo from the length, read and header checks above.
fileError:
        MessageBox.Show(MsgStrAdjustment(rm.getString("T_READ_ERR1")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Return False
    End Function

    ''' <summary>
    ''' Reads one DB_PGM_INDEX from the INIT subfolder of the application directory straight into
    ''' the caller's variable through ByRef.
    ''' </summary>
    Private Function readInitFile(ByRef init_pgm_index As DB_PGM_INDEX, ByVal filename As String) As Boolean
        Dim FNum As Integer = FreeFile()
        Dim path As String = My.Application.Info.DirectoryPath & "\INIT\" & filename
        ' A missing file leaves the caller's index untouched and returns False after a message.
        If Not File.Exists(path) Then
            MessageBox.Show("File Not Exist" & vbCrLf & path, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        Try
            ' このファイルには 1 バイトごとのアクセスでアクセスできます。
            FileOpen(FNum, path, OpenMode.Binary)
            ' FileGet fills the structure field by field from the start of the file; the file's
            ' length is not checked here.
            FileGet(FNum, init_pgm_index)
            FileClose(FNum)
            Return True
        Catch ex As Exception
            FileClose(FNum)
            MessageBox.Show("File Read Error" & vbCrLf & ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Returns True unconditionally without examining r.
    ''' </summary>
    Function Check()
        Return True
    End Function

    ''' <summary>
    ''' Writes r in binary unless the name ends in .json, returning True on success and False after
    ''' a message on failure.
    ''' </summary>
    Public Function SaveFile(ByVal fileName As String) As Boolean
        Try
            ' The extension test trims the name and ignores case, so "A.JSON " counts; for .json
            ' the method returns True below without writing anything.
            If String.Compare(Path.GetExtension(fileName.Trim), ".json", True) <> 0 Then
                Dim FNum As Integer = FreeFile()
                ' オープン順 1 , 2 , 1 でエラー
                ' このファイルには 1 バイトごとのアクセスでアクセスできます。
                FileOpen(FNum, fileName, OpenMode.Binary)
                Try
                    ' FileOpen sits outside this inner Try, so a failure to open reaches the outer
                    ' Catch, shows the message and returns False at the end.
                    FilePut(FNum, r)
                    FileClose(FNum)
                    Return True
                Catch ex As Exception
                    FileClose(FNum)
                    MessageBox.Show(rm.getString("FILE_WRITE_ERR") & vbCrLf & ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End Try
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(rm.getString("FILE_WRITE_ERR") & vbCrLf & ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return False
    End Function
End Class
