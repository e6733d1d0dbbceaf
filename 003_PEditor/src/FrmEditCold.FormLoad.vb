' Hosts the editor form for one file, plus bit helpers on 32-bit integers, some of which byte-swap
' their masks. Show stores the file name. The Shown handler then reads and checks the file through
' _UpgmFile and, on success, runs FrmInitColdShow before revealing the form. On failure it closes
' the form and either reveals frm_FileNavi or ends the application. The IsSetUpgmValue flag marks
' control changes made by code rather than by the user, and the IsTSx functions compare the file
' header's pattern type with the radio buttons on _FrmInitCold.
Imports System.IO

Partial Public Class FrmEditCold
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Always reverses the four bytes, whatever the host order; on a little-endian host
    ''' &amp;H00000001 becomes &amp;H01000000.
    ''' </summary>
    Private Function ntohl(ByVal val As Integer) As Integer

        Dim b() As Byte = BitConverter.GetBytes(val)
        Array.Reverse(b)
        Return BitConverter.ToInt32(b, 0)

    End Function

    ''' <summary>
    ''' Returns 1 when the bit is set, else 0; e.g. val 5, bit 2 gives 5 And 4 = 4, so 1. VB masks
    ''' an Integer shift count to its low five bits, so bit 32 acts as bit 0.
    ''' </summary>
    Private Function IsBitOn(ByVal val As Integer, ByVal bit As Integer) As Integer

        Dim i As Integer
        i = CInt(IIf((val And (1 << bit)) = 0, 0, 1))
        Return i

    End Function

    ''' <summary>
    ''' Sets the bit in the caller's variable through ByRef; the untyped result is always True, so
    ''' it carries no status.
    ''' </summary>
    Private Function BitOn(ByRef val As Integer, ByVal bit As Integer)

        val = val Or (1 << bit)

        Return True

    End Function

    ''' <summary>
    ''' Clears the bit; e.g. val 7, bit 1 gives 7 And Not 2 = 5.
    ''' </summary>
    Private Function BitOff(ByRef val As Integer, ByVal bit As Integer)

        val = val And (Not (1 << bit))

        Return True

    End Function

    ''' <summary>
    ''' The mask is byte-swapped before the Or, so bit numbers count within the byte-reversed value;
    ''' on a little-endian host bit 8 sets &amp;H00010000 instead of &amp;H100.
    ''' </summary>
    Private Function BitOnL(ByRef val As Integer, ByVal bit As Integer)

        val = val Or ntohl(1 << bit)

        Return True

    End Function

    ''' <summary>
    ''' Not is applied before the swap, so the mask keeps every other bit; bit 8 gives
    ''' &amp;HFFFFFEFF, swapped to &amp;HFFFEFFFF, clearing &amp;H00010000 to match BitOnL.
    ''' </summary>
    Private Function BitOffL(ByRef val As Integer, ByVal bit As Integer)

        val = val And ntohl((Not (1 << bit)))

        Return True

    End Function

    ''' <summary>
    ''' While True, control changes count as made by code; OnEnabledChanged holds it True while the
    ''' controls blank and restore.
    ''' </summary>
    Private IsSetUpgmValue As Boolean = False
    ''' <summary>
    ''' Filled from the resources only while empty, so later calls reuse the first fetched title.
    ''' </summary>
    Private strTaitol As String = String.Empty

    ''' <summary>
    ''' Filled by ReadFile in the Shown handler; its header's pattern type feeds IsTSxToTSxChanged.
    ''' </summary>
    Private _UpgmFile As New UpgmFile    '初期低温冷却系ﾌｧｲﾙ用

    ''' <summary>
    ''' Its TSA, TSD, TSE and TSB radio buttons are read by IsTSxToTSxChanged.
    ''' </summary>
    Private _FrmInitCold As New FrmInitCold
    '------------------------------------------------------

    Public Sub New()

        ' Raised before InitializeComponent so values the designer code assigns to controls are
        ' not taken as edits.
        IsSetUpgmValue = True
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Nothing in the program disables this form: Mono does, while any modal dialog shows. Its controls then
    ''' blank and restore themselves in turn, which must not reach their handlers as edits.
    ''' </summary>
    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        ' The earlier value is restored rather than forced to False, so a flag already raised by
        ' other code stays raised.
        Dim setting As Boolean = IsSetUpgmValue
        IsSetUpgmValue = True
        MyBase.OnEnabledChanged(e)
        IsSetUpgmValue = setting
    End Sub

    Public Overloads Sub Show(ByVal owner As System.Windows.Forms.IWin32Window, ByVal fileName As String)

        ' Stored before showing, because the Shown handler reads this name and the title is built
        ' from it.
        Me._fileName = fileName
        MyBase.Show(owner)

        '最前面フラグを落とす。
        Me.TopMost = False

    End Sub

    Private Sub FrmEditCold_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The menu item for the language in use is disabled, leaving the other to pick; values
        ' other than 0 or 1 leave both as designed.
        If g_PrgInit.PrgInit.lngLang = 0 Then

            TSM_Language_J.Enabled = False
            TSM_Language_E.Enabled = True

        ElseIf g_PrgInit.PrgInit.lngLang = 1 Then

            TSM_Language_J.Enabled = True
            TSM_Language_E.Enabled = False

        End If

        ' Moves focus onto btnDummy rather than the first input control.
        Me.btnDummy.Focus()

    End Sub

    Private Sub LoadLabelText()

        If strTaitol = String.Empty Then strTaitol = rm.getString("C_PROGRAM_EDITOR")
        Me.Text = strTaitol & " - " & IO.Path.GetFileName(Me._fileName)

        Dim bmpImage As Object

        bmpImage = New Bitmap(My.Resources.Print)
        ' RGB packs the colour in OLE order, which FromOle converts back; the light-yellow (255,
        ' 255, 153) background becomes transparent.
        bmpImage.MakeTransparent(ColorTranslator.FromOle(RGB(255, 255, 153)))
        Me.cmd_Print.Image = bmpImage
        bmpImage = New Bitmap(My.Resources.Save)
        bmpImage.MakeTransparent(ColorTranslator.FromOle(RGB(255, 255, 153)))
        Me.cmd_Save.Image = bmpImage

        ' 表示中の言語の文字
        Me.tsmFile.Text = rm.getString("C_FILE")
        Me.tsmFile_Open.Text = rm.getString("C_OPEN")
        Me.tsmFile_Update.Text = rm.getString("C_SAVE")
        Me.tsmFile_Save.Text = rm.getString("C_SAVE_AS")
        Me.tsmFile_End.Text = rm.getString("C_EXIT")
        Me.tsmEdit.Text = rm.getString("M_EDIT")
        Me.TSM_Edit_Chang.Text = rm.getString("M_CHANG")
        Me.TSM_HELP.Text = rm.getString("C_HELP")
        Me.TSM_Help_Ver.Text = rm.getString("C_VERSION")
        Me.TSM_LANGUAGE.Text = rm.getString("LANGUAGE_M")
        Me.TSM_Language_J.Text = rm.getString("LANGUAGE_J_M")
        Me.TSM_Language_E.Text = rm.getString("LANGUAGE_E_M")
        Me.cmd_Save.Text = rm.getString("GR_SAVE")
        Me.cmd_Print.Text = rm.getString("GR_PRINT")
        Me.lab_パターン名称.Text = rm.getString("C_PATTERN_NAME")
        Me.lab_パターン番号.Text = rm.getString("C_PATTERN_SLOT")
        Me.lab_備考.Text = rm.getString("C_REMARKS")
        Me.grb_基本条件.Text = rm.getString("C_BASIC_PROFILES")
        Me.lab_予熱.Text = rm.getString("C_PREHEAT")
        Me.rdb_高温開始.Text = rm.getString("C_HI_START")
        Me.rdb_低温開始.Text = rm.getString("C_LOW_START")
        Me.lab_高温さらし.Text = rm.getString("C_HI_TEMP_EXP")
        Me.lab_常温さらし.Text = rm.getString("C_AMB_EXP")
        Me.lab_低温さらし.Text = rm.getString("C_LOW_TEMP_EXP")
        Me.lab_サイクル数.Text = rm.getString("C_CYCLE_COUNT")
        Me.lab_予冷.Text = rm.getString("C_PRECOOL")
        Me.grb_詳細条件.Text = rm.getString("C_DETAILS")
        Me.lab_センサー位置.Text = rm.getString("C_SELECT_SENSOR")
        Me.lab_エコ運転.Text = rm.getString("C_ECO_MODE")
        Me.Echk_エコ運転予熱.Text = rm.getString("C_PREHEAT")
        Me.Echk_エコ運転予冷.Text = rm.getString("C_PRECOOL")
        Me.lab_節約運転.Text = rm.getString("C_ECO_MODE_")
        Me.lab_さらし制御.Text = rm.getString("C_EXP_CTRL")
        Me.lab_参照センサー.Text = rm.getString("C_REFER_SENSOR")
        Me.lab_終了条件.Text = rm.getString("C_END_MODE")
        Me.lab_試験中断.Text = rm.getString("C_TEST_SUSPEND")
        Me.lab_試験中断サイクル数.Text = rm.getString("C_TEST_SUSPEND_CYCLE")
        Me.lab_試験中断時の常温戻し.Text = rm.getString("C_TEST_SUSPEND_AMB")
        Me.grb_除霜.Text = rm.getString("C_DEFROST")
        Me.lab_除霜モード.Text = rm.getString("C_DEF_MODE")
        Me.lab_除霜サイクル数.Text = rm.getString("C_DEF_CYCLE_COUNT")
        Me.lab_テストエリア制御.Text = rm.getString("C_TEST_AREA_CTRL___VBNEWLINE___TO_DEFROST_END")
        Me.grb_出力.Text = rm.getString("C_OUTPUT")
        Me.lab_タイムシグナル.Text = rm.getString("C_TIME_SIGNAL")
        Me.grb_全般.Text = rm.getString("C_OVERALL")
        Me.lab_温度過昇防止.Text = rm.getString("C_OVER_HEAT_PRV")
        Me.lab_温度過冷防止.Text = rm.getString("C_OVER_COOL_PRV")
        Me.lab_前処理.Text = rm.getString("C_PRE_PROC")
        Me.lab_後処理.Text = rm.getString("C_POST_PROC")
        Me.grb_オプション.Text = rm.getString("C_OPTION")
        Me.lab_補助冷却.Text = rm.getString("C_AUX_COOL")
        Me.grb_試料温度モニター.Text = rm.getString("C_MONITOR_PRODUCT_TEMP")
        Me.grb_試料温度トリガー.Text = rm.getString("C_PRODUCT_TEMP_TRIGGER")
        Me.lab_トリガー機能.Text = rm.getString("C_TRIGGER_FUNCTION")
        Me.lab_センサー_TSA.Text = rm.getString("C_SENSOR")
        Me.lab_センサー_TSD.Text = rm.getString("C_SENSOR")
        Me.lab_強制さらし移行時間_TSA.Text = rm.getString("C_FORCED_EXP_SHIFT_TIME")
        Me.lab_強制さらし移行時間_TSD.Text = rm.getString("C_FORCED_EXP_SHIFT_TIME")
        Me.lab_分_TSA.Text = rm.getString("C_MINS")
        Me.lab_分_TSD.Text = rm.getString("C_MINS")
        Me.lab_秒1.Text = rm.getString("C_SEC")
        Me.lab_秒2.Text = rm.getString("C_SEC")
        Me.lab_サイクル数_回.Text = rm.getString("C_TIMES")
        Me.lab_試験中断サイクル数_回.Text = rm.getString("C_TIMES")
        Me.lab_除霜サイクル数_回.Text = rm.getString("C_TIMES")

    End Sub

    Private Sub FrmEditCold_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' Shown comes once per form; Mono raises it again from the Visible = True below unless it is let go.
        RemoveHandler Me.Shown, AddressOf FrmEditCold_Shown
        ' Repeats the language-menu setup from the Load handler.
        Select Case g_PrgInit.PrgInit.lngLang
            Case 0
                Me.TSM_Language_J.Enabled = False
                Me.TSM_Language_E.Enabled = True
            Case 1
                Me.TSM_Language_J.Enabled = True
                Me.TSM_Language_E.Enabled = False
        End Select

        ' The form stays hidden until the file is read and checked and FrmInitColdShow returns; on
        ' failure it closes without ever appearing.
        Me.Visible = False

        ' ReadFile and Check must both return True; either failure jumps to _End.
        If False = _UpgmFile.ReadFile(_fileName) Then GoTo _End
        If False = _UpgmFile.Check() Then GoTo _End

        IsSetFrmInitCold = True
        FrmInitColdShow()
        Me.Visible = True
        Exit Sub

