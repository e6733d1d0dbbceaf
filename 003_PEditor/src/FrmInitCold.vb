''' <summary>
''' [装置条件設定]の条件設定フォーム
''' </summary>
Public Class FrmInitCold
    ''' <summary>
    ''' Start parameters for the overloaded ShowDialog; the only value carried is the language flag.
    ''' </summary>
    Structure INITCOLD_STARTPARA
        Dim isLangJ As Boolean
    End Structure

    ''' <summary>
    ''' Assigned from the start parameters just before the modal call, so it already holds the
    ''' caller's value when Load and Shown run.
    ''' </summary>
    Private isLanguageJ As Boolean
    ''' <summary>
    ''' Adds an overload taking the start parameters; it returns nothing, so a caller reads the
    ''' outcome from the form's DialogResult property after the call.
    ''' </summary>
    Public Overloads Sub ShowDialog(ByVal owner As IWin32Window, ByVal s As FrmInitCold.INITCOLD_STARTPARA)
        Me.isLanguageJ = s.isLangJ
        ' Blocks until the form closes; Load and then Shown fire inside this call.
        MyBase.ShowDialog(owner)
    End Sub

    'ロード
    Private Sub FrmInitCold_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Captions are filled during Load, before the form first appears, so the designer's text
        ' is never shown.
        Call LoadLabelText()
    End Sub

    'ラベルの名称設定
    Private Sub LoadLabelText()
        ' 表示中の言語の文字
        Me.grb_装置種別.Text = rm.getString("C_CHAMBER_TYPE")
        ' Each caption is fetched by its resource key through rm.getString, one key per control.
        Me.grb_方式.Text = rm.getString("C_SYSTEM")
        Me.rdb_2ゾーン.Text = rm.getString("C_2ZONE")
        Me.rdb_3ゾーン.Text = rm.getString("C_3ZONE")
        Me.grb_プログラムデータ種別.Text = rm.getString("PRG_DATA_TYPE")
        Me.rdb_全項目.Text = rm.getString("C_ALL_ITEMS")
        Me.rdb_プロファイルのみ.Text = rm.getString("C_PROFILE_ONLY")
        Me.grb_オプション設定.Text = rm.getString("C_OPTION_SETTING")
        Me.Echk_試料温度制御.Text = rm.getString("C_CONTROL_PRODUCT_TEMP")
        Me.Echk_試料温度モニタ.Text = rm.getString("C_MONITOR_PRODUCT_TEMP")
        Me.lab_試料温度モニター3点増設.Text = rm.getString("C_MONITOR_PRODUCT_TEMP_3POINT_EXPANSION")
        Me.Echk_補助冷却.Text = rm.getString("C_AUX_COOL")
        Me.grb_温度.Text = rm.getString("C_TEMPTURE")
        Me.lab_下限.Text = rm.getString("C_LOWER_LIMIT")
        Me.lab_上限.Text = rm.getString("C_UPPER_LIMIT")
        Me.lab_予熱.Text = rm.getString("C_PREHEAT")
        Me.lab_高温さらし.Text = rm.getString("C_HI_TEMP_EXP")
        Me.lab_低温さらし.Text = rm.getString("C_LOW_TEMP_EXP")
        Me.lab_予冷.Text = rm.getString("C_PRECOOL")
        Me.cmd_Ok.Text = rm.getString("OK_F")
        Me.cmd_Cancel.Text = rm.getString("CANCEL")
    End Sub

    'フォームの表示
    Private Sub FrmInitCold_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        'コントロールのマスク状態を更新する
        Call MaskCheckedUpdate()
    End Sub

    '方式/装置種別/初期設定項目のラジオクリック
    Private Sub rdb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
                        rdb_TSA.Click, rdb_TSD.Click, rdb_TSE.Click, rdb_TSB.Click, _
                        rdb_プロファイルのみ.Click, rdb_全項目.Click

        'コントロールのマスク状態を更新する
        Call MaskCheckedUpdate()
    End Sub

    'コントロールのマスク状態を更新する
    Private Sub MaskCheckedUpdate()

        '0x x1 x2 : 2ゾーン  3ゾーン
        rdb_3ゾーン.Enabled = rdb_TSA.Checked OrElse rdb_TSB.Checked
        ' When 3-zone is disabled (neither TSA nor TSB selected), it is cleared and the next line
        ' forces 2-zone on; e.g. moving from TSA with 3-zone to TSD leaves 2-zone checked.
        rdb_3ゾーン.Checked = IIf(rdb_3ゾーン.Enabled, rdb_3ゾーン.Checked, False)
        rdb_2ゾーン.Checked = IIf(rdb_3ゾーン.Enabled, rdb_2ゾーン.Checked, True)

        '1  0  0  : オプション設定有効 [3点モニタ増設] [制御測温抵抗体使用] [モニタ測温抵抗体使用] [送風機の有無]
        grb_オプション設定.Enabled = rdb_全項目.Checked AndAlso Not rdb_TSB.Checked

        '制御測温抵抗体使用 :　TSAのみ
        Echk_試料温度制御.Enabled = rdb_TSA.Checked

        'モニタ測温抵抗体使用　：　TSA, TSD 
        Echk_試料温度モニタ.Enabled = rdb_TSA.Checked
        ' TSE or profile-only forces this off; otherwise TSD forces it on even though the box is
        ' disabled; otherwise the user's choice survives only under TSA.
        Echk_試料温度モニタ.Checked = IIf(rdb_TSE.Checked OrElse rdb_プロファイルのみ.Checked, False, _
                                          IIf(rdb_TSD.Checked, True, rdb_TSA.Checked AndAlso Echk_試料温度モニタ.Checked))

        '試料温度モニター3点増設
        lab_試料温度モニター3点増設.Enabled = rdb_TSD.Checked
        ' The 3-point expansion box and its label are usable only for TSD.
        Echk_試料温度モニター3点増設.Enabled = rdb_TSD.Checked
        ' Clearing the box when it is disabled stops a 3-point setting from staying on after
        ' switching away from TSD.
        Echk_試料温度モニター3点増設.Checked = IIf(Echk_試料温度モニター3点増設.Enabled, Echk_試料温度モニター3点増設.Checked, False)

        Echk_補助冷却.Enabled = Not rdb_TSA.Checked
        ' Auxiliary cooling is unavailable only for TSA, and it is cleared whenever it is
        ' disabled, as with the boxes above.
        Echk_補助冷却.Checked = IIf(Echk_補助冷却.Enabled, Echk_補助冷却.Checked, False)

        '初期値　温度上下限
        Ntxt_予熱温度上限.ReadOnly = rdb_プロファイルのみ.Checked
        ' In profile-only mode all four temperature limits become read-only rather than disabled,
        ' so their values stay readable.
        Ntxt_高温さらし温度上限.ReadOnly = rdb_プロファイルのみ.Checked
        Ntxt_低温さらし温度下限.ReadOnly = rdb_プロファイルのみ.Checked
        Ntxt_予冷温度下限.ReadOnly = rdb_プロファイルのみ.Checked

    End Sub

    ''決定ボタンクリック 'DialogResult.OK
    Private Sub cmd_Ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Ok.Click

    End Sub

    ''キャンセルボタンクリック 'DialogResult.Cancel
    Private Sub cmd_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Cancel.Click

    End Sub

End Class
