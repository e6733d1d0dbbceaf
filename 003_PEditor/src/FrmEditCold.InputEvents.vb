' Handlers for the cold-test editor's controls that react when a field is left or a choice
' changes, enabling or disabling dependent inputs and rebuilding option lists from the current
' layout. The form-level flag IsSetUpgmValue is the shared guard. Every handler returns at once
' while it is set, and handlers that cascade set it first, so selections changed by code do not
' re-enter other handlers. Each ItemSet routine saves the selected text, clears the list, adds
' only the options allowed by the _FrmInitCold radio buttons and the related combos, then restores
' the selection with SetSelectedItem. Call order matters, because later lists read selections made
' by earlier ones.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms.Control

Partial Public Class FrmEditCold
    Inherits System.Windows.Forms.Form

    '├テストエリア制御
    '│├常温さらし時間(Ttxt_常温さらし時間)
#Region "Ttxt_常温さらし時間_Leave"
    ''' <summary>
    ''' On leaving the ambient exposure-time field, this rejects a zero time that conflicts with a
    ''' time signal, sets 2-zone or 3-zone on the init form, then rebuilds the dependent lists.
    ''' </summary>
    Private Sub Ttxt_常温さらし時間_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ttxt_常温さらし時間.Leave
        Dim w_常温 As String = String.Empty

        If IsSetUpgmValue Then Exit Sub
        ' The flag is set before any control changes, so handlers fired by the rebuilds return
        ' early. The early-exit path below clears it again.
        IsSetUpgmValue = True
        ' Zone selection only happens when neither rdb_TSD nor rdb_TSE is checked. Otherwise the
        ' code goes straight to the rebuilds.
        If _FrmInitCold.rdb_TSD.Checked = False And _FrmInitCold.rdb_TSE.Checked = False Then
            If Ttxt_常温さらし時間.Text.Trim = "" Then
                w_常温 = String.Empty
            Else
                ' Removing the colon turns "00:30" into "0030" and "00:00" into "0000", so the
                ' value can be tested and parsed as a plain number.
                w_常温 = Ttxt_常温さらし時間.Text.Replace(":", "")
            End If

            '[タイムシグナル]が[常温]の場合は、[常温さらし時間]は「0」設定はNG
            If w_常温 <> "" And IsNumeric(w_常温) = True Then
                ' Comparing a Decimal with Nothing compares it with 0, so this branch handles a
                ' zero time, e.g. "00:00" → "0000" → 0.
                If Decimal.Parse(w_常温) = Nothing Then
                    ' A zero time is refused when either time-signal combo shows the C_AMB_EXP
                    ' text. The previous value from Old_常温さらし時間 is put back, the flag is cleared,
                    ' and the handler leaves without rebuilding anything.
                    If Ecmb_タイムシグナル1.Text = rm.getString("C_AMB_EXP") Or Ecmb_タイムシグナル2.Text = rm.getString("C_AMB_EXP") Then
                        Ttxt_常温さらし時間.Text = Old_常温さらし時間
                        IsSetUpgmValue = False
                        Exit Sub
                    End If
                End If
            End If

            ' A zero time selects 2-zone and any non-zero number selects 3-zone. Empty or
            ' non-numeric text leaves both radio buttons as they were.
            If w_常温 <> "" And IsNumeric(w_常温) = True Then
                If Decimal.Parse(w_常温) = Nothing Then
                    _FrmInitCold.rdb_3ゾーン.Checked = False
                    _FrmInitCold.rdb_2ゾーン.Checked = True
                Else
                    _FrmInitCold.rdb_3ゾーン.Checked = True
                    _FrmInitCold.rdb_2ゾーン.Checked = False
                End If
            End If
        End If

        ' These rebuilds run on every path except the rejection above, so the lists follow the
        ' zone just chosen.
        Call Ecmb_テストエリア制御_ItemSet()  ' レイアウトに依存して動的にコンボボックスアイテムを設定
        Call Ecmb_終了条件_ItemSet()          ' レイアウトに依存して動的にコンボボックスアイテムを設定
        Call Ecmb_タイムシグナル_ItemSet()
        Call Ecmb_タイムシグナルOn_ItemSet()
        Call Ntxt_タイムシグナルOntime_EnabledSet()
        IsSetUpgmValue = False

    End Sub