_End:

        ' OpenForms counts this form too; e.g. with only FrmStart and this editor open (count 2)
        ' and frm_FileNavi hidden, the application exits.
        If Application.OpenForms.Count > 2 Then
            frm_FileNavi.Visible = True
        Else
            If frm_FileNavi.Visible = False Then
                FrmStart.Close()
                Application.Exit()
            End If
        End If
        ' Reached on every failure path, including after Application.Exit.
        Me.Close()

    End Sub

    ''' <summary>
    ''' TSAとTSD間の形式チェンジが行われたか？
    ''' </summary>
    ''' <param name="_from">変換後の方式を調べる対象タイプ</param>
    ''' <param name="_to">変換後の方式</param>
    Private Function IsTSxToTSxChanged(ByVal _from As String, ByVal _to As String) As Boolean
        Dim h As UpgmFile._UPGM_FILE_HEAD = _UpgmFile.r.header
        Dim from As Integer

        ' Codes 0 to 3 are compared with the header's d_pattern_type; an unknown name gives False.
        Select Case _from
            Case "TSA"
                from = 0
            Case "TSD"
                from = 1
            Case "TSE"
                from = 2
            Case "TSB"
                from = 3
            Case Else
                Return False
        End Select
        ' True only when the header stores _from and the radio for _to is checked; e.g. header 0
        ' with TSD checked makes ("TSA", "TSD") True. With equal arguments it is True when the
        ' type is unchanged.
        Select Case _to
            Case "TSA"
                Return (from = h.d_pattern_type AndAlso _FrmInitCold.rdb_TSA.Checked)
            Case "TSD"
                Return (from = h.d_pattern_type AndAlso _FrmInitCold.rdb_TSD.Checked)
            Case "TSE"
                Return (from = h.d_pattern_type AndAlso _FrmInitCold.rdb_TSE.Checked)
            Case "TSB"
                Return (from = h.d_pattern_type AndAlso _FrmInitCold.rdb_TSB.Checked)
            Case Else
                Return False
        End Select

    End Function

    ''' <summary>
    ''' TSAとTSD間の形式チェンジが行われたか？
    ''' </summary>
    ''' <param name="_t1">変換対象</param>
    ''' <param name="_t2">変換対象</param>
    ''' <returns>変更されたか</returns>
    Private Function IsTSx_TSxChanged(ByVal _t1 As String, ByVal _t2 As String) As Boolean
        ' Checks both directions; e.g. header 1 (TSD) with TSA checked fails the first call but
        ' passes the second.
        Return IsTSxToTSxChanged(_t1, _t2) OrElse IsTSxToTSxChanged(_t2, _t1)
    End Function

End Class
