Imports System.Drawing.Printing
Imports System.Runtime.Serialization.Formatters.Binary

Imports PROGRAM
Imports PRLCL
Imports ULIB.Net
Imports P_Common
Imports RS = P_Editor.My.Resources.IDM_EDIT


Partial Public Class FrmEdit
    Inherits System.Windows.Forms.Form

    '-----------------------------------------------------------------------
    ' ヘッダー情報
    '-----------------------------------------------------------------------
    ' ヘッダー行ラベル
    Private Enum enmHeadLab
        ''' <summary>
        ''' Values are implicit from 0, so inserting or reordering a member shifts every later value
        ''' and HeadLab_MAX.
        ''' </summary>
        STEP_N
        POINT
        SLOPES
        INERT
        DET_SEL
        TEMP
        HUMI
        PRESS
        PRESS_CTRL
        VENT
        TIME
        SAMPLE
        DEVMAX
        DEVMIN
        TEMP_SLOPES
        HUMI_SLOPES
        PRESS_SLOPES
        INERTCNT
        INERTMAX
        INERTMIN
        SOAK
        PAUSE
        WIND
        REF
        HEATER_L
        DEHU
        SUBHU
        AUTODRAIN
        TS
        ''' <summary>
        ''' Kept last so its value equals the number of header labels before it, 29 here.
        ''' </summary>
        HeadLab_MAX
    End Enum


    '-----------------------------------------------------------------------
    '   リストデータ構造体
    '-----------------------------------------------------------------------
    ' ユーザー定義タイプ
    Private Enum enmListSetData
        ''' <summary>
        ''' Values do not line up with enmHeadLab: TEMP is 0 here but 5 there, so an index from one
        ''' enum cannot address the other.
        ''' </summary>
        TEMP                    ' 温度
        HUMI                    ' 湿度
        PRESS                   ' 圧力
        PRESS_CTRL              ' 差圧コントロール
        VENT                    ' ベント
        ''' <summary>
        ''' Time takes three members here against one TIME in enmHeadLab, pushing later members
        ''' further apart; SAMPLE is 8 here but 11 in enmHeadLab.
        ''' </summary>
        TIME_H                  ' 時間 (時)
        TIME_M                  ' 時間 (分)
        TIME_S                  ' 時間 (秒)
        SAMPLE                  ' 採取時間
        DEVMAX                  ' 逸脱上限
        DEVMIN                  ' 逸脱下限
        TEMP_SLOPES             ' 温度傾斜
        HUMI_SLOPES             ' 湿度傾斜
        PRESS_SLOPES            ' 圧力傾斜
        INERTCNT                ' 不活性回数
        INERTMAX                ' 不活性時間
        INERTMIN                ' 不活性周波数
        SOAK                    ' Soak時間(マニュアル)
        PAUSE                   ' PAUSE時間(マニュアル)
        WIND
        REF
        HEATER_L
        DEHU
        SUBHU
        AUTODRAIN
        TS
        ''' <summary>
        ''' Kept last so its value equals the member count, 26 here; it shifts whenever a member is
        ''' added above.
        ''' </summary>
        ListSetData_MAX
    End Enum

    Private Enum enmPrintMode
        ''' <summary>
        ''' Numbering starts at 1, so a zero value, such as an unset enum field, matches no print
        ''' mode.
        ''' </summary>
        PRINT_LIST = 1
        PRINT_SIM = 2
        PRINT_GRAPH = 3
    End Enum

    ''' <summary>
    ''' Builds the list and graph-edit controls with every caption of the current language. It is
    ''' the form's Load handler, and Module1's SetLanguage calls it again after a language change.
    ''' </summary>
    Public Sub FrmEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.Font = New Font(rm.getString("FONT_DEF").ToString, 9)

            ' The menu item of the current language is disabled.
            If g_PrgInit.PrgInit.lngLang = enmLANG.Japanese Then
                TSM_Language_J.Enabled = False
                TSM_Language_E.Enabled = True
            ElseIf g_PrgInit.PrgInit.lngLang = enmLANG.English Then
                TSM_Language_J.Enabled = True
                TSM_Language_E.Enabled = False
            End If

            ' Pixels of this colour in the button bitmaps become transparent.
            intTransparentRGB = RGB(255, 255, 153)
            ' Steps shown in the preview graph, and steps per image and images per page when the
            ' simulation is printed.
            intGraphStepCount = 7
            intSimStepCount = 10
            intSimPrintCount = 4

            MakeList()
            MakeGraph()
            ' The graph scale and the graph-edit layout are set on the first opening of the graph.
            m_blnInitFlg = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub FrmEdit_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Only when the file navigator is hidden does closing the editor also close the start form
        ' and end the application.
        If frm_FileNavi.Visible = False Then
            FrmStart.Close()
            Application.Exit()
        End If
    End Sub

    ''' <summary>
    ''' Shows the editor owned by owner, and leaves it visible only when blnVisible is True. A
    ''' hidden editor has still run its Load, so a program can be loaded into it.
    ''' </summary>
    Public Overloads Sub Show(ByVal owner As System.Windows.Forms.IWin32Window, ByVal blnVisible As Boolean)
        If Not Me.Visible Then MyBase.Show(owner)
        Me.Visible = blnVisible
    End Sub

    Private Sub TSM_Help_Ver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Help_Ver.Click
        Try
            FrmVersion.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#Region "言語設定"
    '*************************************************************************************
    '　機能：言語設定(日本語)
    '*************************************************************************************
    Private Sub TSM_Language_J_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Language_J.Click
        LanguageSet(sender, e, enmLANG.Japanese)
    End Sub

    '*************************************************************************************
    '　機能：言語設定(英語)
    '*************************************************************************************
    Private Sub TSM_Language_E_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Language_E.Click
        LanguageSet(sender, e, enmLANG.English)
    End Sub

    '*************************************************************************************
    '　機能：言語設定
    '　引数：ByVal lngLang As enmLANG　新規設定言語
    '*************************************************************************************
    Private Sub LanguageSet(ByVal sender As System.Object, ByVal e As System.EventArgs, ByVal lngLang As enmLANG)
        ' Cancel is the default button, so pressing Enter keeps the current language.
        If MessageBox.Show(rm.getString("T_LANGUAGE_CHG"), rm.getString("TAITL"), MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        SetBleChagePrg(False)
        SetLanguage(sender, e, lngLang, gc_Edit)
    End Sub
#End Region

    ''' <summary>
    ''' True shows list editing and False shows graph editing. The list controls and the graph-edit
    ''' controls are always set opposite to each other.
    ''' </summary>
    Private Sub SwitchDisplay(ByVal display As Boolean)
        grb_List.Enabled = display
        grb_Exit.Enabled = display
        grb_Graph.Enabled = display
        grb_Count.Enabled = display
        grb_Start.Enabled = display
        grb_Warn.Enabled = display
        grb_WarnDev.Enabled = display
        TSM_LANGUAGE.Enabled = display
        cmd_Graph.Enabled = display

        ' The image follows the enabled state just set: the plain bitmap when usable, the Select
        ' bitmap otherwise. cmd_Ok follows the inverse.
        If cmd_Graph.Enabled Then
            cmd_Graph.Image = bmpGraph
        Else
            cmd_Graph.Image = bmpGraphSelect
        End If

        Cmd_Print.Enabled = display

        ' While a file name is held in g_strOpenFile, the edit menu keeps its state.
        If g_strOpenFile = "" Then
            tsmEdit.Enabled = display
        End If

        tsmFile.Enabled = display
        tsmFileEnabled()

        cmd_Ok.Enabled = Not display
        If cmd_Ok.Enabled Then
            cmd_Ok.Image = bmpList
        Else
            cmd_Ok.Image = bmpListSelect
        End If

        cmd_GECancel.Enabled = Not display

        ' Save can be enabled only when blnPgmSave is set, and it is always off in graph mode.
        If g_PgmData1.blnPgmSave Then
            cmd_Save.Enabled = display
        Else
            cmd_Save.Enabled = False
        End If

        grb_GraphEdit.Visible = Not display
        txt_SumTime.Visible = display
        Label11.Visible = display
        lbl_SumTimeG.Visible = False
        txt_SumTimeG.Visible = False

        If Not display Then
            grb_GraphEdit.BringToFront()
        End If

        If display = True Then
            If g_PgmData1.strPgmNameFull <> "" Then
                ' Any file not ending in .pgm gets the _X title.
                If (IO.Path.GetExtension(g_PgmData1.strPgmNameFull).ToLower <> ".pgm".ToLower) Then
                    Me.Text = rm.getString("EDIT_TI_X") & " - " & IO.Path.GetFileName(g_PgmData1.strPgmNameFull).Trim
                Else
                    Me.Text = rm.getString("EDIT_TI") & " - " & IO.Path.GetFileName(g_PgmData1.strPgmNameFull).Trim
                End If
            End If

            txt_SumTime.Text = GetSumTime()

            ' List mode uses a 720-pixel tall window and graph mode uses 643.
            Me.Size = New Drawing.Size(960, 720)
            grb_Graph.Visible = True
        Else
            If g_PgmData1.strPgmNameFull <> "" Then
                If (IO.Path.GetExtension(g_PgmData1.strPgmNameFull).ToLower <> ".pgm".ToLower) Then
                    Me.Text = rm.getString("EDIT_TI_X_G") & " - " & IO.Path.GetFileName(g_PgmData1.strPgmNameFull).Trim
                Else
                    Me.Text = rm.getString("EDIT_TI_G") & " - " & IO.Path.GetFileName(g_PgmData1.strPgmNameFull).Trim
                End If
            End If

            Me.Size = New Drawing.Size(960, 643)
            grb_Graph.Visible = False
        End If

        g_bleCntAreaPaintFlag = True
    End Sub

    '*************************************************************************************
    '　機能：最大ステップ取得
    '　戻値：データのある最大ステップ
    '*************************************************************************************
    Private Function GetMaxStep() As Integer
        Dim intStep_N_Max As Integer = 0
        ' Scans from row 99 down and stops at the first row with any text in columns 1 to 28. An
        ' all-empty program gives 0.
        For r As Integer = 99 To 1 Step -1
            For col As Integer = 1 To 28
                If g_PgmData1.str_Data(r, col) <> "" Then
                    intStep_N_Max = r
                    Exit For
                End If
            Next
            If intStep_N_Max > 0 Then Exit For
        Next
        Return intStep_N_Max
    End Function

    '*************************************************************************************
    '　機能：グラフ表示チェック
    '　戻値：True - OK、False - NG
    '*************************************************************************************
    Private Function DrawGraphCheck() As Boolean
        Dim intStep_N_Max As Integer = GetMaxStep()

        ' サイクル区間のチェック
        If txt_SumTime.Text = rm.getString("SUM") Then
            MessageBox.Show(MsgStrAdjustment(rm.getString("T_COUNT_SUM")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Return False
        ElseIf g_PgmData1.DataIdxInf.Count(0).lngCountSet = 0 AndAlso NUD_Count1.Value > 0 AndAlso NUD_Count1T.Value > intStep_N_Max Then
            MessageBox.Show(MsgStrAdjustment(rm.getString("T_COUNT_MAX1")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Return False
        ElseIf g_PgmData1.DataIdxInf.Count(1).lngCountSet = 0 AndAlso NUD_Count2.Value > 0 AndAlso NUD_Count2T.Value > intStep_N_Max Then
            MessageBox.Show(MsgStrAdjustment(rm.getString("T_COUNT_MAX2")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Clears the program held by this editor, g_PgmData1, to PgmClser's defaults. Load_Binnay_PRG
    ''' calls it before a file is read in, so every array the reader fills is allocated.
    ''' </summary>
    Public Sub NewPrg()
        PgmClser(g_PgmData1)
    End Sub

    ''' <summary>
    ''' 現在、プログラムが変更されているかを返す。
    ''' </summary>
    Public Function GetBleChagePrg() As Boolean
        Return BleChagePrg
    End Function

    ''' <summary>
    ''' プログラムが変更されているかを設定する。While BleInit is True the flag is left as it is.
    ''' </summary>
    Public Sub SetBleChagePrg(ByVal value As Boolean)
        If BleInit = True Then Return
        BleChagePrg = value
    End Sub

End Class