#End Region

#Region "IsNumeric"
    ''' <summary>
    ''' This class-local version takes precedence over VB's IsNumeric inside this class. It returns
    ''' True only when Double.TryParse accepts the text under the current culture, and empty text
    ''' gives False.
    ''' </summary>
    Private Function IsNumeric(ByVal pData As String) As Boolean
        Dim w_num As Double

        If Double.TryParse(pData, w_num) Then
            IsNumeric = True
        Else
            IsNumeric = False
        End If
    End Function
#End Region

    '│├低温さらし温度(Ntxt_低温さらし温度)
#Region "Ntxt_低温さらし温度_Leave"
    ''' <summary>
    ''' Echk_エコ運転予冷 is disabled and unchecked when the low temperature parses below -65 (e.g. -70,
    ''' but not -65) or when exposure control is C_QUICK_EXP. Otherwise it is enabled without
    ''' changing its check state. The same rule appears in Ecmb_さらし制御_SelectedIndexChanged, so keep
    ''' the two in step.
    ''' </summary>
    Private Sub Ntxt_低温さらし温度_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ntxt_低温さらし温度.Leave

        If IsSetUpgmValue Then Exit Sub
        ' With the flag set, unchecking the box here returns early from chk_エコ運転_CheckedChanged,
        ' so the exposure-control list is not rebuilt from this handler.
        IsSetUpgmValue = True
        Dim w_低温 As Double
        With Echk_エコ運転予冷
            If Double.TryParse(Me.Ntxt_低温さらし温度.Text, w_低温) AndAlso w_低温 < -65 Then
                .Enabled = False
                .Checked = False
            ElseIf Ecmb_さらし制御.SelectedItem.ToString = rm.getString("C_QUICK_EXP") Then '急速有の場合チェック無し + 使用不可
                .Enabled = False
                .Checked = False
            Else
                .Enabled = True
            End If
        End With
        IsSetUpgmValue = False


    End Sub
#End Region

    '├運転モード
    '│├予熱(Ecmb_予熱)
#Region "Ecmb_予熱_SelectedIndexChanged"
    ''' <summary>
    ''' The preheat temperature input is enabled only while the C_MANUAL entry is selected. An index
    ''' of -1, as after the list is cleared, keeps the current enable state.
    ''' </summary>
    Private Sub Ecmb_予熱_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ecmb_予熱.SelectedIndexChanged

        If IsSetUpgmValue Then Exit Sub
        With Ecmb_予熱
            If .SelectedIndex = -1 Then Exit Sub
            Ntxt_予熱温度.Enabled = (.SelectedItem.ToString = rm.getString("C_MANUAL"))
        End With

    End Sub
#End Region

    '│├予冷(Ecmb_予冷)
#Region "Ecmb_予冷_SelectedIndexChanged"
    ''' <summary>
    ''' Same rule as the preheat handler, applied to the precool temperature input.
    ''' </summary>
    Private Sub Ecmb_予冷_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ecmb_予冷.SelectedIndexChanged

        If IsSetUpgmValue Then Exit Sub
        With Ecmb_予冷
            If .SelectedIndex = -1 Then Exit Sub
            Ntxt_予冷温度.Enabled = (.SelectedItem.ToString = rm.getString("C_MANUAL"))
        End With

    End Sub
#End Region

    '│├サイクル数(Ntxt_サイクル数)
#Region "Ntxt_サイクル数_Leave"
    ''' <summary>
    ''' Caps the defrost and interruption cycle counts at the new total. Empty text changes nothing.
    ''' Assigning Text to Maximum relies on Option Strict Off conversion.
    ''' </summary>
    Private Sub Ntxt_サイクル数_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ntxt_サイクル数.Leave

        If IsSetUpgmValue Then Exit Sub
        If Ntxt_サイクル数.Text = "" Then Exit Sub
        Ntxt_除霜サイクル数.Maximum = Ntxt_サイクル数.Text
        Ntxt_試験中断サイクル数.Maximum = Ntxt_サイクル数.Text

        ' Only enabled fields are clamped, and a value at or above the total is set to the total,
        ' e.g. total 5 and defrost 8 → 5.
        If Ntxt_除霜サイクル数.Enabled Then
            If Integer.Parse(Ntxt_除霜サイクル数.Text) >= Integer.Parse(Ntxt_サイクル数.Text) Then Ntxt_除霜サイクル数.Text = Ntxt_サイクル数.Text
        End If

        If Ntxt_試験中断サイクル数.Enabled Then
            If Integer.Parse(Ntxt_試験中断サイクル数.Text) >= Integer.Parse(Ntxt_サイクル数.Text) Then Ntxt_試験中断サイクル数.Text = Ntxt_サイクル数.Text
        End If

    End Sub
