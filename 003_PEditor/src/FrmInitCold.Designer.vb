<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmInitCold
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmInitCold))
        Me.grb_温度 = New System.Windows.Forms.GroupBox()
        Me.Ntxt_予熱温度上限 = New P_Editor.NumTextBox()
        Me.Ntxt_低温さらし温度上限 = New P_Editor.NumTextBox()
        Me.Ntxt_予冷温度上限 = New P_Editor.NumTextBox()
        Me.lab_上限 = New System.Windows.Forms.Label()
        Me.Ntxt_高温さらし温度上限 = New P_Editor.NumTextBox()
        Me.lab_下限 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Ntxt_予熱温度下限 = New P_Editor.NumTextBox()
        Me.Ntxt_高温さらし温度下限 = New P_Editor.NumTextBox()
        Me.Ntxt_予冷温度下限 = New P_Editor.NumTextBox()
        Me.Ntxt_低温さらし温度下限 = New P_Editor.NumTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lab_予熱 = New System.Windows.Forms.Label()
        Me.lab_高温さらし = New System.Windows.Forms.Label()
        Me.lab_予冷 = New System.Windows.Forms.Label()
        Me.lab_低温さらし = New System.Windows.Forms.Label()
        Me.grb_オプション設定 = New System.Windows.Forms.GroupBox()
        Me.lab_試料温度モニター3点増設 = New System.Windows.Forms.Label()
        Me.Echk_試料温度モニター3点増設 = New P_Editor.ExCheckBox()
        Me.Echk_補助冷却 = New P_Editor.ExCheckBox()
        Me.Echk_試料温度制御 = New P_Editor.ExCheckBox()
        Me.Echk_試料温度モニタ = New P_Editor.ExCheckBox()
        Me.grb_プログラムデータ種別 = New System.Windows.Forms.GroupBox()
        Me.rdb_プロファイルのみ = New System.Windows.Forms.RadioButton()
        Me.rdb_全項目 = New System.Windows.Forms.RadioButton()
        Me.cmd_Cancel = New System.Windows.Forms.Button()
        Me.cmd_Ok = New System.Windows.Forms.Button()
        Me.grb_方式 = New System.Windows.Forms.GroupBox()
        Me.rdb_3ゾーン = New System.Windows.Forms.RadioButton()
        Me.rdb_2ゾーン = New System.Windows.Forms.RadioButton()
        Me.grb_装置種別 = New System.Windows.Forms.GroupBox()
        Me.rdb_TSB = New System.Windows.Forms.RadioButton()
        Me.rdb_TSE = New System.Windows.Forms.RadioButton()
        Me.rdb_TSD = New System.Windows.Forms.RadioButton()
        Me.rdb_TSA = New System.Windows.Forms.RadioButton()
        Me.grb_温度.SuspendLayout()
        Me.grb_オプション設定.SuspendLayout()
        Me.grb_プログラムデータ種別.SuspendLayout()
        Me.grb_方式.SuspendLayout()
        Me.grb_装置種別.SuspendLayout()
        Me.SuspendLayout()
        '
        'grb_温度
        '
        Me.grb_温度.Controls.Add(Me.Ntxt_予熱温度上限)
        Me.grb_温度.Controls.Add(Me.Ntxt_低温さらし温度上限)
        Me.grb_温度.Controls.Add(Me.Ntxt_予冷温度上限)
        Me.grb_温度.Controls.Add(Me.lab_上限)
        Me.grb_温度.Controls.Add(Me.Ntxt_高温さらし温度上限)
        Me.grb_温度.Controls.Add(Me.lab_下限)
        Me.grb_温度.Controls.Add(Me.Label5)
        Me.grb_温度.Controls.Add(Me.Label6)
        Me.grb_温度.Controls.Add(Me.Label7)
        Me.grb_温度.Controls.Add(Me.Label8)
        Me.grb_温度.Controls.Add(Me.Ntxt_予熱温度下限)
        Me.grb_温度.Controls.Add(Me.Ntxt_高温さらし温度下限)
        Me.grb_温度.Controls.Add(Me.Ntxt_予冷温度下限)
        Me.grb_温度.Controls.Add(Me.Ntxt_低温さらし温度下限)
        Me.grb_温度.Controls.Add(Me.Label3)
        Me.grb_温度.Controls.Add(Me.Label2)
        Me.grb_温度.Controls.Add(Me.Label1)
        Me.grb_温度.Controls.Add(Me.Label22)
        Me.grb_温度.Controls.Add(Me.lab_予熱)
        Me.grb_温度.Controls.Add(Me.lab_高温さらし)
        Me.grb_温度.Controls.Add(Me.lab_予冷)
        Me.grb_温度.Controls.Add(Me.lab_低温さらし)
        resources.ApplyResources(Me.grb_温度, "grb_温度")
        Me.grb_温度.Name = "grb_温度"
        Me.grb_温度.TabStop = False
        '
        'Ntxt_予熱温度上限
        '
        Me.Ntxt_予熱温度上限.InitValue = 0
        Me.Ntxt_予熱温度上限.isBigEndian = False
        Me.Ntxt_予熱温度上限.isBigEndianInitValue = False
        Me.Ntxt_予熱温度上限.isBigEndianMaxMin = False
        Me.Ntxt_予熱温度上限.isLong2 = True
        resources.ApplyResources(Me.Ntxt_予熱温度上限, "Ntxt_予熱温度上限")
        Me.Ntxt_予熱温度上限.Maximum = New Decimal(New Integer() {800000, 0, 0, 0})
        Me.Ntxt_予熱温度上限.Minimum = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.Ntxt_予熱温度上限.Name = "Ntxt_予熱温度上限"
        Me.Ntxt_予熱温度上限.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Ntxt_低温さらし温度上限
        '
        Me.Ntxt_低温さらし温度上限.InitValue = 0
        Me.Ntxt_低温さらし温度上限.isBigEndian = False
        Me.Ntxt_低温さらし温度上限.isBigEndianInitValue = False
        Me.Ntxt_低温さらし温度上限.isBigEndianMaxMin = False
        Me.Ntxt_低温さらし温度上限.isLong2 = True
        resources.ApplyResources(Me.Ntxt_低温さらし温度上限, "Ntxt_低温さらし温度上限")
        Me.Ntxt_低温さらし温度上限.Maximum = New Decimal(New Integer() {800000, 0, 0, 0})
        Me.Ntxt_低温さらし温度上限.Minimum = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.Ntxt_低温さらし温度上限.Name = "Ntxt_低温さらし温度上限"
        Me.Ntxt_低温さらし温度上限.ReadOnly = True
        Me.Ntxt_低温さらし温度上限.Tag = "3"
        Me.Ntxt_低温さらし温度上限.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Ntxt_予冷温度上限
        '
        Me.Ntxt_予冷温度上限.InitValue = 0
        Me.Ntxt_予冷温度上限.isBigEndian = False
        Me.Ntxt_予冷温度上限.isBigEndianInitValue = False
        Me.Ntxt_予冷温度上限.isBigEndianMaxMin = False
        Me.Ntxt_予冷温度上限.isLong2 = True
        resources.ApplyResources(Me.Ntxt_予冷温度上限, "Ntxt_予冷温度上限")
        Me.Ntxt_予冷温度上限.Maximum = New Decimal(New Integer() {800000, 0, 0, 0})
        Me.Ntxt_予冷温度上限.Minimum = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.Ntxt_予冷温度上限.Name = "Ntxt_予冷温度上限"
        Me.Ntxt_予冷温度上限.ReadOnly = True
        Me.Ntxt_予冷温度上限.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lab_上限
        '
        resources.ApplyResources(Me.lab_上限, "lab_上限")
        Me.lab_上限.Name = "lab_上限"
        '
        'Ntxt_高温さらし温度上限
        '
        Me.Ntxt_高温さらし温度上限.InitValue = 0
        Me.Ntxt_高温さらし温度上限.isBigEndian = False
        Me.Ntxt_高温さらし温度上限.isBigEndianInitValue = False
        Me.Ntxt_高温さらし温度上限.isBigEndianMaxMin = False
        Me.Ntxt_高温さらし温度上限.isLong2 = True
        resources.ApplyResources(Me.Ntxt_高温さらし温度上限, "Ntxt_高温さらし温度上限")
        Me.Ntxt_高温さらし温度上限.Maximum = New Decimal(New Integer() {800000, 0, 0, 0})
        Me.Ntxt_高温さらし温度上限.Minimum = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.Ntxt_高温さらし温度上限.Name = "Ntxt_高温さらし温度上限"
        Me.Ntxt_高温さらし温度上限.Tag = "1"
        Me.Ntxt_高温さらし温度上限.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lab_下限
        '
        resources.ApplyResources(Me.lab_下限, "lab_下限")
        Me.lab_下限.Name = "lab_下限"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Ntxt_予熱温度下限
        '
        Me.Ntxt_予熱温度下限.InitValue = 0
        Me.Ntxt_予熱温度下限.isBigEndian = False
        Me.Ntxt_予熱温度下限.isBigEndianInitValue = False
        Me.Ntxt_予熱温度下限.isBigEndianMaxMin = False
        Me.Ntxt_予熱温度下限.isLong2 = True
        resources.ApplyResources(Me.Ntxt_予熱温度下限, "Ntxt_予熱温度下限")
        Me.Ntxt_予熱温度下限.Maximum = New Decimal(New Integer() {800000, 0, 0, 0})
        Me.Ntxt_予熱温度下限.Minimum = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.Ntxt_予熱温度下限.Name = "Ntxt_予熱温度下限"
        Me.Ntxt_予熱温度下限.ReadOnly = True
        Me.Ntxt_予熱温度下限.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Ntxt_高温さらし温度下限
        '
        Me.Ntxt_高温さらし温度下限.InitValue = 0
        Me.Ntxt_高温さらし温度下限.isBigEndian = False
        Me.Ntxt_高温さらし温度下限.isBigEndianInitValue = False
        Me.Ntxt_高温さらし温度下限.isBigEndianMaxMin = False
        Me.Ntxt_高温さらし温度下限.isLong2 = True
        resources.ApplyResources(Me.Ntxt_高温さらし温度下限, "Ntxt_高温さらし温度下限")
        Me.Ntxt_高温さらし温度下限.Maximum = New Decimal(New Integer() {800000, 0, 0, 0})
        Me.Ntxt_高温さらし温度下限.Minimum = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.Ntxt_高温さらし温度下限.Name = "Ntxt_高温さらし温度下限"
        Me.Ntxt_高温さらし温度下限.ReadOnly = True
        Me.Ntxt_高温さらし温度下限.Tag = "1"
        Me.Ntxt_高温さらし温度下限.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Ntxt_予冷温度下限
        '
        Me.Ntxt_予冷温度下限.InitValue = 0
        Me.Ntxt_予冷温度下限.isBigEndian = False
        Me.Ntxt_予冷温度下限.isBigEndianInitValue = False
        Me.Ntxt_予冷温度下限.isBigEndianMaxMin = False
        Me.Ntxt_予冷温度下限.isLong2 = True
        resources.ApplyResources(Me.Ntxt_予冷温度下限, "Ntxt_予冷温度下限")
        Me.Ntxt_予冷温度下限.Maximum = New Decimal(New Integer() {800000, 0, 0, 0})
        Me.Ntxt_予冷温度下限.Minimum = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.Ntxt_予冷温度下限.Name = "Ntxt_予冷温度下限"
        Me.Ntxt_予冷温度下限.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Ntxt_低温さらし温度下限
        '
        Me.Ntxt_低温さらし温度下限.InitValue = 0
        Me.Ntxt_低温さらし温度下限.isBigEndian = False
        Me.Ntxt_低温さらし温度下限.isBigEndianInitValue = False
        Me.Ntxt_低温さらし温度下限.isBigEndianMaxMin = False
        Me.Ntxt_低温さらし温度下限.isLong2 = True
        resources.ApplyResources(Me.Ntxt_低温さらし温度下限, "Ntxt_低温さらし温度下限")
        Me.Ntxt_低温さらし温度下限.Maximum = New Decimal(New Integer() {800000, 0, 0, 0})
        Me.Ntxt_低温さらし温度下限.Minimum = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.Ntxt_低温さらし温度下限.Name = "Ntxt_低温さらし温度下限"
        Me.Ntxt_低温さらし温度下限.Tag = "3"
        Me.Ntxt_低温さらし温度下限.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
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
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.Name = "Label22"
        '
        'lab_予熱
        '
        resources.ApplyResources(Me.lab_予熱, "lab_予熱")
        Me.lab_予熱.Name = "lab_予熱"
        '
        'lab_高温さらし
        '
        resources.ApplyResources(Me.lab_高温さらし, "lab_高温さらし")
        Me.lab_高温さらし.Name = "lab_高温さらし"
        '
        'lab_予冷
        '
        resources.ApplyResources(Me.lab_予冷, "lab_予冷")
        Me.lab_予冷.Name = "lab_予冷"
        '
        'lab_低温さらし
        '
        resources.ApplyResources(Me.lab_低温さらし, "lab_低温さらし")
        Me.lab_低温さらし.Name = "lab_低温さらし"
        '
        'grb_オプション設定
        '
        Me.grb_オプション設定.Controls.Add(Me.lab_試料温度モニター3点増設)
        Me.grb_オプション設定.Controls.Add(Me.Echk_試料温度モニター3点増設)
        Me.grb_オプション設定.Controls.Add(Me.Echk_補助冷却)
        Me.grb_オプション設定.Controls.Add(Me.Echk_試料温度制御)
        Me.grb_オプション設定.Controls.Add(Me.Echk_試料温度モニタ)
        resources.ApplyResources(Me.grb_オプション設定, "grb_オプション設定")
        Me.grb_オプション設定.Name = "grb_オプション設定"
        Me.grb_オプション設定.TabStop = False
        '
        'lab_試料温度モニター3点増設
        '
        resources.ApplyResources(Me.lab_試料温度モニター3点増設, "lab_試料温度モニター3点増設")
        Me.lab_試料温度モニター3点増設.Name = "lab_試料温度モニター3点増設"
        '
        'Echk_試料温度モニター3点増設
        '
        Me.Echk_試料温度モニター3点増設.isBigEndian = False
        resources.ApplyResources(Me.Echk_試料温度モニター3点増設, "Echk_試料温度モニター3点増設")
        Me.Echk_試料温度モニター3点増設.Name = "Echk_試料温度モニター3点増設"
        Me.Echk_試料温度モニター3点増設.UseVisualStyleBackColor = True
        Me.Echk_試料温度モニター3点増設.ValidBit = CType(16, Short)
        '
        'Echk_補助冷却
        '
        Me.Echk_補助冷却.isBigEndian = False
        resources.ApplyResources(Me.Echk_補助冷却, "Echk_補助冷却")
        Me.Echk_補助冷却.Name = "Echk_補助冷却"
        Me.Echk_補助冷却.UseVisualStyleBackColor = True
        Me.Echk_補助冷却.ValidBit = CType(1024, Short)
        '
        'Echk_試料温度制御
        '
        resources.ApplyResources(Me.Echk_試料温度制御, "Echk_試料温度制御")
        Me.Echk_試料温度制御.isBigEndian = False
        Me.Echk_試料温度制御.Name = "Echk_試料温度制御"
        Me.Echk_試料温度制御.UseVisualStyleBackColor = True
        Me.Echk_試料温度制御.ValidBit = CType(8, Short)
        '
        'Echk_試料温度モニタ
        '
        resources.ApplyResources(Me.Echk_試料温度モニタ, "Echk_試料温度モニタ")
        Me.Echk_試料温度モニタ.isBigEndian = False
        Me.Echk_試料温度モニタ.Name = "Echk_試料温度モニタ"
        Me.Echk_試料温度モニタ.UseVisualStyleBackColor = True
        Me.Echk_試料温度モニタ.ValidBit = CType(4, Short)
        '
        'grb_プログラムデータ種別
        '
        Me.grb_プログラムデータ種別.Controls.Add(Me.rdb_プロファイルのみ)
        Me.grb_プログラムデータ種別.Controls.Add(Me.rdb_全項目)
        resources.ApplyResources(Me.grb_プログラムデータ種別, "grb_プログラムデータ種別")
        Me.grb_プログラムデータ種別.Name = "grb_プログラムデータ種別"
        Me.grb_プログラムデータ種別.TabStop = False
        '
        'rdb_プロファイルのみ
        '
        resources.ApplyResources(Me.rdb_プロファイルのみ, "rdb_プロファイルのみ")
        Me.rdb_プロファイルのみ.Name = "rdb_プロファイルのみ"
        Me.rdb_プロファイルのみ.TabStop = True
        Me.rdb_プロファイルのみ.UseVisualStyleBackColor = True
        '
        'rdb_全項目
        '
        resources.ApplyResources(Me.rdb_全項目, "rdb_全項目")
        Me.rdb_全項目.Name = "rdb_全項目"
        Me.rdb_全項目.TabStop = True
        Me.rdb_全項目.UseVisualStyleBackColor = True
        '
        'cmd_Cancel
        '
        Me.cmd_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.cmd_Cancel, "cmd_Cancel")
        Me.cmd_Cancel.Name = "cmd_Cancel"
        Me.cmd_Cancel.UseVisualStyleBackColor = True
        '
        'cmd_Ok
        '
        Me.cmd_Ok.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.cmd_Ok, "cmd_Ok")
        Me.cmd_Ok.Name = "cmd_Ok"
        Me.cmd_Ok.UseVisualStyleBackColor = True
        '
        'grb_方式
        '
        Me.grb_方式.Controls.Add(Me.rdb_3ゾーン)
        Me.grb_方式.Controls.Add(Me.rdb_2ゾーン)
        resources.ApplyResources(Me.grb_方式, "grb_方式")
        Me.grb_方式.Name = "grb_方式"
        Me.grb_方式.TabStop = False
        '
        'rdb_3ゾーン
        '
        resources.ApplyResources(Me.rdb_3ゾーン, "rdb_3ゾーン")
        Me.rdb_3ゾーン.Name = "rdb_3ゾーン"
        Me.rdb_3ゾーン.TabStop = True
        Me.rdb_3ゾーン.UseVisualStyleBackColor = True
        '
        'rdb_2ゾーン
        '
        resources.ApplyResources(Me.rdb_2ゾーン, "rdb_2ゾーン")
        Me.rdb_2ゾーン.Name = "rdb_2ゾーン"
        Me.rdb_2ゾーン.TabStop = True
        Me.rdb_2ゾーン.UseVisualStyleBackColor = True
        '
        'grb_装置種別
        '
        Me.grb_装置種別.Controls.Add(Me.rdb_TSB)
        Me.grb_装置種別.Controls.Add(Me.rdb_TSE)
        Me.grb_装置種別.Controls.Add(Me.rdb_TSD)
        Me.grb_装置種別.Controls.Add(Me.rdb_TSA)
        resources.ApplyResources(Me.grb_装置種別, "grb_装置種別")
        Me.grb_装置種別.Name = "grb_装置種別"
        Me.grb_装置種別.TabStop = False
        '
        'rdb_TSB
        '
        resources.ApplyResources(Me.rdb_TSB, "rdb_TSB")
        Me.rdb_TSB.Name = "rdb_TSB"
        Me.rdb_TSB.TabStop = True
        Me.rdb_TSB.UseVisualStyleBackColor = True
        '
        'rdb_TSE
        '
        resources.ApplyResources(Me.rdb_TSE, "rdb_TSE")
        Me.rdb_TSE.Name = "rdb_TSE"
        Me.rdb_TSE.TabStop = True
        Me.rdb_TSE.UseVisualStyleBackColor = True
        '
        'rdb_TSD
        '
        resources.ApplyResources(Me.rdb_TSD, "rdb_TSD")
        Me.rdb_TSD.Name = "rdb_TSD"
        Me.rdb_TSD.TabStop = True
        Me.rdb_TSD.UseVisualStyleBackColor = True
        '
        'rdb_TSA
        '
        resources.ApplyResources(Me.rdb_TSA, "rdb_TSA")
        Me.rdb_TSA.Name = "rdb_TSA"
        Me.rdb_TSA.TabStop = True
        Me.rdb_TSA.UseVisualStyleBackColor = True
        '
        'FrmInitCold
        '
        Me.AcceptButton = Me.cmd_Ok
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.cmd_Cancel
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.grb_装置種別)
        Me.Controls.Add(Me.grb_オプション設定)
        Me.Controls.Add(Me.grb_温度)
        Me.Controls.Add(Me.grb_方式)
        Me.Controls.Add(Me.grb_プログラムデータ種別)
        Me.Controls.Add(Me.cmd_Cancel)
        Me.Controls.Add(Me.cmd_Ok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmInitCold"
        Me.ShowInTaskbar = False
        Me.grb_温度.ResumeLayout(False)
        Me.grb_温度.PerformLayout()
        Me.grb_オプション設定.ResumeLayout(False)
        Me.grb_オプション設定.PerformLayout()
        Me.grb_プログラムデータ種別.ResumeLayout(False)
        Me.grb_プログラムデータ種別.PerformLayout()
        Me.grb_方式.ResumeLayout(False)
        Me.grb_方式.PerformLayout()
        Me.grb_装置種別.ResumeLayout(False)
        Me.grb_装置種別.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grb_オプション設定 As System.Windows.Forms.GroupBox
    Friend WithEvents grb_プログラムデータ種別 As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_プロファイルのみ As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_全項目 As System.Windows.Forms.RadioButton
    Friend WithEvents cmd_Cancel As System.Windows.Forms.Button
    Friend WithEvents cmd_Ok As System.Windows.Forms.Button
    Friend WithEvents grb_方式 As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_3ゾーン As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_2ゾーン As System.Windows.Forms.RadioButton
    Friend WithEvents grb_温度 As System.Windows.Forms.GroupBox
    Friend WithEvents lab_予熱 As System.Windows.Forms.Label
    Friend WithEvents lab_高温さらし As System.Windows.Forms.Label
    Friend WithEvents lab_予冷 As System.Windows.Forms.Label
    Friend WithEvents lab_低温さらし As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lab_下限 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Ntxt_予熱温度下限 As P_Editor.NumTextBox
    Friend WithEvents Ntxt_高温さらし温度下限 As P_Editor.NumTextBox
    Friend WithEvents Ntxt_予冷温度下限 As P_Editor.NumTextBox
    Friend WithEvents Ntxt_低温さらし温度下限 As P_Editor.NumTextBox
    Friend WithEvents Ntxt_予熱温度上限 As P_Editor.NumTextBox
    Friend WithEvents Ntxt_低温さらし温度上限 As P_Editor.NumTextBox
    Friend WithEvents Ntxt_予冷温度上限 As P_Editor.NumTextBox
    Friend WithEvents lab_上限 As System.Windows.Forms.Label
    Friend WithEvents Ntxt_高温さらし温度上限 As P_Editor.NumTextBox
    Friend WithEvents grb_装置種別 As System.Windows.Forms.GroupBox
    Friend WithEvents rdb_TSD As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_TSA As System.Windows.Forms.RadioButton
    Friend WithEvents lab_試料温度モニター3点増設 As System.Windows.Forms.Label
    Friend WithEvents rdb_TSE As System.Windows.Forms.RadioButton
    Friend WithEvents Echk_試料温度モニタ As P_Editor.ExCheckBox
    Friend WithEvents Echk_試料温度制御 As P_Editor.ExCheckBox
    Friend WithEvents Echk_試料温度モニター3点増設 As P_Editor.ExCheckBox
    Friend WithEvents Echk_補助冷却 As P_Editor.ExCheckBox
    Friend WithEvents rdb_TSB As System.Windows.Forms.RadioButton

End Class
