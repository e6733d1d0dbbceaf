'------------------------------------------------------------------------------
'  プログラム修正画面(トライアル画面)
'
'  Name        Var      Max  Memo
'  TEMP        g_Trial  *5   5Set分
'  HUMI        g_Trial  *5   5Set分
'  No.         g_Trial  *30  30行分
'  図形表示部  g_Trial  *30
'
'  21'04/10/21
'  22'04/11/01 （図形表示部追加）
'  22'04/11/12 IO操作表示追加
'------------------------------------------------------------------------------
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Drawing.Printing
Namespace EditTri
Partial Public Class FrmEditTri
    Inherits System.Windows.Forms.Form

#Region "定数宣言"
    ' Program書式用
    ' 「グラフ画面(Graph)の１行目」

    ''' <summary>行１ データ項目</summary>
    Private Enum enmHeadLab As Integer
        ''' <summary>行No.</summary>
        STEP_N
        ''' <summary>オペレータ操作</summary>
        POINT
        ''' <summary>スロープ</summary>
        SLOPES
        ''' <summary>常態</summary>
        INERT
        ''' <summary>検出部選択</summary>
        DET_SEL
        ''' <summary>温度</summary>
        TEMP
        ''' <summary>湿度</summary>
        HUMI
        ''' <summary>気圧</summary>
        PRESS
        ''' <summary>デシケータ選択</summary>
        PRESS_CTRL
        ''' <summary>
        ''' VENT has the implicit value 9. The members count up from STEP_N = 0, so inserting,
        ''' removing or moving a member shifts every later value. Code that indexes with these
        ''' values then shifts with it.
        ''' </summary>
        VENT
        ''' <summary>時間(総時間)</summary>
        TIME
        ''' <summary>
        ''' SAMPLE is 11 here, because TIME takes a single slot in this enum.
        ''' </summary>
        SAMPLE
        ''' <summary>上限</summary>
        DEVMAX
        ''' <summary>下限</summary>
        DEVMIN
        ''' <summary>温度スロープ</summary>
        TEMP_SLOPES
        ''' <summary>変化率</summary>
        CHANGE_RATE
        ''' <summary>湿度スロープ</summary>
        HUMI_SLOPES
        ''' <summary>気圧スロープ</summary>
        PRESS_SLOPES
        ''' <summary>常態回数</summary>
        INERTCNT
        ''' <summary>常態上限</summary>
        INERTMAX
        ''' <summary>常態下限</summary>
        INERTMIN
        ''' <summary>CH温度設定</summary>
        SOAK
        ''' <summary>CH温度設定</summary>
        PAUSE
        ''' <summary>CH温度設定</summary>
        WIND
        ''' <summary>CH温度設定</summary>
        REF
        ''' <summary>CH温度設定</summary>
        HEATER_L
        ''' <summary>デヒューミディファイア</summary>
        DEHU
        ''' <summary>副加湿器</summary>
        SUBHU
        ''' <summary>排出時間</summary>
        AUTODRAIN
        ''' <summary>
        ''' TS is the last real item, with the value 29.
        ''' </summary>
        TS
        ''' <summary>
        ''' HeadLab_MAX is 30, the number of members before it, so it can serve as a count or as an
        ''' exclusive loop bound. It is not a data item itself and must stay the last member.
        ''' </summary>
        HeadLab_MAX
    End Enum


    ' 選択リストより移動用
    Private Enum enmListSetData As Integer
        ''' <summary>温度</summary>
        TEMP
        ''' <summary>湿度</summary>
        HUMI
        ''' <summary>気圧</summary>
        PRESS
        ''' <summary>デシケータ選択</summary>
        PRESS_CTRL
        ''' <summary>ベント</summary>
        VENT
        ''' <summary>時間(Hr)</summary>
        TIME_H
        ''' <summary>時間(Min)</summary>
        TIME_M
        ''' <summary>時間(Sec)</summary>
        TIME_S
        ''' <summary>
        ''' SAMPLE is 8 here but 11 in enmHeadLab. This enum starts at TEMP and splits time into
        ''' hours, minutes and seconds, so values of the two enums must not be mixed.
        ''' </summary>
        SAMPLE
        ''' <summary>上限</summary>
        DEVMAX
        ''' <summary>下限</summary>
        DEVMIN
        ''' <summary>温度スロープ</summary>
        TEMP_SLOPES
        ''' <summary>変化率</summary>
        CHANGE_RATE
        ''' <summary>湿度スロープ</summary>
        HUMI_SLOPES
        ''' <summary>気圧スロープ</summary>
        PRESS_SLOPES
        ''' <summary>常態回数</summary>
        INERTCNT
        ''' <summary>常態HH</summary>
        INERTMAX
        ''' <summary>常態LL</summary>
        INERTMIN
        ''' <summary>Soak(エクセル印刷用)</summary>
        SOAK
        ''' <summary>Pause(エクセル印刷用)</summary>
        PAUSE
        ''' <summary>Wind(エクセル印刷用)</summary>
        WIND
        ''' <summary>REF(エクセル印刷用)</summary>
        REF
        ''' <summary>HEATER_L(エクセル印刷用)</summary>
        HEATER_L
        ''' <summary>デヒューミディファイア(エクセル印刷用)</summary>
        DEHU
        ''' <summary>副加湿器(エクセル印刷用)</summary>
        SUBHU
        ''' <summary>排出時間(エクセル印刷用)?</summary>
        AUTODRAIN
        ''' <summary>
        ''' TS is 26 here and 29 in enmHeadLab, for the same reasons as SAMPLE.
        ''' </summary>
        TS
        ''' <summary>
        ''' ListSetData_MAX is 27, the number of list items before it, and must stay the last
        ''' member.
        ''' </summary>
        ListSetData_MAX
    End Enum

    ''' <summary>印刷モード</summary>
    Private Enum enmPrintMode As Integer
        ''' <summary>List</summary>
        PRINT_LIST = 1
        ''' <summary>シミュレーション</summary>
        PRINT_SIM
        ''' <summary>グラフ</summary>
        PRINT_GRAPH
    End Enum

    ''' <summary>開始値・ワーニングの種類(lngStart/blnWarnMax等の添字)</summary>
    Private Enum OnKnd As Integer
        ''' <summary>温度</summary>
        Temp = 0
        ''' <summary>湿度</summary>
        Humi = 1
        ''' <summary>圧力</summary>
        Press = 6
    End Enum

#End Region

#Region "変数宣言"

#End Region

#Region "プロパティー"
#End Region

#Region "イベント"

    ''' <summary>
    ''' 画面ロード (言語変更時は SetLanguage からも呼ばれる)
    ''' </summary>
    Public Sub FrmEditTri_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The font family comes from the FONT_DEF key and the size is fixed at 9. Since the
            ' summary says SetLanguage also calls this handler, a language change sets the font
            ' again.
            Me.Font = New Font(rm.getString("FONT_DEF").ToString, 9)

            ' 現在の言語のメニューは使用不可にする
            If g_PrgInit.PrgInit.lngLang = enmLANG.Japanese Then
                ' Only Japanese and English are handled. With any other language value, both menu
                ' items keep their current enabled state.
                TSM_Language_J.Enabled = False
                TSM_Language_E.Enabled = True
            ElseIf g_PrgInit.PrgInit.lngLang = enmLANG.English Then
                TSM_Language_J.Enabled = True
                TSM_Language_E.Enabled = False
            End If

            ' 見出し・リスト部・グラフ処理メニューの作成
            MakeList()
            MakeGraph()

            ' 次のグラフ表示で軸と表示項目を初期化する
            m_blnInitFlg = True
        Catch ex As Exception
            ' Any exception ends the load at the failing step and only shows a message, so the
            ' form stays open with whatever was set up before that step.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' 画面終了 (ファイルナビが非表示ならアプリケーションを終了する)
    ''' </summary>
    Private Sub FrmEditTri_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closing this form ends the whole application unless the file navigator is still visible.
        ' FrmStart is closed before Application.Exit runs.
        If frm_FileNavi.Visible = False Then
            FrmStart.Close()
            Application.Exit()
        End If
    End Sub

    ''' <summary>
    ''' サイズ変更 (グラフのビットマップは作成時の大きさのままなので、画面は固定の大きさに戻す)
    ''' </summary>
    Private Sub FrmEditTri_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The size is forced back only in Normal state, so minimize and maximize still work. A
        ' restore from either state snaps the form back to 960 x 720.
        If Me.WindowState = FormWindowState.Normal AndAlso Me.Size <> New Size(960, 720) Then
            Me.Size = New Size(960, 720)
        End If
    End Sub

    Private Sub TSM_Help_Ver_Click(sender As System.Object, e As System.EventArgs) Handles TSM_Help_Ver.Click
        Try
            ' The version dialog is modal; any error opening it is only reported in a message box.
            FrmVersion.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


    ''' <summary>
    ''' 言語変更
    ''' </summary>
    Private Sub TSM_Language_J_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSM_Language_J.Click
        ' Both language menu items go through LanguageSet, so the confirmation and the flag reset
        ' below are shared.
        LanguageSet(sender, e, enmLANG.Japanese)
    End Sub

    Private Sub TSM_Language_E_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSM_Language_E.Click
        LanguageSet(sender, e, enmLANG.English)
    End Sub

    Private Sub LanguageSet(ByVal sender As Object, ByVal e As System.EventArgs, ByVal lngLang As enmLANG)

        ' Cancel is the default button (Button2), so pressing Enter leaves the language unchanged.
        If MessageBox.Show(rm.getString("T_LANGUAGE_CHG"), rm.getString("TAITL"), MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        ' フラグの初期化
        Me.SetBleChagePrg(False)                                                                        '#04

        Call SetLanguage(sender, e, lngLang, 2)

    End Sub

#End Region

#Region "メソッド"

    ''' <summary>
    ''' owner を親にして表示する。blnVisible が False のときはロードだけ行い、表示しない。
    ''' </summary>
    Public Overloads Sub Show(ByVal owner As IWin32Window, ByVal blnVisible As Boolean)
        ' Shown already (FrmInit shows it on a change of type): it stays as it is.
        If Not Me.Visible Then MyBase.Show(owner)
        ' Passing False still runs MyBase.Show on the first call, so the Load handler runs and the
        ' form is built, and is then hidden. If the form is already visible, the owner is not
        ' changed; only visibility is set.
        Me.Visible = blnVisible
    End Sub

    ''' <summary>
    ''' 表示切替
    ''' </summary>
    ''' <param name="display"></param>
    Private Sub SwitchDisplay(ByVal display As Boolean)
        ' display = True is the list mode: these groups and the language menu are usable. display
        ' = False is the graph-edit mode, where they are locked.
        Me.grb_List.Enabled = display
        Me.grb_Exit.Enabled = display
        Me.grb_Graph.Enabled = display
        Me.grb_Count.Enabled = display
        Me.grb_Start.Enabled = display
        Me.TSM_LANGUAGE.Enabled = display

        'print button
        cmd_Graph.Enabled = display
        ' Each button's image follows its enabled state: the normal bitmap when enabled, the
        ' Select bitmap when disabled.
        If cmd_Graph.Enabled Then
            cmd_Graph.Image = bmpGraph
        Else
            cmd_Graph.Image = bmpGraphSelect
        End If

        Cmd_Print.Enabled = display

        ' The Edit menu is only switched when no file name is held in g_strOpenFile. Otherwise it
        ' keeps its current state.
        If g_strOpenFile = "" Then
            tsmEdit.Enabled = display
        End If
        ' tsmFileEnabled runs after the File menu is switched, so what it sets is applied on top
        ' of this value.
        tsmFile.Enabled = display                                   'printのとき、disableにします

        '時間編集
        tsmFileEnabled()                                            '#04

        ' OK and GECancel are the inverse of display, so they work only in graph-edit mode.
        cmd_Ok.Enabled = Not display

        'ok PRINT button
        If cmd_Ok.Enabled Then
            cmd_Ok.Image = bmpList
        Else
            cmd_Ok.Image = bmpListSelect
        End If

        cmd_GECancel.Enabled = Not display

        '保存ボタン
        If g_PgmData3.blnPgmSave Then
            ' Save can be enabled only when blnPgmSave is set, and even then only in list mode.
            Me.cmd_Save.Enabled = display
        Else
            Me.cmd_Save.Enabled = False
        End If

        ' 表示
        Me.grb_GraphEdit.Visible = Not display
        Me.txt_SumTime.Visible = display
        Me.Label11.Visible = display

        ' The graph total-time label and box are hidden in both modes.
        Me.lbl_SumTimeG.Visible = False
        Me.txt_SumTimeG.Visible = False

        ' ｸﾞﾗﾌﾒﾆｭｰが表示のとき最面面にする
        If Not display Then
            ' BringToFront puts the graph-edit group above any overlapping controls while it is
            ' shown.
            Me.grb_GraphEdit.BringToFront()
        End If


        ' Modify 2014/10/21
        If (display = True) Then
            '—　タイトルバーに名前を表示処理追加 
            If (g_PgmData3.strPgmNameFull <> "") Then
                ' The extension is compared in lower case. For example, "A.PGM" gives ".pgm" and
                ' the plain title key, while "A.dat" gives the _X key. An empty strPgmNameFull
                ' leaves the title unchanged.
                If (Path.GetExtension(g_PgmData3.strPgmNameFull).ToLower() <> ".pgm".ToLower()) Then
                    Me.Text = rm.getString("EDIT_TI_X") & " - " & Path.GetFileName(g_PgmData3.strPgmNameFull).Trim()
                Else
                    Me.Text = rm.getString("EDIT_TI") & " - " & Path.GetFileName(g_PgmData3.strPgmNameFull).Trim()
                End If
            End If

            ' 総時間編集
            '-------------------------------
            txt_SumTime.Text = GetSumTime()
        Else
            '—　タイトルバーに名前を表示処理追加 
            If (g_PgmData3.strPgmNameFull <> "") Then
                If (Path.GetExtension(g_PgmData3.strPgmNameFull).ToLower() <> ".pgm".ToLower()) Then
                    Me.Text = rm.getString("EDIT_TI_X_G") & " - " & Path.GetFileName(g_PgmData3.strPgmNameFull).Trim()
                Else
                    Me.Text = rm.getString("EDIT_TI_G") & " - " & Path.GetFileName(g_PgmData3.strPgmNameFull).Trim()
                End If
            End If
        End If

        ' The paint flag is set at the end of every call, in both modes.
        g_bleCntAreaPaintFlag = True

    End Sub

    ''' <summary>
    ''' パターン数を返す。
    ''' </summary>
    Private Function GetMaxStep() As Integer
        ' GetMaxStep scans rows 99 down to 1 and columns 1 to 28; the first row with any non-empty
        ' cell is the last used step. Example: data in rows 1 to 5 only gives 5. An empty program
        ' gives 0. Row 0 and column 0 are never checked.
        Dim r As Integer

        Dim intStep_N_Max As Integer = 0
        For r = 99 To 1 Step -1
            For col As Integer = 1 To 28
                If g_PgmData3.str_Data(r, col) <> "" Then
                    intStep_N_Max = r
                    Exit For
                End If
            Next
            ' The outer loop stops as soon as a row is found, because the inner Exit For leaves
            ' only the column loop.
            If intStep_N_Max > 0 Then Exit For
        Next
        Return intStep_N_Max

    End Function

    Private Function DrawGraphCheck() As Boolean
        ' Only the first failing check shows a message, and every check returns False.
        Dim intStep_N_Max As Integer = GetMaxStep()

        ' サイクル区間のチェック
        If txt_SumTime.Text = rm.getString("SUM") Then
            MessageBox.Show(MsgStrAdjustment(rm.getString("T_COUNT_SUM")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Return False
        ElseIf g_PgmData3.DataIdxInf.Count(0).lngCountSet = 0 AndAlso NUD_Count1.Value > 0 AndAlso NUD_Count1T.Value > intStep_N_Max Then
            MessageBox.Show(MsgStrAdjustment(rm.getString("T_COUNT_MAX1")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Return False
        ElseIf g_PgmData3.DataIdxInf.Count(1).lngCountSet = 0 AndAlso NUD_Count2.Value > 0 AndAlso NUD_Count2T.Value > intStep_N_Max Then
            MessageBox.Show(MsgStrAdjustment(rm.getString("T_COUNT_MAX2")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' 現在、プログラムが変更されているかを返す。
    ''' </summary>
    Public Function GetBleChagePrg() As Boolean
        ' This returns the stored flag as set through SetBleChagePrg.
        Return BleChagePrg
    End Function

    ''' <summary>
    ''' プログラムが変更されているかを設定する。
    ''' </summary>
    ''' <param name="value"></param>
    Public Sub SetBleChagePrg(ByVal value As Boolean)
        ' While BleInit is True, calls are ignored, so filling the controls during initialization
        ' never marks the program as changed.
        If BleInit = True Then Return
        BleChagePrg = value
    End Sub

#End Region


    ''' <summary>
    ''' Load_Binnay_PRG calls this before it reads a file: the program is cleared to its defaults,
    ''' with its step arrays made, so the reader can fill them.
    ''' </summary>
    Public Sub NewPrg()
        ' PgmClser works on the shared g_PgmData3, the same data that GetMaxStep and SwitchDisplay
        ' read.
        PgmClser(g_PgmData3)
    End Sub

End Class
End Namespace