#End Region

    '│└エコ運転
#Region "chk_エコ運転_CheckedChanged"
    ''' <summary>
    ''' Both eco checkboxes feed Echk_エコ運転_Enabled, which decides whether C_QUICK_EXP is offered
    ''' outside TSE, so any change rebuilds the exposure-control list.
    ''' </summary>
    Private Sub chk_エコ運転_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Echk_エコ運転予冷.CheckedChanged, Echk_エコ運転予熱.CheckedChanged

        If IsSetUpgmValue Then Exit Sub 'iniload中 or 更新中

        IsSetUpgmValue = True
        Call Ecmb_さらし制御_ItemSet()
        IsSetUpgmValue = False      'iniload中取得

    End Sub
#End Region

    '├サイクル制御
    '│├試験中断(Ecmb_試験中断)
#Region "Ecmb_試験中断_SelectedIndexChanged"
    ''' <summary>
    ''' C_OFF_0 disables the interruption count and the return-to-ambient combo, and resets Minimum
    ''' to its type's default.
    ''' </summary>
    Private Sub Ecmb_試験中断_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ecmb_試験中断.SelectedIndexChanged

        If IsSetUpgmValue Then Exit Sub
        With Ecmb_試験中断
            If .SelectedIndex = -1 Then Exit Sub
            If .SelectedItem.ToString = rm.getString("C_OFF_0") Then
                Ntxt_試験中断サイクル数.Enabled = False
                Ecmb_試験中断時の常温戻し.Enabled = False
                Ntxt_試験中断サイクル数.Minimum = Nothing
            Else
                ' Before Minimum is raised to 1, an empty or "0" count is set to "1", and the
                ' count is bounded above by the total cycle count.
                If Ntxt_試験中断サイクル数.Text = "" Or Ntxt_試験中断サイクル数.Text = "0" Then
                    Ntxt_試験中断サイクル数.Text = "1"  ' 「1」をセット
                End If
                Ntxt_試験中断サイクル数.Maximum = Ntxt_サイクル数.Text
                Ntxt_試験中断サイクル数.Minimum = 1
                Ntxt_試験中断サイクル数.Enabled = True
                Ecmb_試験中断時の常温戻し.Enabled = True
            End If
        End With

    End Sub
#End Region

    '│├除霜モード(Ecmb_除霜モード)
#Region "Ecmb_除霜モード_SelectedIndexChanged"
    ''' <summary>
    ''' C_CYCLE enables the defrost cycle count with the total as Maximum. Only a value strictly
    ''' greater than the total is clamped, e.g. total 10 and defrost 12 → 10. Other modes disable
    ''' the field and keep its value.
    ''' </summary>
    Private Sub Ecmb_除霜モード_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ecmb_除霜モード.SelectedIndexChanged

        If IsSetUpgmValue Then Exit Sub
        With Ecmb_除霜モード
            If .SelectedIndex = -1 Then Exit Sub
            If .SelectedItem.ToString = rm.getString("C_CYCLE") Then  ' 除霜モード = 「サイクル」
                Ntxt_除霜サイクル数.Maximum = Integer.Parse(Ntxt_サイクル数.Text)
                Ntxt_除霜サイクル数.Enabled = True
                If Integer.Parse(Ntxt_除霜サイクル数.Text) > Integer.Parse(Ntxt_サイクル数.Text) Then  ' サイクル設定数を越える値が有った場合、サイクル設定数をセット
                    Ntxt_除霜サイクル数.Text = Ntxt_サイクル数.Text
                End If
            Else
                Ntxt_除霜サイクル数.Enabled = False
            End If
        End With

    End Sub
#End Region

    '├時間信号
    '│├時間信号(Ecmb_タイムシグナル)
#Region "Ecmb_タイムシグナル_SelectedIndexChanged"
    ''' <summary>
    ''' Shared by both time-signal combos, with sender telling which one changed.
    ''' </summary>
    Private Sub Ecmb_タイムシグナル_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ecmb_タイムシグナル1.SelectedIndexChanged, Ecmb_タイムシグナル2.SelectedIndexChanged

        If IsSetUpgmValue Then Exit Sub
        With CType(sender, P_Editor.ExComboBox)
            If .SelectedIndex = -1 Then Exit Sub

            '2ゾーンにした場合は常温=0で有るから　時間シグナル=常温はｴﾗｰ
            If .Text = rm.getString("C_AMB_EXP") And _FrmInitCold.rdb_2ゾーン.Checked = True Then
                .Text = Old_タイムシグナル
                Exit Sub
            End If

            ' Otherwise the On/Off list and the On-time input's enable state are refreshed under
            ' the flag.
            IsSetUpgmValue = True
            Call Ecmb_タイムシグナルOn_ItemSet()
            Call Ntxt_タイムシグナルOntime_EnabledSet() ' 時間信号On有無が[無効]の場合[数値入力(Ntxt_タイムシグナルOntime)]は不可
            IsSetUpgmValue = False
        End With

    End Sub
