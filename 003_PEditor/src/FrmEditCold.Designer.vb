Partial Class FrmEditCold
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナー を使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEditCold))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.tsmFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmFile_Open = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmFile_Update = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmFile_Save = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmFile_End = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Edit_Chang = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_HELP = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Help_Ver = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_LANGUAGE = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Language_J = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Language_E = New System.Windows.Forms.ToolStripMenuItem()
        Me.txt_備考 = New System.Windows.Forms.TextBox()
        Me.lab_備考 = New System.Windows.Forms.Label()
        Me.lab_パターン名称 = New System.Windows.Forms.Label()
        Me.CMS_List = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSM_List_Clera = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_List_Add = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_List_Del = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSM_List_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_List_Pase = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSM_List_CopyIns = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.cmd_Print = New System.Windows.Forms.Button()
        Me.lab_パターン番号 = New System.Windows.Forms.Label()
        Me.cmd_Save = New System.Windows.Forms.Button()
        Me.LanguageLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.grb_基本条件 = New System.Windows.Forms.GroupBox()
        Me.grb_基本条件_さらし = New System.Windows.Forms.GroupBox()
        Me.lab_高温さらし = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.rdb_低温開始 = New System.Windows.Forms.RadioButton()
        Me.lab_低温さらし = New System.Windows.Forms.Label()
        Me.lab_サイクル数_回 = New System.Windows.Forms.Label()
        Me.lab_常温さらし = New System.Windows.Forms.Label()
        Me.lab_サイクル数 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.rdb_高温開始 = New System.Windows.Forms.RadioButton()
        Me.lab_予冷 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lab_予熱 = New System.Windows.Forms.Label()
        Me.grb_詳細条件 = New System.Windows.Forms.GroupBox()
        Me.Pnl_参照センサー = New System.Windows.Forms.Panel()
        Me.lab_参照センサー = New System.Windows.Forms.Label()
        Me.Pnl_センサー位置 = New System.Windows.Forms.Panel()
        Me.lab_センサー位置 = New System.Windows.Forms.Label()
        Me.Pnl_試験中断時の常温戻し = New System.Windows.Forms.Panel()
        Me.lab_試験中断時の常温戻し = New System.Windows.Forms.Label()
        Me.Pnl_試験中断サイクル数 = New System.Windows.Forms.Panel()
        Me.lab_試験中断サイクル数_回 = New System.Windows.Forms.Label()
        Me.lab_試験中断サイクル数 = New System.Windows.Forms.Label()
        Me.Pnl_試験中断 = New System.Windows.Forms.Panel()
        Me.lab_試験中断 = New System.Windows.Forms.Label()
        Me.Pnl_節約運転 = New System.Windows.Forms.Panel()
        Me.lab_節約運転 = New System.Windows.Forms.Label()
        Me.Pnl_エコ運転 = New System.Windows.Forms.Panel()
        Me.lab_エコ運転 = New System.Windows.Forms.Label()
        Me.Pnl_終了条件 = New System.Windows.Forms.Panel()
        Me.lab_終了条件 = New System.Windows.Forms.Label()
        Me.lab_さらし制御 = New System.Windows.Forms.Label()
        Me.grb_除霜 = New System.Windows.Forms.GroupBox()
        Me.lab_除霜サイクル数 = New System.Windows.Forms.Label()
        Me.lab_除霜サイクル数_回 = New System.Windows.Forms.Label()
        Me.lab_テストエリア制御 = New System.Windows.Forms.Label()
        Me.lab_除霜モード = New System.Windows.Forms.Label()
        Me.lab_後処理 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.lab_前処理 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.grb_出力 = New System.Windows.Forms.GroupBox()
        Me.lab_秒2 = New System.Windows.Forms.Label()
        Me.lab_秒1 = New System.Windows.Forms.Label()
        Me.lab_タイムシグナル = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grb_全般 = New System.Windows.Forms.GroupBox()
        Me.Pnl_後処理 = New System.Windows.Forms.Panel()
        Me.Pnl_前処理 = New System.Windows.Forms.Panel()
        Me.lab_温度過昇防止 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.lab_温度過冷防止 = New System.Windows.Forms.Label()
        Me.grb_オプション = New System.Windows.Forms.GroupBox()
        Me.Pnl_補助冷却 = New System.Windows.Forms.Panel()
        Me.lab_補助冷却 = New System.Windows.Forms.Label()
        Me.grb_試料温度トリガー = New System.Windows.Forms.GroupBox()
        Me.lab_分_TSD = New System.Windows.Forms.Label()
        Me.lab_強制さらし移行時間_TSD = New System.Windows.Forms.Label()
        Me.lab_センサー_TSD = New System.Windows.Forms.Label()
        Me.lab_トリガー条件_TSD = New System.Windows.Forms.Label()
        Me.grb_試料温度モニター = New System.Windows.Forms.GroupBox()
        Me.lab_分_TSA = New System.Windows.Forms.Label()
        Me.lab_強制さらし移行時間_TSA = New System.Windows.Forms.Label()
        Me.lab_トリガー機能 = New System.Windows.Forms.Label()
        Me.lab_センサー_TSA = New System.Windows.Forms.Label()
        Me.lab_トリガー条件_TSA = New System.Windows.Forms.Label()
        Me.btnDummy = New System.Windows.Forms.Button()
        Me.Ttxt_強制さらし移行時間_TSA = New P_Editor.NumminTextBox()
        Me.Ecmb_トリガー機能_TSA = New P_Editor.ExComboBox()
        Me.Ecmb_センサー_TSA = New P_Editor.ExComboBox()
        Me.Ecmb_トリガー条件_TSA = New P_Editor.ExComboBox()
        Me.Ttxt_強制さらし移行時間_TSD = New P_Editor.NumminTextBox()
        Me.Ecmb_トリガー機能_TSD = New P_Editor.ExComboBox()
        Me.Ecmb_センサー_TSD = New P_Editor.ExComboBox()
        Me.Ecmb_トリガー条件_TSD = New P_Editor.ExComboBox()
        Me.Ntxt_除霜サイクル数 = New P_Editor.NumTextBox()
        Me.Ecmb_テストエリア制御 = New P_Editor.ExComboBox()
        Me.Ecmb_除霜モード = New P_Editor.ExComboBox()
        Me.Ecmb_参照センサー = New P_Editor.ExComboBox()
        Me.Ecmb_センサー位置 = New P_Editor.ExComboBox()
        Me.Ecmb_試験中断時の常温戻し = New P_Editor.ExComboBox()
        Me.Ntxt_試験中断サイクル数 = New P_Editor.NumTextBox()
        Me.Ecmb_試験中断 = New P_Editor.ExComboBox()
        Me.Ecmb_節約運転 = New P_Editor.ExComboBox()
        Me.Echk_エコ運転予冷 = New P_Editor.ExCheckBox()
        Me.Echk_エコ運転予熱 = New P_Editor.ExCheckBox()
        Me.Ecmb_終了条件 = New P_Editor.ExComboBox()
        Me.Ecmb_さらし制御 = New P_Editor.ExComboBox()
        Me.Ntxt_タイムシグナルOntime2 = New P_Editor.NumTextBox()
        Me.Ntxt_タイムシグナルOntime1 = New P_Editor.NumTextBox()
        Me.Ecmb_タイムシグナルOn2 = New P_Editor.ExComboBox()
        Me.Ecmb_タイムシグナルOn1 = New P_Editor.ExComboBox()
        Me.Ecmb_タイムシグナル2 = New P_Editor.ExComboBox()
        Me.Ecmb_タイムシグナル1 = New P_Editor.ExComboBox()
        Me.Ecmb_補助冷却 = New P_Editor.ExComboBox()
        Me.Ttxt_後処理時間 = New P_Editor.TimeTextBox()
        Me.Ecmb_後処理 = New P_Editor.ExComboBox()
        Me.Ntxt_後処理温度 = New P_Editor.NumTextBox()
        Me.Ecmb_前処理 = New P_Editor.ExComboBox()
        Me.Ntxt_前処理温度 = New P_Editor.NumTextBox()
        Me.Ttxt_前処理時間 = New P_Editor.TimeTextBox()
        Me.Ntxt_温度過冷防止 = New P_Editor.NumTextBox()
        Me.Ntxt_温度過昇防止 = New P_Editor.NumTextBox()
        Me.Ntxt_高温さらし温度 = New P_Editor.NumTextBox()
        Me.Ntxt_低温さらし温度 = New P_Editor.NumTextBox()
        Me.Ntxt_サイクル数 = New P_Editor.NumTextBox()
        Me.Ttxt_高温さらし時間 = New P_Editor.TimeTextBox()
        Me.Ttxt_常温さらし時間 = New P_Editor.TimeTextBox()
        Me.Ttxt_低温さらし時間 = New P_Editor.TimeTextBox()
        Me.Ntxt_予冷温度 = New P_Editor.NumTextBox()
        Me.Ntxt_予熱温度 = New P_Editor.NumTextBox()
        Me.Ecmb_予冷 = New P_Editor.ExComboBox()
        Me.Ecmb_予熱 = New P_Editor.ExComboBox()
        Me.Ntxt_パターン番号 = New P_Editor.NumTextBox()
        Me.Etxt_パターン名称 = New P_Editor.ExTextBox()
        Me.MenuStrip1.SuspendLayout()
        Me.CMS_List.SuspendLayout()
        Me.grb_基本条件.SuspendLayout()
        Me.grb_基本条件_さらし.SuspendLayout()
        Me.grb_詳細条件.SuspendLayout()
        Me.Pnl_参照センサー.SuspendLayout()
        Me.Pnl_センサー位置.SuspendLayout()
        Me.Pnl_試験中断時の常温戻し.SuspendLayout()
        Me.Pnl_試験中断サイクル数.SuspendLayout()
        Me.Pnl_試験中断.SuspendLayout()
        Me.Pnl_節約運転.SuspendLayout()
        Me.Pnl_エコ運転.SuspendLayout()
        Me.Pnl_終了条件.SuspendLayout()
        Me.grb_除霜.SuspendLayout()
        Me.grb_出力.SuspendLayout()
        Me.grb_全般.SuspendLayout()
        Me.Pnl_後処理.SuspendLayout()
        Me.Pnl_前処理.SuspendLayout()
        Me.grb_オプション.SuspendLayout()
        Me.Pnl_補助冷却.SuspendLayout()
        Me.grb_試料温度トリガー.SuspendLayout()
        Me.grb_試料温度モニター.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFile, Me.tsmEdit, Me.TSM_HELP, Me.TSM_LANGUAGE})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'tsmFile
        '
        Me.tsmFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFile_Open, Me.tsmFile_Update, Me.tsmFile_Save, Me.ToolStripSeparator1, Me.tsmFile_End})
        Me.tsmFile.Name = "tsmFile"
        resources.ApplyResources(Me.tsmFile, "tsmFile")
        '
        'tsmFile_Open
        '
        Me.tsmFile_Open.Name = "tsmFile_Open"
        resources.ApplyResources(Me.tsmFile_Open, "tsmFile_Open")
        '
        'tsmFile_Update
        '
        Me.tsmFile_Update.Name = "tsmFile_Update"
        resources.ApplyResources(Me.tsmFile_Update, "tsmFile_Update")
        '
        'tsmFile_Save
        '
        Me.tsmFile_Save.Name = "tsmFile_Save"
        resources.ApplyResources(Me.tsmFile_Save, "tsmFile_Save")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'tsmFile_End
        '
        Me.tsmFile_End.Name = "tsmFile_End"
        resources.ApplyResources(Me.tsmFile_End, "tsmFile_End")
        '
        'tsmEdit
        '
        Me.tsmEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_Edit_Chang})
        Me.tsmEdit.Name = "tsmEdit"
        resources.ApplyResources(Me.tsmEdit, "tsmEdit")
        '
        'TSM_Edit_Chang
        '
        Me.TSM_Edit_Chang.Name = "TSM_Edit_Chang"
        resources.ApplyResources(Me.TSM_Edit_Chang, "TSM_Edit_Chang")
        '
        'TSM_HELP
        '
        Me.TSM_HELP.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_Help_Ver})
        Me.TSM_HELP.Name = "TSM_HELP"
        resources.ApplyResources(Me.TSM_HELP, "TSM_HELP")
        '
        'TSM_Help_Ver
        '
        Me.TSM_Help_Ver.Name = "TSM_Help_Ver"
        resources.ApplyResources(Me.TSM_Help_Ver, "TSM_Help_Ver")
        '
        'TSM_LANGUAGE
        '
        Me.TSM_LANGUAGE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_Language_J, Me.TSM_Language_E})
        Me.TSM_LANGUAGE.Name = "TSM_LANGUAGE"
        resources.ApplyResources(Me.TSM_LANGUAGE, "TSM_LANGUAGE")
        '
        'TSM_Language_J
        '
        Me.TSM_Language_J.Name = "TSM_Language_J"
        resources.ApplyResources(Me.TSM_Language_J, "TSM_Language_J")
        '
        'TSM_Language_E
        '
        Me.TSM_Language_E.Name = "TSM_Language_E"
        resources.ApplyResources(Me.TSM_Language_E, "TSM_Language_E")
        '
        'txt_備考
        '
        resources.ApplyResources(Me.txt_備考, "txt_備考")
        Me.txt_備考.Name = "txt_備考"
        '
        'lab_備考
        '
        resources.ApplyResources(Me.lab_備考, "lab_備考")
        Me.lab_備考.AutoEllipsis = True
        Me.lab_備考.Name = "lab_備考"
        '
        'lab_パターン名称
        '
        resources.ApplyResources(Me.lab_パターン名称, "lab_パターン名称")
        Me.lab_パターン名称.AutoEllipsis = True
        Me.lab_パターン名称.Name = "lab_パターン名称"
        '
        'CMS_List
        '
        Me.CMS_List.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_List_Clera, Me.TSM_List_Add, Me.TSM_List_Del, Me.ToolStripSeparator2, Me.TSM_List_Copy, Me.TSM_List_Pase, Me.ToolStripSeparator3, Me.TSM_List_CopyIns})
        Me.CMS_List.Name = "CMS_List"
        resources.ApplyResources(Me.CMS_List, "CMS_List")
        '
        'TSM_List_Clera
        '
        Me.TSM_List_Clera.Name = "TSM_List_Clera"
        resources.ApplyResources(Me.TSM_List_Clera, "TSM_List_Clera")
        '
        'TSM_List_Add
        '
        Me.TSM_List_Add.Name = "TSM_List_Add"
        resources.ApplyResources(Me.TSM_List_Add, "TSM_List_Add")
        '
        'TSM_List_Del
        '
        Me.TSM_List_Del.Name = "TSM_List_Del"
        resources.ApplyResources(Me.TSM_List_Del, "TSM_List_Del")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'TSM_List_Copy
        '
        Me.TSM_List_Copy.Name = "TSM_List_Copy"
        resources.ApplyResources(Me.TSM_List_Copy, "TSM_List_Copy")
        '
        'TSM_List_Pase
        '
        resources.ApplyResources(Me.TSM_List_Pase, "TSM_List_Pase")
        Me.TSM_List_Pase.Name = "TSM_List_Pase"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'TSM_List_CopyIns
        '
        Me.TSM_List_CopyIns.Name = "TSM_List_CopyIns"
        resources.ApplyResources(Me.TSM_List_CopyIns, "TSM_List_CopyIns")
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'PrintDocument1
        '
        '
        'cmd_Print
        '
        Me.cmd_Print.FlatAppearance.BorderSize = 0
        resources.ApplyResources(Me.cmd_Print, "cmd_Print")
        Me.cmd_Print.Name = "cmd_Print"
        Me.cmd_Print.UseVisualStyleBackColor = True
        '
        'lab_パターン番号
        '
        resources.ApplyResources(Me.lab_パターン番号, "lab_パターン番号")
        Me.lab_パターン番号.AutoEllipsis = True
        Me.lab_パターン番号.Name = "lab_パターン番号"
        '
        'cmd_Save
        '
        Me.cmd_Save.FlatAppearance.BorderSize = 0
        resources.ApplyResources(Me.cmd_Save, "cmd_Save")
        Me.cmd_Save.Name = "cmd_Save"
        Me.cmd_Save.UseVisualStyleBackColor = True
        '
        'LanguageLToolStripMenuItem
        '
        Me.LanguageLToolStripMenuItem.Name = "LanguageLToolStripMenuItem"
        resources.ApplyResources(Me.LanguageLToolStripMenuItem, "LanguageLToolStripMenuItem")
        '
        'grb_基本条件
        '
        Me.grb_基本条件.Controls.Add(Me.grb_基本条件_さらし)
        Me.grb_基本条件.Controls.Add(Me.Ntxt_予冷温度)
        Me.grb_基本条件.Controls.Add(Me.Ntxt_予熱温度)
        Me.grb_基本条件.Controls.Add(Me.lab_予冷)
        Me.grb_基本条件.Controls.Add(Me.Label23)
        Me.grb_基本条件.Controls.Add(Me.Label22)
        Me.grb_基本条件.Controls.Add(Me.lab_予熱)
        Me.grb_基本条件.Controls.Add(Me.Ecmb_予冷)
        Me.grb_基本条件.Controls.Add(Me.Ecmb_予熱)
        resources.ApplyResources(Me.grb_基本条件, "grb_基本条件")
        Me.grb_基本条件.Name = "grb_基本条件"
        Me.grb_基本条件.TabStop = False
        '
        'grb_基本条件_さらし
        '
        Me.grb_基本条件_さらし.BackColor = System.Drawing.Color.Transparent
        Me.grb_基本条件_さらし.Controls.Add(Me.lab_高温さらし)
        Me.grb_基本条件_さらし.Controls.Add(Me.Label7)
        Me.grb_基本条件_さらし.Controls.Add(Me.Ntxt_高温さらし温度)
        Me.grb_基本条件_さらし.Controls.Add(Me.rdb_低温開始)
        Me.grb_基本条件_さらし.Controls.Add(Me.Ntxt_低温さらし温度)
        Me.grb_基本条件_さらし.Controls.Add(Me.lab_低温さらし)
        Me.grb_基本条件_さらし.Controls.Add(Me.lab_サイクル数_回)
        Me.grb_基本条件_さらし.Controls.Add(Me.lab_常温さらし)
        Me.grb_基本条件_さらし.Controls.Add(Me.lab_サイクル数)
        Me.grb_基本条件_さらし.Controls.Add(Me.Label4)
        Me.grb_基本条件_さらし.Controls.Add(Me.Ntxt_サイクル数)
        Me.grb_基本条件_さらし.Controls.Add(Me.rdb_高温開始)
        Me.grb_基本条件_さらし.Controls.Add(Me.Ttxt_高温さらし時間)
        Me.grb_基本条件_さらし.Controls.Add(Me.Ttxt_常温さらし時間)
        Me.grb_基本条件_さらし.Controls.Add(Me.Ttxt_低温さらし時間)
        resources.ApplyResources(Me.grb_基本条件_さらし, "grb_基本条件_さらし")
        Me.grb_基本条件_さらし.Name = "grb_基本条件_さらし"
        Me.grb_基本条件_さらし.TabStop = False
        '
        'lab_高温さらし
        '
        resources.ApplyResources(Me.lab_高温さらし, "lab_高温さらし")
        Me.lab_高温さらし.Name = "lab_高温さらし"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'rdb_低温開始
        '
        resources.ApplyResources(Me.rdb_低温開始, "rdb_低温開始")
        Me.rdb_低温開始.Name = "rdb_低温開始"
        Me.rdb_低温開始.TabStop = True
        Me.rdb_低温開始.UseVisualStyleBackColor = True
        '
        'lab_低温さらし
        '
        resources.ApplyResources(Me.lab_低温さらし, "lab_低温さらし")
        Me.lab_低温さらし.Name = "lab_低温さらし"
        '
        'lab_サイクル数_回
        '
        resources.ApplyResources(Me.lab_サイクル数_回, "lab_サイクル数_回")
        Me.lab_サイクル数_回.Name = "lab_サイクル数_回"
        '
        'lab_常温さらし
        '
        resources.ApplyResources(Me.lab_常温さらし, "lab_常温さらし")
        Me.lab_常温さらし.Name = "lab_常温さらし"
        '
        'lab_サイクル数
        '
        resources.ApplyResources(Me.lab_サイクル数, "lab_サイクル数")
        Me.lab_サイクル数.Name = "lab_サイクル数"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'rdb_高温開始
        '
        resources.ApplyResources(Me.rdb_高温開始, "rdb_高温開始")
        Me.rdb_高温開始.Name = "rdb_高温開始"
        Me.rdb_高温開始.TabStop = True
        Me.rdb_高温開始.UseVisualStyleBackColor = True
        '
        'lab_予冷
        '
        resources.ApplyResources(Me.lab_予冷, "lab_予冷")
        Me.lab_予冷.Name = "lab_予冷"
        '
        'Label23
        '
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.Name = "Label23"
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.Name = "Label22"
        '
        'lab_予熱
        '
        Me.lab_予熱.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lab_予熱, "lab_予熱")
        Me.lab_予熱.Name = "lab_予熱"
        '
        'grb_詳細条件
        '
        Me.grb_詳細条件.Controls.Add(Me.Pnl_参照センサー)
        Me.grb_詳細条件.Controls.Add(Me.Pnl_センサー位置)
        Me.grb_詳細条件.Controls.Add(Me.Pnl_試験中断時の常温戻し)
        Me.grb_詳細条件.Controls.Add(Me.Pnl_試験中断サイクル数)
        Me.grb_詳細条件.Controls.Add(Me.Pnl_試験中断)
        Me.grb_詳細条件.Controls.Add(Me.Pnl_節約運転)
        Me.grb_詳細条件.Controls.Add(Me.Pnl_エコ運転)
        Me.grb_詳細条件.Controls.Add(Me.Pnl_終了条件)
        Me.grb_詳細条件.Controls.Add(Me.lab_さらし制御)
        Me.grb_詳細条件.Controls.Add(Me.Ecmb_さらし制御)
        resources.ApplyResources(Me.grb_詳細条件, "grb_詳細条件")
        Me.grb_詳細条件.Name = "grb_詳細条件"
        Me.grb_詳細条件.TabStop = False
        '
        'Pnl_参照センサー
        '
        Me.Pnl_参照センサー.BackColor = System.Drawing.Color.Transparent
        Me.Pnl_参照センサー.Controls.Add(Me.lab_参照センサー)
        Me.Pnl_参照センサー.Controls.Add(Me.Ecmb_参照センサー)
        resources.ApplyResources(Me.Pnl_参照センサー, "Pnl_参照センサー")
        Me.Pnl_参照センサー.Name = "Pnl_参照センサー"
        '
        'lab_参照センサー
        '
        resources.ApplyResources(Me.lab_参照センサー, "lab_参照センサー")
        Me.lab_参照センサー.Name = "lab_参照センサー"
        '
        'Pnl_センサー位置
        '
        Me.Pnl_センサー位置.BackColor = System.Drawing.Color.Transparent
        Me.Pnl_センサー位置.Controls.Add(Me.Ecmb_センサー位置)
        Me.Pnl_センサー位置.Controls.Add(Me.lab_センサー位置)
        resources.ApplyResources(Me.Pnl_センサー位置, "Pnl_センサー位置")
        Me.Pnl_センサー位置.Name = "Pnl_センサー位置"
        '
        'lab_センサー位置
        '
        Me.lab_センサー位置.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lab_センサー位置, "lab_センサー位置")
        Me.lab_センサー位置.Name = "lab_センサー位置"
        '
        'Pnl_試験中断時の常温戻し
        '
        Me.Pnl_試験中断時の常温戻し.BackColor = System.Drawing.Color.Transparent
        Me.Pnl_試験中断時の常温戻し.Controls.Add(Me.Ecmb_試験中断時の常温戻し)
        Me.Pnl_試験中断時の常温戻し.Controls.Add(Me.lab_試験中断時の常温戻し)
        resources.ApplyResources(Me.Pnl_試験中断時の常温戻し, "Pnl_試験中断時の常温戻し")
        Me.Pnl_試験中断時の常温戻し.Name = "Pnl_試験中断時の常温戻し"
        '
        'lab_試験中断時の常温戻し
        '
        resources.ApplyResources(Me.lab_試験中断時の常温戻し, "lab_試験中断時の常温戻し")
        Me.lab_試験中断時の常温戻し.Name = "lab_試験中断時の常温戻し"
        '
        'Pnl_試験中断サイクル数
        '
        Me.Pnl_試験中断サイクル数.BackColor = System.Drawing.Color.Transparent
        Me.Pnl_試験中断サイクル数.Controls.Add(Me.Ntxt_試験中断サイクル数)
        Me.Pnl_試験中断サイクル数.Controls.Add(Me.lab_試験中断サイクル数_回)
        Me.Pnl_試験中断サイクル数.Controls.Add(Me.lab_試験中断サイクル数)
        resources.ApplyResources(Me.Pnl_試験中断サイクル数, "Pnl_試験中断サイクル数")
        Me.Pnl_試験中断サイクル数.Name = "Pnl_試験中断サイクル数"
        '
        'lab_試験中断サイクル数_回
        '
        resources.ApplyResources(Me.lab_試験中断サイクル数_回, "lab_試験中断サイクル数_回")
        Me.lab_試験中断サイクル数_回.Name = "lab_試験中断サイクル数_回"
        '
        'lab_試験中断サイクル数
        '
        resources.ApplyResources(Me.lab_試験中断サイクル数, "lab_試験中断サイクル数")
        Me.lab_試験中断サイクル数.Name = "lab_試験中断サイクル数"
        '
        'Pnl_試験中断
        '
        Me.Pnl_試験中断.BackColor = System.Drawing.Color.Transparent
        Me.Pnl_試験中断.Controls.Add(Me.Ecmb_試験中断)
        Me.Pnl_試験中断.Controls.Add(Me.lab_試験中断)
        resources.ApplyResources(Me.Pnl_試験中断, "Pnl_試験中断")
        Me.Pnl_試験中断.Name = "Pnl_試験中断"
        '
        'lab_試験中断
        '
        resources.ApplyResources(Me.lab_試験中断, "lab_試験中断")
        Me.lab_試験中断.Name = "lab_試験中断"
        '
        'Pnl_節約運転
        '
        Me.Pnl_節約運転.BackColor = System.Drawing.Color.Transparent
        Me.Pnl_節約運転.Controls.Add(Me.Ecmb_節約運転)
        Me.Pnl_節約運転.Controls.Add(Me.lab_節約運転)
        resources.ApplyResources(Me.Pnl_節約運転, "Pnl_節約運転")
        Me.Pnl_節約運転.Name = "Pnl_節約運転"
        '
        'lab_節約運転
        '
        resources.ApplyResources(Me.lab_節約運転, "lab_節約運転")
        Me.lab_節約運転.Name = "lab_節約運転"
        '
        'Pnl_エコ運転
        '
        Me.Pnl_エコ運転.BackColor = System.Drawing.Color.Transparent
        Me.Pnl_エコ運転.Controls.Add(Me.Echk_エコ運転予冷)
        Me.Pnl_エコ運転.Controls.Add(Me.Echk_エコ運転予熱)
        Me.Pnl_エコ運転.Controls.Add(Me.lab_エコ運転)
        resources.ApplyResources(Me.Pnl_エコ運転, "Pnl_エコ運転")
        Me.Pnl_エコ運転.Name = "Pnl_エコ運転"
        '
        'lab_エコ運転
        '
        resources.ApplyResources(Me.lab_エコ運転, "lab_エコ運転")
        Me.lab_エコ運転.Name = "lab_エコ運転"
        '
        'Pnl_終了条件
        '
        Me.Pnl_終了条件.BackColor = System.Drawing.Color.Transparent
        Me.Pnl_終了条件.Controls.Add(Me.Ecmb_終了条件)
        Me.Pnl_終了条件.Controls.Add(Me.lab_終了条件)
        resources.ApplyResources(Me.Pnl_終了条件, "Pnl_終了条件")
        Me.Pnl_終了条件.Name = "Pnl_終了条件"
        '
        'lab_終了条件
        '
        resources.ApplyResources(Me.lab_終了条件, "lab_終了条件")
        Me.lab_終了条件.Name = "lab_終了条件"
        '
        'lab_さらし制御
        '
        Me.lab_さらし制御.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lab_さらし制御, "lab_さらし制御")
        Me.lab_さらし制御.Name = "lab_さらし制御"
        '
        'grb_除霜
        '
        Me.grb_除霜.Controls.Add(Me.Ntxt_除霜サイクル数)
        Me.grb_除霜.Controls.Add(Me.lab_除霜サイクル数)
        Me.grb_除霜.Controls.Add(Me.lab_除霜サイクル数_回)
        Me.grb_除霜.Controls.Add(Me.lab_テストエリア制御)
        Me.grb_除霜.Controls.Add(Me.Ecmb_テストエリア制御)
        Me.grb_除霜.Controls.Add(Me.lab_除霜モード)
        Me.grb_除霜.Controls.Add(Me.Ecmb_除霜モード)
        resources.ApplyResources(Me.grb_除霜, "grb_除霜")
        Me.grb_除霜.Name = "grb_除霜"
        Me.grb_除霜.TabStop = False
        '
        'lab_除霜サイクル数
        '
        Me.lab_除霜サイクル数.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lab_除霜サイクル数, "lab_除霜サイクル数")
        Me.lab_除霜サイクル数.Name = "lab_除霜サイクル数"
        '
        'lab_除霜サイクル数_回
        '
        resources.ApplyResources(Me.lab_除霜サイクル数_回, "lab_除霜サイクル数_回")
        Me.lab_除霜サイクル数_回.Name = "lab_除霜サイクル数_回"
        '
        'lab_テストエリア制御
        '
        resources.ApplyResources(Me.lab_テストエリア制御, "lab_テストエリア制御")
        Me.lab_テストエリア制御.Name = "lab_テストエリア制御"
        '
        'lab_除霜モード
        '
        Me.lab_除霜モード.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lab_除霜モード, "lab_除霜モード")
        Me.lab_除霜モード.Name = "lab_除霜モード"
        '
        'lab_後処理
        '
        resources.ApplyResources(Me.lab_後処理, "lab_後処理")
        Me.lab_後処理.Name = "lab_後処理"
        '
        'Label55
        '
        resources.ApplyResources(Me.Label55, "Label55")
        Me.Label55.Name = "Label55"
        '
        'lab_前処理
        '
        resources.ApplyResources(Me.lab_前処理, "lab_前処理")
        Me.lab_前処理.Name = "lab_前処理"
        '
        'Label51
        '
        resources.ApplyResources(Me.Label51, "Label51")
        Me.Label51.Name = "Label51"
        '
        'grb_出力
        '
        Me.grb_出力.Controls.Add(Me.lab_秒2)
        Me.grb_出力.Controls.Add(Me.lab_秒1)
        Me.grb_出力.Controls.Add(Me.Ntxt_タイムシグナルOntime2)
        Me.grb_出力.Controls.Add(Me.Ntxt_タイムシグナルOntime1)
        Me.grb_出力.Controls.Add(Me.lab_タイムシグナル)
        Me.grb_出力.Controls.Add(Me.Ecmb_タイムシグナルOn2)
        Me.grb_出力.Controls.Add(Me.Ecmb_タイムシグナルOn1)
        Me.grb_出力.Controls.Add(Me.Label2)
        Me.grb_出力.Controls.Add(Me.Ecmb_タイムシグナル2)
        Me.grb_出力.Controls.Add(Me.Label1)
        Me.grb_出力.Controls.Add(Me.Ecmb_タイムシグナル1)
        resources.ApplyResources(Me.grb_出力, "grb_出力")
        Me.grb_出力.Name = "grb_出力"
        Me.grb_出力.TabStop = False
        '
        'lab_秒2
        '
        resources.ApplyResources(Me.lab_秒2, "lab_秒2")
        Me.lab_秒2.Name = "lab_秒2"
        '
        'lab_秒1
        '
        resources.ApplyResources(Me.lab_秒1, "lab_秒1")
        Me.lab_秒1.Name = "lab_秒1"
        '
        'lab_タイムシグナル
        '
        resources.ApplyResources(Me.lab_タイムシグナル, "lab_タイムシグナル")
        Me.lab_タイムシグナル.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lab_タイムシグナル.Name = "lab_タイムシグナル"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'grb_全般
        '
        Me.grb_全般.Controls.Add(Me.Pnl_後処理)
        Me.grb_全般.Controls.Add(Me.Pnl_前処理)
        Me.grb_全般.Controls.Add(Me.Ntxt_温度過冷防止)
        Me.grb_全般.Controls.Add(Me.Ntxt_温度過昇防止)
        Me.grb_全般.Controls.Add(Me.lab_温度過昇防止)
        Me.grb_全般.Controls.Add(Me.Label26)
        Me.grb_全般.Controls.Add(Me.Label27)
        Me.grb_全般.Controls.Add(Me.lab_温度過冷防止)
        resources.ApplyResources(Me.grb_全般, "grb_全般")
        Me.grb_全般.Name = "grb_全般"
        Me.grb_全般.TabStop = False
        '
        'Pnl_後処理
        '
        Me.Pnl_後処理.Controls.Add(Me.Ttxt_後処理時間)
        Me.Pnl_後処理.Controls.Add(Me.Label55)
        Me.Pnl_後処理.Controls.Add(Me.Ecmb_後処理)
        Me.Pnl_後処理.Controls.Add(Me.lab_後処理)
        Me.Pnl_後処理.Controls.Add(Me.Ntxt_後処理温度)
        resources.ApplyResources(Me.Pnl_後処理, "Pnl_後処理")
        Me.Pnl_後処理.Name = "Pnl_後処理"
        '
        'Pnl_前処理
        '
        Me.Pnl_前処理.Controls.Add(Me.Ecmb_前処理)
        Me.Pnl_前処理.Controls.Add(Me.Ntxt_前処理温度)
        Me.Pnl_前処理.Controls.Add(Me.lab_前処理)
        Me.Pnl_前処理.Controls.Add(Me.Ttxt_前処理時間)
        Me.Pnl_前処理.Controls.Add(Me.Label51)
        resources.ApplyResources(Me.Pnl_前処理, "Pnl_前処理")
        Me.Pnl_前処理.Name = "Pnl_前処理"
        '
        'lab_温度過昇防止
        '
        resources.ApplyResources(Me.lab_温度過昇防止, "lab_温度過昇防止")
        Me.lab_温度過昇防止.Name = "lab_温度過昇防止"
        '
        'Label26
        '
        resources.ApplyResources(Me.Label26, "Label26")
        Me.Label26.Name = "Label26"
        '
        'Label27
        '
        resources.ApplyResources(Me.Label27, "Label27")
        Me.Label27.Name = "Label27"
        '
        'lab_温度過冷防止
        '
        resources.ApplyResources(Me.lab_温度過冷防止, "lab_温度過冷防止")
        Me.lab_温度過冷防止.Name = "lab_温度過冷防止"
        '
        'grb_オプション
        '
        Me.grb_オプション.Controls.Add(Me.Pnl_補助冷却)
        resources.ApplyResources(Me.grb_オプション, "grb_オプション")
        Me.grb_オプション.Name = "grb_オプション"
        Me.grb_オプション.TabStop = False
        '
        'Pnl_補助冷却
        '
        Me.Pnl_補助冷却.Controls.Add(Me.Ecmb_補助冷却)
        Me.Pnl_補助冷却.Controls.Add(Me.lab_補助冷却)
        resources.ApplyResources(Me.Pnl_補助冷却, "Pnl_補助冷却")
        Me.Pnl_補助冷却.Name = "Pnl_補助冷却"
        '
        'lab_補助冷却
        '
        Me.lab_補助冷却.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lab_補助冷却, "lab_補助冷却")
        Me.lab_補助冷却.Name = "lab_補助冷却"
        '
        'grb_試料温度トリガー
        '
        Me.grb_試料温度トリガー.Controls.Add(Me.Ttxt_強制さらし移行時間_TSD)
        Me.grb_試料温度トリガー.Controls.Add(Me.Ecmb_トリガー機能_TSD)
        Me.grb_試料温度トリガー.Controls.Add(Me.lab_分_TSD)
        Me.grb_試料温度トリガー.Controls.Add(Me.lab_強制さらし移行時間_TSD)
        Me.grb_試料温度トリガー.Controls.Add(Me.lab_センサー_TSD)
        Me.grb_試料温度トリガー.Controls.Add(Me.Ecmb_センサー_TSD)
        Me.grb_試料温度トリガー.Controls.Add(Me.lab_トリガー条件_TSD)
        Me.grb_試料温度トリガー.Controls.Add(Me.Ecmb_トリガー条件_TSD)
        resources.ApplyResources(Me.grb_試料温度トリガー, "grb_試料温度トリガー")
        Me.grb_試料温度トリガー.Name = "grb_試料温度トリガー"
        Me.grb_試料温度トリガー.TabStop = False
        '
        'lab_分_TSD
        '
        resources.ApplyResources(Me.lab_分_TSD, "lab_分_TSD")
        Me.lab_分_TSD.BackColor = System.Drawing.Color.Transparent
        Me.lab_分_TSD.Name = "lab_分_TSD"
        '
        'lab_強制さらし移行時間_TSD
        '
        Me.lab_強制さらし移行時間_TSD.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lab_強制さらし移行時間_TSD, "lab_強制さらし移行時間_TSD")
        Me.lab_強制さらし移行時間_TSD.Name = "lab_強制さらし移行時間_TSD"
        '
        'lab_センサー_TSD
        '
        Me.lab_センサー_TSD.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lab_センサー_TSD, "lab_センサー_TSD")
        Me.lab_センサー_TSD.Name = "lab_センサー_TSD"
        '
        'lab_トリガー条件_TSD
        '
        Me.lab_トリガー条件_TSD.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lab_トリガー条件_TSD, "lab_トリガー条件_TSD")
        Me.lab_トリガー条件_TSD.Name = "lab_トリガー条件_TSD"
        '
        'grb_試料温度モニター
        '
        Me.grb_試料温度モニター.Controls.Add(Me.Ttxt_強制さらし移行時間_TSA)
        Me.grb_試料温度モニター.Controls.Add(Me.lab_分_TSA)
        Me.grb_試料温度モニター.Controls.Add(Me.lab_強制さらし移行時間_TSA)
        Me.grb_試料温度モニター.Controls.Add(Me.lab_トリガー機能)
        Me.grb_試料温度モニター.Controls.Add(Me.Ecmb_トリガー機能_TSA)
        Me.grb_試料温度モニター.Controls.Add(Me.lab_センサー_TSA)
        Me.grb_試料温度モニター.Controls.Add(Me.Ecmb_センサー_TSA)
        Me.grb_試料温度モニター.Controls.Add(Me.lab_トリガー条件_TSA)
        Me.grb_試料温度モニター.Controls.Add(Me.Ecmb_トリガー条件_TSA)
        resources.ApplyResources(Me.grb_試料温度モニター, "grb_試料温度モニター")
        Me.grb_試料温度モニター.Name = "grb_試料温度モニター"
        Me.grb_試料温度モニター.TabStop = False
        '
        'lab_分_TSA
        '
        resources.ApplyResources(Me.lab_分_TSA, "lab_分_TSA")
        Me.lab_分_TSA.BackColor = System.Drawing.Color.Transparent
        Me.lab_分_TSA.Name = "lab_分_TSA"
        '
        'lab_強制さらし移行時間_TSA
        '
        Me.lab_強制さらし移行時間_TSA.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lab_強制さらし移行時間_TSA, "lab_強制さらし移行時間_TSA")
        Me.lab_強制さらし移行時間_TSA.Name = "lab_強制さらし移行時間_TSA"
        '
        'lab_トリガー機能
        '
        Me.lab_トリガー機能.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lab_トリガー機能, "lab_トリガー機能")
        Me.lab_トリガー機能.Name = "lab_トリガー機能"
        '
        'lab_センサー_TSA
        '
        Me.lab_センサー_TSA.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lab_センサー_TSA, "lab_センサー_TSA")
        Me.lab_センサー_TSA.Name = "lab_センサー_TSA"
        '
        'lab_トリガー条件_TSA
        '
        Me.lab_トリガー条件_TSA.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lab_トリガー条件_TSA, "lab_トリガー条件_TSA")
        Me.lab_トリガー条件_TSA.Name = "lab_トリガー条件_TSA"
        '
        'btnDummy
        '
        resources.ApplyResources(Me.btnDummy, "btnDummy")
        Me.btnDummy.Name = "btnDummy"
        Me.btnDummy.TabStop = False
        Me.btnDummy.UseVisualStyleBackColor = True
        '
        'Ttxt_強制さらし移行時間_TSA
        '
        Me.Ttxt_強制さらし移行時間_TSA.InitValue = 0
        Me.Ttxt_強制さらし移行時間_TSA.isBigEndian = True
        Me.Ttxt_強制さらし移行時間_TSA.isBigEndianInitValue = False
        Me.Ttxt_強制さらし移行時間_TSA.isBigEndianMaxMin = False
        Me.Ttxt_強制さらし移行時間_TSA.isLong2 = False
        resources.ApplyResources(Me.Ttxt_強制さらし移行時間_TSA, "Ttxt_強制さらし移行時間_TSA")
        Me.Ttxt_強制さらし移行時間_TSA.Maximum = CType(0, Long)
        Me.Ttxt_強制さらし移行時間_TSA.Minimum = CType(60, Long)
        Me.Ttxt_強制さらし移行時間_TSA.Name = "Ttxt_強制さらし移行時間_TSA"
        Me.Ttxt_強制さらし移行時間_TSA.Tag = "1"
        Me.Ttxt_強制さらし移行時間_TSA.Value = CType(1006632960, Long)
        '
        'Ecmb_トリガー機能_TSA
        '
        Me.Ecmb_トリガー機能_TSA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Ecmb_トリガー機能_TSA.FormattingEnabled = True
        Me.Ecmb_トリガー機能_TSA.isBigEndian = True
        resources.ApplyResources(Me.Ecmb_トリガー機能_TSA, "Ecmb_トリガー機能_TSA")
        Me.Ecmb_トリガー機能_TSA.Name = "Ecmb_トリガー機能_TSA"
        Me.Ecmb_トリガー機能_TSA.ValidBit = New Integer() {16}
        '
        'Ecmb_センサー_TSA
        '
        Me.Ecmb_センサー_TSA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Ecmb_センサー_TSA.FormattingEnabled = True
        Me.Ecmb_センサー_TSA.isBigEndian = True
        resources.ApplyResources(Me.Ecmb_センサー_TSA, "Ecmb_センサー_TSA")
        Me.Ecmb_センサー_TSA.Name = "Ecmb_センサー_TSA"
        Me.Ecmb_センサー_TSA.ValidBit = New Integer() {50331648}
        '
        'Ecmb_トリガー条件_TSA
        '
        Me.Ecmb_トリガー条件_TSA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Ecmb_トリガー条件_TSA.FormattingEnabled = True
        Me.Ecmb_トリガー条件_TSA.isBigEndian = True
        resources.ApplyResources(Me.Ecmb_トリガー条件_TSA, "Ecmb_トリガー条件_TSA")
        Me.Ecmb_トリガー条件_TSA.Name = "Ecmb_トリガー条件_TSA"
        Me.Ecmb_トリガー条件_TSA.ValidBit = New Integer() {2031616}
        '
        'Ttxt_強制さらし移行時間_TSD
        '
        Me.Ttxt_強制さらし移行時間_TSD.InitValue = 0
        Me.Ttxt_強制さらし移行時間_TSD.isBigEndian = True
        Me.Ttxt_強制さらし移行時間_TSD.isBigEndianInitValue = False
        Me.Ttxt_強制さらし移行時間_TSD.isBigEndianMaxMin = False
        Me.Ttxt_強制さらし移行時間_TSD.isLong2 = False
        resources.ApplyResources(Me.Ttxt_強制さらし移行時間_TSD, "Ttxt_強制さらし移行時間_TSD")
        Me.Ttxt_強制さらし移行時間_TSD.Maximum = CType(0, Long)
        Me.Ttxt_強制さらし移行時間_TSD.Minimum = CType(60, Long)
        Me.Ttxt_強制さらし移行時間_TSD.Name = "Ttxt_強制さらし移行時間_TSD"
        Me.Ttxt_強制さらし移行時間_TSD.Tag = "1"
        Me.Ttxt_強制さらし移行時間_TSD.Value = CType(1006632960, Long)
        '
        'Ecmb_トリガー機能_TSD
        '
        Me.Ecmb_トリガー機能_TSD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Ecmb_トリガー機能_TSD.FormattingEnabled = True
        Me.Ecmb_トリガー機能_TSD.isBigEndian = True
        resources.ApplyResources(Me.Ecmb_トリガー機能_TSD, "Ecmb_トリガー機能_TSD")
        Me.Ecmb_トリガー機能_TSD.Name = "Ecmb_トリガー機能_TSD"
        Me.Ecmb_トリガー機能_TSD.ValidBit = New Integer() {268435456}
        '
        'Ecmb_センサー_TSD
        '
        Me.Ecmb_センサー_TSD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Ecmb_センサー_TSD.FormattingEnabled = True
        Me.Ecmb_センサー_TSD.isBigEndian = True
        resources.ApplyResources(Me.Ecmb_センサー_TSD, "Ecmb_センサー_TSD")
        Me.Ecmb_センサー_TSD.Name = "Ecmb_センサー_TSD"
        Me.Ecmb_センサー_TSD.ValidBit = New Integer() {3}
        '
        'Ecmb_トリガー条件_TSD
        '
        Me.Ecmb_トリガー条件_TSD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Ecmb_トリガー条件_TSD.FormattingEnabled = True
        Me.Ecmb_トリガー条件_TSD.isBigEndian = True
        resources.ApplyResources(Me.Ecmb_トリガー条件_TSD, "Ecmb_トリガー条件_TSD")
        Me.Ecmb_トリガー条件_TSD.Name = "Ecmb_トリガー条件_TSD"
        Me.Ecmb_トリガー条件_TSD.ValidBit = New Integer() {7936}
        '
        'Ntxt_除霜サイクル数
        '
        Me.Ntxt_除霜サイクル数.InitValue = 0
        Me.Ntxt_除霜サイクル数.isBigEndian = True
        Me.Ntxt_除霜サイクル数.isBigEndianInitValue = False
        Me.Ntxt_除霜サイクル数.isBigEndianMaxMin = False
        Me.Ntxt_除霜サイクル数.isLong2 = False
        resources.ApplyResources(Me.Ntxt_除霜サイクル数, "Ntxt_除霜サイクル数")
        Me.Ntxt_除霜サイクル数.Maximum = CType(0, Long)
        Me.Ntxt_除霜サイクル数.Minimum = CType(0, Long)
        Me.Ntxt_除霜サイクル数.Name = "Ntxt_除霜サイクル数"
        Me.Ntxt_除霜サイクル数.Value = CType(0, Long)
        '
        'Ecmb_テストエリア制御
        '
        Me.Ecmb_テストエリア制御.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Ecmb_テストエリア制御.FormattingEnabled = True
        Me.Ecmb_テストエリア制御.isBigEndian = True
        resources.ApplyResources(Me.Ecmb_テストエリア制御, "Ecmb_テストエリア制御")
        Me.Ecmb_テストエリア制御.Name = "Ecmb_テストエリア制御"
        Me.Ecmb_テストエリア制御.ValidBit = New Integer() {768}
        '
        'Ecmb_除霜モード
        '
        Me.Ecmb_除霜モード.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Ecmb_除霜モード.FormattingEnabled = True
        Me.Ecmb_除霜モード.isBigEndian = True
        resources.ApplyResources(Me.Ecmb_除霜モード, "Ecmb_除霜モード")
        Me.Ecmb_除霜モード.Name = "Ecmb_除霜モード"
        Me.Ecmb_除霜モード.ValidBit = New Integer() {7}
        '
        'Ecmb_参照センサー
        '
        Me.Ecmb_参照センサー.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Ecmb_参照センサー.isBigEndian = True
        resources.ApplyResources(Me.Ecmb_参照センサー, "Ecmb_参照センサー")
        Me.Ecmb_参照センサー.Name = "Ecmb_参照センサー"
        Me.Ecmb_参照センサー.ValidBit = New Integer() {983040}
        '
        'Ecmb_センサー位置
        '
        Me.Ecmb_センサー位置.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Ecmb_センサー位置.isBigEndian = True
        resources.ApplyResources(Me.Ecmb_センサー位置, "Ecmb_センサー位置")
        Me.Ecmb_センサー位置.Name = "Ecmb_センサー位置"
        Me.Ecmb_センサー位置.ValidBit = New Integer() {458752}
        '
        'Ecmb_試験中断時の常温戻し
        '
        Me.Ecmb_試験中断時の常温戻し.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Ecmb_試験中断時の常温戻し.FormattingEnabled = True
        Me.Ecmb_試験中断時の常温戻し.isBigEndian = True
        resources.ApplyResources(Me.Ecmb_試験中断時の常温戻し, "Ecmb_試験中断時の常温戻し")
        Me.Ecmb_試験中断時の常温戻し.Name = "Ecmb_試験中断時の常温戻し"
        Me.Ecmb_試験中断時の常温戻し.ValidBit = New Integer() {65535}
        '
        'Ntxt_試験中断サイクル数
        '
        Me.Ntxt_試験中断サイクル数.InitValue = 0
        Me.Ntxt_試験中断サイクル数.isBigEndian = True
        Me.Ntxt_試験中断サイクル数.isBigEndianInitValue = False
        Me.Ntxt_試験中断サイクル数.isBigEndianMaxMin = False
        Me.Ntxt_試験中断サイクル数.isLong2 = False
        resources.ApplyResources(Me.Ntxt_試験中断サイクル数, "Ntxt_試験中断サイクル数")
        Me.Ntxt_試験中断サイクル数.Maximum = CType(0, Long)
        Me.Ntxt_試験中断サイクル数.Minimum = CType(0, Long)
        Me.Ntxt_試験中断サイクル数.Name = "Ntxt_試験中断サイクル数"
        Me.Ntxt_試験中断サイクル数.Value = CType(0, Long)
        '
        'Ecmb_試験中断
        '
        Me.Ecmb_試験中断.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Ecmb_試験中断.FormattingEnabled = True
        Me.Ecmb_試験中断.isBigEndian = True
        resources.ApplyResources(Me.Ecmb_試験中断, "Ecmb_試験中断")
        Me.Ecmb_試験中断.Name = "Ecmb_試験中断"
        Me.Ecmb_試験中断.ValidBit = New Integer() {65535}
        '
        'Ecmb_節約運転
        '
        Me.Ecmb_節約運転.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Ecmb_節約運転.isBigEndian = True
        resources.ApplyResources(Me.Ecmb_節約運転, "Ecmb_節約運転")
        Me.Ecmb_節約運転.Name = "Ecmb_節約運転"
        Me.Ecmb_節約運転.ValidBit = New Integer() {536870912}
        '
        'Echk_エコ運転予冷
        '
        resources.ApplyResources(Me.Echk_エコ運転予冷, "Echk_エコ運転予冷")
        Me.Echk_エコ運転予冷.isBigEndian = True
        Me.Echk_エコ運転予冷.Name = "Echk_エコ運転予冷"
        Me.Echk_エコ運転予冷.UseVisualStyleBackColor = True
        Me.Echk_エコ運転予冷.ValidBit = 1
        '
        'Echk_エコ運転予熱
        '
        resources.ApplyResources(Me.Echk_エコ運転予熱, "Echk_エコ運転予熱")
        Me.Echk_エコ運転予熱.isBigEndian = True
        Me.Echk_エコ運転予熱.Name = "Echk_エコ運転予熱"
        Me.Echk_エコ運転予熱.UseVisualStyleBackColor = True
        Me.Echk_エコ運転予熱.ValidBit = 1
        '
        'Ecmb_終了条件
        '
        Me.Ecmb_終了条件.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Ecmb_終了条件.FormattingEnabled = True
        Me.Ecmb_終了条件.isBigEndian = True
        resources.ApplyResources(Me.Ecmb_終了条件, "Ecmb_終了条件")
        Me.Ecmb_終了条件.Name = "Ecmb_終了条件"
        Me.Ecmb_終了条件.ValidBit = New Integer() {251658240, 251658240}
        '
        'Ecmb_さらし制御
        '
        Me.Ecmb_さらし制御.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Ecmb_さらし制御.isBigEndian = True
        resources.ApplyResources(Me.Ecmb_さらし制御, "Ecmb_さらし制御")
        Me.Ecmb_さらし制御.Name = "Ecmb_さらし制御"
        Me.Ecmb_さらし制御.ValidBit = New Integer() {50331648, 268435456}
        '
        'Ntxt_タイムシグナルOntime2
        '
        Me.Ntxt_タイムシグナルOntime2.InitValue = 0
        Me.Ntxt_タイムシグナルOntime2.isBigEndian = True
        Me.Ntxt_タイムシグナルOntime2.isBigEndianInitValue = False
        Me.Ntxt_タイムシグナルOntime2.isBigEndianMaxMin = False
        Me.Ntxt_タイムシグナルOntime2.isLong2 = False
        resources.ApplyResources(Me.Ntxt_タイムシグナルOntime2, "Ntxt_タイムシグナルOntime2")
        Me.Ntxt_タイムシグナルOntime2.Maximum = CType(60, Long)
        Me.Ntxt_タイムシグナルOntime2.Minimum = CType(1, Long)
        Me.Ntxt_タイムシグナルOntime2.Name = "Ntxt_タイムシグナルOntime2"
        Me.Ntxt_タイムシグナルOntime2.Tag = "2"
        Me.Ntxt_タイムシグナルOntime2.Value = CType(16777216, Long)
        '
        'Ntxt_タイムシグナルOntime1
        '
        Me.Ntxt_タイムシグナルOntime1.InitValue = 0
        Me.Ntxt_タイムシグナルOntime1.isBigEndian = True
        Me.Ntxt_タイムシグナルOntime1.isBigEndianInitValue = False
        Me.Ntxt_タイムシグナルOntime1.isBigEndianMaxMin = False
        Me.Ntxt_タイムシグナルOntime1.isLong2 = False
        resources.ApplyResources(Me.Ntxt_タイムシグナルOntime1, "Ntxt_タイムシグナルOntime1")
        Me.Ntxt_タイムシグナルOntime1.Maximum = CType(60, Long)
        Me.Ntxt_タイムシグナルOntime1.Minimum = CType(1, Long)
        Me.Ntxt_タイムシグナルOntime1.Name = "Ntxt_タイムシグナルOntime1"
        Me.Ntxt_タイムシグナルOntime1.Tag = "1"
        Me.Ntxt_タイムシグナルOntime1.Value = CType(16777216, Long)
        '
        'Ecmb_タイムシグナルOn2
        '
        Me.Ecmb_タイムシグナルOn2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Ecmb_タイムシグナルOn2.FormattingEnabled = True
        Me.Ecmb_タイムシグナルOn2.isBigEndian = True
        resources.ApplyResources(Me.Ecmb_タイムシグナルOn2, "Ecmb_タイムシグナルOn2")
        Me.Ecmb_タイムシグナルOn2.Name = "Ecmb_タイムシグナルOn2"
        Me.Ecmb_タイムシグナルOn2.Tag = "2"
        Me.Ecmb_タイムシグナルOn2.ValidBit = New Integer() {939524096}
        '
        'Ecmb_タイムシグナルOn1
        '
        Me.Ecmb_タイムシグナルOn1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Ecmb_タイムシグナルOn1.FormattingEnabled = True
        Me.Ecmb_タイムシグナルOn1.isBigEndian = True
        resources.ApplyResources(Me.Ecmb_タイムシグナルOn1, "Ecmb_タイムシグナルOn1")
        Me.Ecmb_タイムシグナルOn1.Name = "Ecmb_タイムシグナルOn1"
        Me.Ecmb_タイムシグナルOn1.Tag = "1"
        Me.Ecmb_タイムシグナルOn1.ValidBit = New Integer() {56}
        '
        'Ecmb_タイムシグナル2
        '
        Me.Ecmb_タイムシグナル2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Ecmb_タイムシグナル2.FormattingEnabled = True
        Me.Ecmb_タイムシグナル2.isBigEndian = True
        resources.ApplyResources(Me.Ecmb_タイムシグナル2, "Ecmb_タイムシグナル2")
        Me.Ecmb_タイムシグナル2.Name = "Ecmb_タイムシグナル2"
        Me.Ecmb_タイムシグナル2.Tag = "2"
        Me.Ecmb_タイムシグナル2.ValidBit = New Integer() {117899264}
        '
        'Ecmb_タイムシグナル1
        '
        Me.Ecmb_タイムシグナル1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Ecmb_タイムシグナル1.FormattingEnabled = True
        Me.Ecmb_タイムシグナル1.isBigEndian = True
        resources.ApplyResources(Me.Ecmb_タイムシグナル1, "Ecmb_タイムシグナル1")
        Me.Ecmb_タイムシグナル1.Name = "Ecmb_タイムシグナル1"
        Me.Ecmb_タイムシグナル1.Tag = "1"
        Me.Ecmb_タイムシグナル1.ValidBit = New Integer() {1799}
        '
        'Ecmb_補助冷却
        '
        Me.Ecmb_補助冷却.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Ecmb_補助冷却.FormattingEnabled = True
        Me.Ecmb_補助冷却.isBigEndian = True
        resources.ApplyResources(Me.Ecmb_補助冷却, "Ecmb_補助冷却")
        Me.Ecmb_補助冷却.Name = "Ecmb_補助冷却"
        Me.Ecmb_補助冷却.ValidBit = New Integer() {33554432}
        '
        'Ttxt_後処理時間
        '
        Me.Ttxt_後処理時間.Format = "hh:mm"
        Me.Ttxt_後処理時間.InitTime = "00:00"
        Me.Ttxt_後処理時間.isBigEndian = True
        resources.ApplyResources(Me.Ttxt_後処理時間, "Ttxt_後処理時間")
        Me.Ttxt_後処理時間.Maximum = Nothing
        Me.Ttxt_後処理時間.Minimum = Nothing
        Me.Ttxt_後処理時間.Name = "Ttxt_後処理時間"
        Me.Ttxt_後処理時間.Value = 0
        '
        'Ecmb_後処理
        '
        Me.Ecmb_後処理.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Ecmb_後処理.FormattingEnabled = True
        Me.Ecmb_後処理.isBigEndian = True
        resources.ApplyResources(Me.Ecmb_後処理, "Ecmb_後処理")
        Me.Ecmb_後処理.Name = "Ecmb_後処理"
        Me.Ecmb_後処理.ValidBit = New Integer() {32768}
        '
        'Ntxt_後処理温度
        '
        Me.Ntxt_後処理温度.InitValue = 0
        Me.Ntxt_後処理温度.isBigEndian = True
        Me.Ntxt_後処理温度.isBigEndianInitValue = False
        Me.Ntxt_後処理温度.isBigEndianMaxMin = False
        Me.Ntxt_後処理温度.isLong2 = True
        resources.ApplyResources(Me.Ntxt_後処理温度, "Ntxt_後処理温度")
        Me.Ntxt_後処理温度.Maximum = CType(0, Long)
        Me.Ntxt_後処理温度.Minimum = CType(0, Long)
        Me.Ntxt_後処理温度.Name = "Ntxt_後処理温度"
        Me.Ntxt_後処理温度.Value = CType(0, Long)
        '
        'Ecmb_前処理
        '
        Me.Ecmb_前処理.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Ecmb_前処理.FormattingEnabled = True
        Me.Ecmb_前処理.isBigEndian = True
        resources.ApplyResources(Me.Ecmb_前処理, "Ecmb_前処理")
        Me.Ecmb_前処理.Name = "Ecmb_前処理"
        Me.Ecmb_前処理.ValidBit = New Integer() {1}
        '
        'Ntxt_前処理温度
        '
        Me.Ntxt_前処理温度.InitValue = 0
        Me.Ntxt_前処理温度.isBigEndian = True
        Me.Ntxt_前処理温度.isBigEndianInitValue = False
        Me.Ntxt_前処理温度.isBigEndianMaxMin = False
        Me.Ntxt_前処理温度.isLong2 = True
        resources.ApplyResources(Me.Ntxt_前処理温度, "Ntxt_前処理温度")
        Me.Ntxt_前処理温度.Maximum = CType(0, Long)
        Me.Ntxt_前処理温度.Minimum = CType(0, Long)
        Me.Ntxt_前処理温度.Name = "Ntxt_前処理温度"
        Me.Ntxt_前処理温度.Value = CType(0, Long)
        '
        'Ttxt_前処理時間
        '
        Me.Ttxt_前処理時間.Format = "hh:mm"
        Me.Ttxt_前処理時間.InitTime = "00:00"
        Me.Ttxt_前処理時間.isBigEndian = True
        resources.ApplyResources(Me.Ttxt_前処理時間, "Ttxt_前処理時間")
        Me.Ttxt_前処理時間.Maximum = Nothing
        Me.Ttxt_前処理時間.Minimum = Nothing
        Me.Ttxt_前処理時間.Name = "Ttxt_前処理時間"
        Me.Ttxt_前処理時間.Value = 0
        '
        'Ntxt_温度過冷防止
        '
        Me.Ntxt_温度過冷防止.InitValue = 0
        Me.Ntxt_温度過冷防止.isBigEndian = True
        Me.Ntxt_温度過冷防止.isBigEndianInitValue = False
        Me.Ntxt_温度過冷防止.isBigEndianMaxMin = False
        Me.Ntxt_温度過冷防止.isLong2 = True
        resources.ApplyResources(Me.Ntxt_温度過冷防止, "Ntxt_温度過冷防止")
        Me.Ntxt_温度過冷防止.Maximum = CType(0, Long)
        Me.Ntxt_温度過冷防止.Minimum = CType(-50000, Long)
        Me.Ntxt_温度過冷防止.Name = "Ntxt_温度過冷防止"
        Me.Ntxt_温度過冷防止.Value = CType(0, Long)
        '
        'Ntxt_温度過昇防止
        '
        Me.Ntxt_温度過昇防止.InitValue = 0
        Me.Ntxt_温度過昇防止.isBigEndian = True
        Me.Ntxt_温度過昇防止.isBigEndianInitValue = False
        Me.Ntxt_温度過昇防止.isBigEndianMaxMin = False
        Me.Ntxt_温度過昇防止.isLong2 = True
        resources.ApplyResources(Me.Ntxt_温度過昇防止, "Ntxt_温度過昇防止")
        Me.Ntxt_温度過昇防止.Maximum = CType(50000, Long)
        Me.Ntxt_温度過昇防止.Minimum = CType(0, Long)
        Me.Ntxt_温度過昇防止.Name = "Ntxt_温度過昇防止"
        Me.Ntxt_温度過昇防止.Value = CType(0, Long)
        '
        'Ntxt_高温さらし温度
        '
        Me.Ntxt_高温さらし温度.InitValue = 0
        Me.Ntxt_高温さらし温度.isBigEndian = True
        Me.Ntxt_高温さらし温度.isBigEndianInitValue = False
        Me.Ntxt_高温さらし温度.isBigEndianMaxMin = False
        Me.Ntxt_高温さらし温度.isLong2 = True
        resources.ApplyResources(Me.Ntxt_高温さらし温度, "Ntxt_高温さらし温度")
        Me.Ntxt_高温さらし温度.Maximum = CType(0, Long)
        Me.Ntxt_高温さらし温度.Minimum = CType(0, Long)
        Me.Ntxt_高温さらし温度.Name = "Ntxt_高温さらし温度"
        Me.Ntxt_高温さらし温度.Tag = "1"
        Me.Ntxt_高温さらし温度.Value = CType(0, Long)
        '
        'Ntxt_低温さらし温度
        '
        Me.Ntxt_低温さらし温度.InitValue = 0
        Me.Ntxt_低温さらし温度.isBigEndian = True
        Me.Ntxt_低温さらし温度.isBigEndianInitValue = False
        Me.Ntxt_低温さらし温度.isBigEndianMaxMin = False
        Me.Ntxt_低温さらし温度.isLong2 = True
        resources.ApplyResources(Me.Ntxt_低温さらし温度, "Ntxt_低温さらし温度")
        Me.Ntxt_低温さらし温度.Maximum = CType(0, Long)
        Me.Ntxt_低温さらし温度.Minimum = CType(0, Long)
        Me.Ntxt_低温さらし温度.Name = "Ntxt_低温さらし温度"
        Me.Ntxt_低温さらし温度.Tag = "3"
        Me.Ntxt_低温さらし温度.Value = CType(0, Long)
        '
        'Ntxt_サイクル数
        '
        Me.Ntxt_サイクル数.InitValue = 0
        Me.Ntxt_サイクル数.isBigEndian = True
        Me.Ntxt_サイクル数.isBigEndianInitValue = False
        Me.Ntxt_サイクル数.isBigEndianMaxMin = False
        Me.Ntxt_サイクル数.isLong2 = False
        resources.ApplyResources(Me.Ntxt_サイクル数, "Ntxt_サイクル数")
        Me.Ntxt_サイクル数.Maximum = CType(9999, Long)
        Me.Ntxt_サイクル数.Minimum = CType(1, Long)
        Me.Ntxt_サイクル数.Name = "Ntxt_サイクル数"
        Me.Ntxt_サイクル数.Value = CType(167772160, Long)
        '
        'Ttxt_高温さらし時間
        '
        Me.Ttxt_高温さらし時間.Format = "hh:mm"
        Me.Ttxt_高温さらし時間.InitTime = "00:01"
        Me.Ttxt_高温さらし時間.isBigEndian = True
        resources.ApplyResources(Me.Ttxt_高温さらし時間, "Ttxt_高温さらし時間")
        Me.Ttxt_高温さらし時間.Maximum = Nothing
        Me.Ttxt_高温さらし時間.Minimum = Nothing
        Me.Ttxt_高温さらし時間.Name = "Ttxt_高温さらし時間"
        Me.Ttxt_高温さらし時間.Tag = "1"
        Me.Ttxt_高温さらし時間.Value = 0
        '
        'Ttxt_常温さらし時間
        '
        Me.Ttxt_常温さらし時間.Format = "hh:mm"
        Me.Ttxt_常温さらし時間.InitTime = "00:00"
        Me.Ttxt_常温さらし時間.isBigEndian = True
        resources.ApplyResources(Me.Ttxt_常温さらし時間, "Ttxt_常温さらし時間")
        Me.Ttxt_常温さらし時間.Maximum = Nothing
        Me.Ttxt_常温さらし時間.Minimum = Nothing
        Me.Ttxt_常温さらし時間.Name = "Ttxt_常温さらし時間"
        Me.Ttxt_常温さらし時間.Tag = "2"
        Me.Ttxt_常温さらし時間.Value = 0
        '
        'Ttxt_低温さらし時間
        '
        Me.Ttxt_低温さらし時間.Format = "hh:mm"
        Me.Ttxt_低温さらし時間.InitTime = "00:01"
        Me.Ttxt_低温さらし時間.isBigEndian = True
        resources.ApplyResources(Me.Ttxt_低温さらし時間, "Ttxt_低温さらし時間")
        Me.Ttxt_低温さらし時間.Maximum = Nothing
        Me.Ttxt_低温さらし時間.Minimum = Nothing
        Me.Ttxt_低温さらし時間.Name = "Ttxt_低温さらし時間"
        Me.Ttxt_低温さらし時間.Tag = "3"
        Me.Ttxt_低温さらし時間.Value = 0
        '
        'Ntxt_予冷温度
        '
        Me.Ntxt_予冷温度.InitValue = 0
        Me.Ntxt_予冷温度.isBigEndian = True
        Me.Ntxt_予冷温度.isBigEndianInitValue = False
        Me.Ntxt_予冷温度.isBigEndianMaxMin = False
        Me.Ntxt_予冷温度.isLong2 = True
        resources.ApplyResources(Me.Ntxt_予冷温度, "Ntxt_予冷温度")
        Me.Ntxt_予冷温度.Maximum = CType(0, Long)
        Me.Ntxt_予冷温度.Minimum = CType(0, Long)
        Me.Ntxt_予冷温度.Name = "Ntxt_予冷温度"
        Me.Ntxt_予冷温度.Value = CType(0, Long)
        '
        'Ntxt_予熱温度
        '
        Me.Ntxt_予熱温度.InitValue = 0
        Me.Ntxt_予熱温度.isBigEndian = True
        Me.Ntxt_予熱温度.isBigEndianInitValue = False
        Me.Ntxt_予熱温度.isBigEndianMaxMin = False
        Me.Ntxt_予熱温度.isLong2 = True
        resources.ApplyResources(Me.Ntxt_予熱温度, "Ntxt_予熱温度")
        Me.Ntxt_予熱温度.Maximum = CType(0, Long)
        Me.Ntxt_予熱温度.Minimum = CType(0, Long)
        Me.Ntxt_予熱温度.Name = "Ntxt_予熱温度"
        Me.Ntxt_予熱温度.Value = CType(0, Long)
        '
        'Ecmb_予冷
        '
        Me.Ecmb_予冷.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Ecmb_予冷.FormattingEnabled = True
        Me.Ecmb_予冷.isBigEndian = True
        resources.ApplyResources(Me.Ecmb_予冷, "Ecmb_予冷")
        Me.Ecmb_予冷.Name = "Ecmb_予冷"
        Me.Ecmb_予冷.ValidBit = New Integer() {2048}
        '
        'Ecmb_予熱
        '
        Me.Ecmb_予熱.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Ecmb_予熱.FormattingEnabled = True
        Me.Ecmb_予熱.isBigEndian = True
        resources.ApplyResources(Me.Ecmb_予熱, "Ecmb_予熱")
        Me.Ecmb_予熱.Name = "Ecmb_予熱"
        Me.Ecmb_予熱.ValidBit = New Integer() {1024}
        '
        'Ntxt_パターン番号
        '
        Me.Ntxt_パターン番号.InitValue = 0
        Me.Ntxt_パターン番号.isBigEndian = True
        Me.Ntxt_パターン番号.isBigEndianInitValue = False
        Me.Ntxt_パターン番号.isBigEndianMaxMin = False
        Me.Ntxt_パターン番号.isLong2 = False
        resources.ApplyResources(Me.Ntxt_パターン番号, "Ntxt_パターン番号")
        Me.Ntxt_パターン番号.Maximum = CType(100, Long)
        Me.Ntxt_パターン番号.Minimum = CType(0, Long)
        Me.Ntxt_パターン番号.Name = "Ntxt_パターン番号"
        Me.Ntxt_パターン番号.ReadOnly = True
        Me.Ntxt_パターン番号.Value = CType(0, Long)
        '
        'Etxt_パターン名称
        '
        Me.Etxt_パターン名称.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.Etxt_パターン名称, "Etxt_パターン名称")
        Me.Etxt_パターン名称.Name = "Etxt_パターン名称"
        '
        'FrmEditCold
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.grb_試料温度モニター)
        Me.Controls.Add(Me.grb_試料温度トリガー)
        Me.Controls.Add(Me.grb_除霜)
        Me.Controls.Add(Me.grb_詳細条件)
        Me.Controls.Add(Me.grb_出力)
        Me.Controls.Add(Me.grb_オプション)
        Me.Controls.Add(Me.grb_全般)
        Me.Controls.Add(Me.grb_基本条件)
        Me.Controls.Add(Me.Ntxt_パターン番号)
        Me.Controls.Add(Me.cmd_Save)
        Me.Controls.Add(Me.lab_パターン番号)
        Me.Controls.Add(Me.Etxt_パターン名称)
        Me.Controls.Add(Me.txt_備考)
        Me.Controls.Add(Me.cmd_Print)
        Me.Controls.Add(Me.lab_備考)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.lab_パターン名称)
        Me.Controls.Add(Me.btnDummy)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "FrmEditCold"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.CMS_List.ResumeLayout(False)
        Me.grb_基本条件.ResumeLayout(False)
        Me.grb_基本条件.PerformLayout()
        Me.grb_基本条件_さらし.ResumeLayout(False)
        Me.grb_基本条件_さらし.PerformLayout()
        Me.grb_詳細条件.ResumeLayout(False)
        Me.Pnl_参照センサー.ResumeLayout(False)
        Me.Pnl_センサー位置.ResumeLayout(False)
        Me.Pnl_試験中断時の常温戻し.ResumeLayout(False)
        Me.Pnl_試験中断サイクル数.ResumeLayout(False)
        Me.Pnl_試験中断サイクル数.PerformLayout()
        Me.Pnl_試験中断.ResumeLayout(False)
        Me.Pnl_節約運転.ResumeLayout(False)
        Me.Pnl_エコ運転.ResumeLayout(False)
        Me.Pnl_終了条件.ResumeLayout(False)
        Me.grb_除霜.ResumeLayout(False)
        Me.grb_除霜.PerformLayout()
        Me.grb_出力.ResumeLayout(False)
        Me.grb_出力.PerformLayout()
        Me.grb_全般.ResumeLayout(False)
        Me.grb_全般.PerformLayout()
        Me.Pnl_後処理.ResumeLayout(False)
        Me.Pnl_後処理.PerformLayout()
        Me.Pnl_前処理.ResumeLayout(False)
        Me.Pnl_前処理.PerformLayout()
        Me.grb_オプション.ResumeLayout(False)
        Me.Pnl_補助冷却.ResumeLayout(False)
        Me.grb_試料温度トリガー.ResumeLayout(False)
        Me.grb_試料温度トリガー.PerformLayout()
        Me.grb_試料温度モニター.ResumeLayout(False)
        Me.grb_試料温度モニター.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