#End Region

    '│└時間信号On有無(Ecmb_タイムシグナルOn)
#Region "Ecmb_タイムシグナルOn_SelectedIndexChanged"
    ''' <summary>
    ''' Shared by both On/Off combos. Only the On-time input's enable state depends on this choice.
    ''' </summary>
    Private Sub Ecmb_タイムシグナルOn_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ecmb_タイムシグナルOn1.SelectedIndexChanged, Ecmb_タイムシグナルOn2.SelectedIndexChanged

        If IsSetUpgmValue Then Exit Sub
        With CType(sender, P_Editor.ExComboBox)
            If .SelectedIndex = -1 Then Exit Sub
            IsSetUpgmValue = True
            Call Ntxt_タイムシグナルOntime_EnabledSet() ' 時間信号On有無が[無効]の場合[数値入力(Ntxt_タイムシグナルOntime)]は不可
            IsSetUpgmValue = False
        End With

    End Sub
#End Region

    '└前中後処理
    '│├前処理(Ecmb_前処理)
#Region "Ecmb_前処理_SelectedIndexChanged"
    ''' <summary>
    ''' C_OFF_0 disables both the preprocessing temperature and time inputs, and any other choice
    ''' enables both.
    ''' </summary>
    Private Sub Ecmb_前処理_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ecmb_前処理.SelectedIndexChanged


        If IsSetUpgmValue Then Exit Sub
        With Ecmb_前処理
            If .SelectedIndex = -1 Then Exit Sub
            If .SelectedItem.ToString = rm.getString("C_OFF_0") Then
                Ntxt_前処理温度.Enabled = False
                Ttxt_前処理時間.Enabled = False
            Else
                Ntxt_前処理温度.Enabled = True
                Ttxt_前処理時間.Enabled = True
            End If
        End With

    End Sub
#End Region

    '│├後処理(Ecmb_後処理)
#Region "Ecmb_後処理_SelectedIndexChanged"
    ''' <summary>
    ''' Same rule as preprocessing, applied to the postprocessing temperature and time inputs.
    ''' </summary>
    Private Sub Ecmb_後処理_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ecmb_後処理.SelectedIndexChanged

        If IsSetUpgmValue Then Exit Sub
        With Ecmb_後処理
            If .SelectedIndex = -1 Then Exit Sub
            If .SelectedItem.ToString = rm.getString("C_OFF_0") Then
                Ntxt_後処理温度.Enabled = False
                Ttxt_後処理時間.Enabled = False
            Else
                Ntxt_後処理温度.Enabled = True
                Ttxt_後処理時間.Enabled = True
            End If
        End With

    End Sub
#End Region

    '└節約運転
#Region "Ecmb_節約運転_SelectedIndexChanged"
    ''' <summary>
    ''' In TSE, C_QUICK_EXP is withheld while economy run is C_ON_0, so this choice rebuilds the
    ''' exposure-control list.
    ''' </summary>
    Private Sub Ecmb_節約運転_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ecmb_節約運転.SelectedIndexChanged

        If IsSetUpgmValue Then Exit Sub
        Call Ecmb_さらし制御_ItemSet()

    End Sub
#End Region

    '├常高低さらし制御
    '│├さらし制御(Ecmb_さらし制御)
#Region "Ecmb_さらし制御_SelectedIndexChanged"
    ''' <summary>
    ''' Eco checkboxes are updated before Ecmb_さらし制御_ItemSet, because that routine reads
    ''' Echk_エコ運転_Enabled. The list rebuilds then follow, with economy run before trigger function
    ''' and trigger function before trigger condition and sensor, since each reads the previous
    ''' selection.
    ''' </summary>
    Private Sub Ecmb_さらし制御_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ecmb_さらし制御.SelectedIndexChanged

        If IsSetUpgmValue Then Exit Sub
        If Ecmb_さらし制御.SelectedIndex = -1 Then Exit Sub

        IsSetUpgmValue = True
        With Echk_エコ運転予熱
            ' C_QUICK_EXP disables and unchecks preheat eco. Any other choice re-enables it but
            ' does not re-check it.
            If Ecmb_さらし制御.SelectedItem.ToString = rm.getString("C_QUICK_EXP") Then
                .Enabled = False
                .Checked = False
            Else
                .Enabled = True
            End If
        End With
        ' Mirrors the low-temperature Leave handler's rule for precool eco.
        Dim w_低温 As Double
        With Echk_エコ運転予冷
            If Double.TryParse(Me.Ntxt_低温さらし温度.Text, w_低温) AndAlso w_低温 < -65 Then
                .Enabled = False
                .Checked = False
            ElseIf Ecmb_さらし制御.SelectedItem.ToString = rm.getString("C_QUICK_EXP") Then '急速有の場合チェック無し + 使用不可
                .Enabled = False
                .Checked = False
            Else
                .Enabled = True
            End If
        End With
        Call Ttxt_高温低温さらし時間_ItemSet()   ' [さらし制御]が[トリガー]の場合、[高温さらし時間]、[低温さらし時間]に「00:00」をセット可能
        Call Ecmb_さらし制御_ItemSet()            ' レイアウトに依存して動的にコンボボックスアイテムを設定
        Call Ecmb_節約運転_ItemSet()              ' エコ運転[節約運転]可否による制御
        Call Ecmb_トリガー機能_ItemSet()          ' レイアウトに依存して動的にコンボボックスアイテムを設定
        Call Ecmb_トリガー条件_ItemSet()          ' レイアウトに依存して動的にコンボボックスアイテムを設定
        Call Ecmb_センサー_ItemSet()              ' レイアウトに依存して動的にコンボボックスアイテムを設定
        Call Ntxt_強制さらし移行時間_EnabledSet()   ' 条件によって制御(Set)
        IsSetUpgmValue = False

    End Sub
#End Region

    '│├参照センサ(Ecmb_参照センサー)
#Region "Ecmb_参照センサー_SelectedIndexChanged"
    Private Sub Ecmb_参照センサー_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ecmb_参照センサー.SelectedIndexChanged

        If IsSetUpgmValue Then Exit Sub
        If Ecmb_参照センサー.SelectedIndex = -1 Then Exit Sub
        IsSetUpgmValue = True
        ' Only in TSA does the trigger-function list depend on the reference sensor, which must be
        ' C_PRODUCT_TEMP there, so other layouts skip the rebuild.
        If _FrmInitCold.rdb_TSA.Checked = True Then
            Call Ecmb_トリガー機能_ItemSet()    ' レイアウトに依存して動的にコンボボックスアイテムを設定
        End If
        IsSetUpgmValue = False

    End Sub
#End Region

    '│├トリガー機能(Ecmb_トリガー機能)
#Region "Ecmb_トリガー機能_SelectedIndexChanged"
    ''' <summary>
    ''' Shared by the TSA and TSD trigger-function combos. The trigger choice changes which
    ''' exposure-control, sensor and condition options exist, so all of them are rebuilt.
    ''' </summary>
    Private Sub Ecmb_トリガー機能_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ecmb_トリガー機能_TSA.SelectedIndexChanged, Ecmb_トリガー機能_TSD.SelectedIndexChanged

        If IsSetUpgmValue Then Exit Sub
        With CType(sender, P_Editor.ExComboBox)
            If .SelectedIndex = -1 Then Exit Sub
            IsSetUpgmValue = True
            Call Ecmb_さらし制御_ItemSet()         ' レイアウトに依存して動的にコンボボックスアイテムを設定
            Call Ecmb_参照センサー_ItemSet()       ' レイアウトに依存して動的にコンボボックスアイテムを設定
            Call Ecmb_トリガー条件_ItemSet()       ' レイアウトに依存して動的にコンボボックスアイテムを設定
            Call Ecmb_センサー_ItemSet()           ' レイアウトに依存して動的にコンボボックスアイテムを設定
            Call Ntxt_強制さらし移行時間_EnabledSet()       ' 条件によって制御(Set)
            IsSetUpgmValue = False
        End With

    End Sub
#End Region

    '│├高温／低温さらし時間(Ttxt_高温さらし時間、Ttxt_低温さらし時間)
#Region "Ttxt_高温低温さらし時間_ItemSet"
    ''' <summary>
    ''' Exposure times may be "00:00" only under C_PRODUCT_TEMP_TRIGGER. For every other choice the
    ''' smallest allowed time is "00:01".
    ''' </summary>
    Private Function Ttxt_高温低温さらし時間_ItemSet() As Boolean
        '[さらし制御]が[トリガー]の場合、[高温さらし時間]、[低温さらし時間]に「00:00」をセット可能
        If Ecmb_さらし制御.SelectedItem.ToString = rm.getString("C_PRODUCT_TEMP_TRIGGER") Then  ' さらし制御がトリガー有
            Ttxt_高温さらし時間.Minimum = "00:00"
            Ttxt_低温さらし時間.Minimum = "00:00"
        Else
            Ttxt_高温さらし時間.Minimum = "00:01"
            Ttxt_低温さらし時間.Minimum = "00:01"
        End If
    End Function
#End Region

    '│├エコ運転 位置の関係で、「さらし制御_ItemSet()」の前に処理する
#Region "Echk_エコ運転_Enabled"
    Private Function Echk_エコ運転_Enabled() As Boolean
        ' True when at least one eco checkbox is both enabled and checked, so a checked but
        ' disabled box does not count.
        Return ((Echk_エコ運転予熱.Enabled And Echk_エコ運転予熱.Checked) OrElse (Echk_エコ運転予冷.Enabled And Echk_エコ運転予冷.Checked))
    End Function
#End Region

    '│├節約運転(Ecmb_節約運転)
#Region "Ecmb_節約運転_ItemSet"
    ''' <summary>
    ''' Rebuilds the economy-run list. When Pnl_節約運転 is disabled the list is left empty.
    ''' </summary>
    Private Sub Ecmb_節約運転_ItemSet()
        Dim w_sv As String = ""
        With Ecmb_節約運転
            If -1 < .SelectedIndex Then w_sv = .SelectedItem.ToString
            .Items.Clear()
            '節約運転--------------------------------------------------------------------------
            If Pnl_節約運転.Enabled Then
                ' C_OFF_0 (code 0) is always offered. C_ON_0 (code 32) is withheld only in TSE
                ' while exposure control is C_QUICK_EXP.
                .Items.Add(New ComboItem(rm.getString("C_OFF_0"), New Integer() {0}))
                'ｾｰﾌｨｳNo4行目でｾｰﾌｨｳの為、「急速有」なら選択肢無しとなる
                If Not _FrmInitCold.rdb_TSE.Checked OrElse Ecmb_さらし制御.SelectedItem.ToString <> rm.getString("C_QUICK_EXP") Then
                    .Items.Add(New ComboItem(rm.getString("C_ON_0"), New Integer() {32}))
                End If
                .SetSelectedItem(w_sv)
            End If
        End With

    End Sub
#End Region

    '│└さらし制御(Ecmb_さらし制御)
#Region "Ecmb_さらし制御_ItemSet"
    ''' <summary>
    ''' Rebuilds the exposure-control list, where each item carries a two-number code.
    ''' </summary>
    Private Sub Ecmb_さらし制御_ItemSet()
        Dim w_sv As String = ""

        With Ecmb_さらし制御
            If -1 < .SelectedIndex Then w_sv = .SelectedItem.ToString
            .Items.Clear()
            ' C_OFF_0 is offered in TSD or TSE, when trigger function is disabled, or when a
            ' trigger function other than C_ON_0 is selected. C_TM_GUARANTEE follows
            ' unconditionally.
            If _FrmInitCold.rdb_TSD.Checked OrElse _FrmInitCold.rdb_TSE.Checked OrElse Ecmb_トリガー機能.Enabled = False OrElse (Not IsNothing(Ecmb_トリガー機能.SelectedItem) AndAlso Ecmb_トリガー機能.SelectedItem.ToString <> rm.getString("C_ON_0")) Then       ' standard 又は2ゾーン、又はトリガー無しの場合、項目表示可
                .Items.Add(New ComboItem(rm.getString("C_OFF_0"), New Integer() {0, 0}))
            End If
            .Items.Add(New ComboItem(rm.getString("C_TM_GUARANTEE"), New Integer() {1, 0}))    '時間保証]表示可
            ' AndAlso binds tighter than OrElse, and the empty branch means C_QUICK_EXP is
            ' withheld outside TSE when eco is active, or in TSE when economy run is C_ON_0. It is
            ' also withheld for TSB. For example, TSE with economy C_OFF_0 offers it.
            If Not _FrmInitCold.rdb_TSE.Checked AndAlso Echk_エコ運転_Enabled() _
            OrElse _FrmInitCold.rdb_TSE.Checked AndAlso Ecmb_節約運転.SelectedItem.ToString = rm.getString("C_ON_0") _
            Then  'ただ、節約運転有の時、表示不可 Or 2ゾーンは除外   - 2ゾーンなら選択肢無しと同じ
            ElseIf _FrmInitCold.rdb_TSB.Checked Then                ' 通常ｽﾀｰﾄ
            Else
                .Items.Add(New ComboItem(rm.getString("C_QUICK_EXP"), New Integer() {2, 0}))   '[急速有」だけを表示可 Or 2ゾーンは表示不可
            End If

            ' C_PRODUCT_TEMP_TRIGGER is offered only in TSD.
            If _FrmInitCold.rdb_TSD.Checked Then                         ' standard
                .Items.Add(New ComboItem(rm.getString("C_PRODUCT_TEMP_TRIGGER"), New Integer() {0, 16}))   '[試料温度トリガ]表示可
            End If
            .SetSelectedItem(w_sv)
        End With

    End Sub
#End Region

    '│└参照センサー(Ecmb_参照センサー)
#Region "Ecmb_参照センサー_ItemSet"
    ''' <summary>
    ''' Rebuilds the reference-sensor list, whose codes are distinct single bits.
    ''' </summary>
    Private Sub Ecmb_参照センサー_ItemSet()
        Dim r_sv '読込値

        Dim w_sv As String = ""

        'iniload or  更新中判定 Procet Module1_function内 sub Ecmb_XXX_ItemSet() - (18)
        r_sv = _UpgmFile.r

        With Ecmb_参照センサー
            If -1 < .SelectedIndex Then w_sv = .SelectedItem.ToString
            .Items.Clear()
            '[where]には「遷移条件」の設定が必要　⇒　「トリガ機能」が遷移条件は該当センサーが1つでも有れば設定可、従って各センサーの"有無"は、削除してよい。
            If (Not IsNothing(Ecmb_トリガー機能.SelectedItem) AndAlso Ecmb_トリガー機能.SelectedItem.ToString <> rm.getString("C_ON_0")) Then
                .Items.Add(New ComboItem(rm.getString("C_AUTOMATIC"), New Integer() {65536}))  '[自動検出]表示可
                .Items.Add(New ComboItem(rm.getString("C_UPSTREAM"), New Integer() {131072}))        '[上流]表示可
                .Items.Add(New ComboItem(rm.getString("C_DOWNSTREAM"), New Integer() {262144}))  '[下流]表示可
            End If
            '試料温度モニタ有 = 有効
            If grb_試料温度モニタ.Enabled Then
                .Items.Add(New ComboItem(rm.getString("C_PRODUCT_TEMP"), New Integer() {524288})) '[試料温度]表示可
            End If
            .SetSelectedItem(w_sv)

        End With

    End Sub
#End Region

    '│├トリガー機能(Ecmb_トリガー機能)
#Region "Ecmb_トリガー機能_ItemSet"
    ''' <summary>
    ''' Nothing changes while the sample-temperature monitor group is disabled.
    ''' </summary>
    Private Sub Ecmb_トリガー機能_ItemSet()
        If Not grb_試料温度モニタ.Enabled Then
            Exit Sub
        End If

        Dim r_sv '読込値

        Dim w_sv As String = ""

        r_sv = _UpgmFile.r

        With Ecmb_トリガー機能

            If -1 < .SelectedIndex Then w_sv = .SelectedItem.ToString
            .Items.Clear()
            ' In TSA the combo is enabled with C_OFF_0 (0) and C_ON_0 (16) only when exposure
            ' control is something other than C_OFF_0 and the sensor is C_PRODUCT_TEMP. Otherwise
            ' it is disabled with an empty list.
            If _FrmInitCold.rdb_TSA.Checked Then         ' standard
                If (Not IsNothing(Ecmb_さらし制御.SelectedItem) AndAlso Ecmb_さらし制御.SelectedItem.ToString <> rm.getString("C_OFF_0")) And _
                   (Not IsNothing(Ecmb_参照センサー.SelectedItem) AndAlso Ecmb_参照センサー.SelectedItem.ToString = rm.getString("C_PRODUCT_TEMP")) Then
                    .Enabled = True
                    .Items.Add(New ComboItem(rm.getString("C_OFF_0"), New Integer() {0}))   '[外部トリガ無]表示可
                    .Items.Add(New ComboItem(rm.getString("C_ON_0"), New Integer() {16}))        '[外部トリガ有]表示可
                    .SetSelectedItem(w_sv)
                Else
                    .Enabled = False
                End If
            Else                                        ' 2zone
                ' In other layouts only C_ON_0 is offered, and it is forced under
                ' C_PRODUCT_TEMP_TRIGGER. Otherwise the combo is disabled and left empty.
                If Not IsNothing(Ecmb_さらし制御.SelectedItem) AndAlso Ecmb_さらし制御.SelectedItem.ToString = rm.getString("C_PRODUCT_TEMP_TRIGGER") Then
                    .Enabled = True
                    .Items.Add(New ComboItem(rm.getString("C_ON_0"), New Integer() {16}))      '[外部トリガ有]表示可
                    .SetSelectedItem(rm.getString("C_ON_0"))
                Else
                    .Enabled = False
                End If
            End If
        End With

    End Sub
#End Region

    '│└トリガー条件(Ecmb_トリガー条件)
#Region "Ecmb_トリガー条件_ItemSet"
    ''' <summary>
    ''' Condition options exist only when trigger function is C_ON_0. C_ALL (4096) and C_1 (2048)
    ''' are always included, and C_2 to C_4 (1024, 512, 256) are added with the three-point
    ''' expansion. Otherwise the combo is disabled and left empty.
    ''' </summary>
    Private Sub Ecmb_トリガー条件_ItemSet()
        If Not grb_試料温度モニタ.Enabled Then
            Exit Sub
        End If

        Dim r_sv '読込値
        Dim w_sv As String = ""

        r_sv = _UpgmFile.r

        'センサー(温度)を選択した場合のみ
        With Ecmb_トリガー条件
            If -1 < .SelectedIndex Then w_sv = .SelectedItem.ToString
            .Items.Clear()
            If Not IsNothing(Ecmb_トリガー機能.SelectedItem) AndAlso Ecmb_トリガー機能.SelectedItem.ToString = rm.getString("C_ON_0") Then   '[トリガ機能]が[有]の場合
                .Enabled = True
                .Items.Add(New ComboItem(rm.getString("C_ALL"), New Integer() {4096}))   '[全て成立]表示可
                .Items.Add(New ComboItem(rm.getString("C_1"), New Integer() {2048}))      '[1]表示可
                If _FrmInitCold.Echk_試料温度モニター3点増設.Checked Then                   ' 3点仕様の場合[2][3][4]追加可
                    .Items.Add(New ComboItem(rm.getString("C_2"), New Integer() {1024}))    '[2]表示可
                    .Items.Add(New ComboItem(rm.getString("C_3"), New Integer() {512}))    '[3]表示可
                    .Items.Add(New ComboItem(rm.getString("C_4"), New Integer() {256}))    '[4]表示可
                End If
                .SetSelectedItem(w_sv)
            Else
                .Enabled = False
            End If
        End With
    End Sub
#End Region

End Class
