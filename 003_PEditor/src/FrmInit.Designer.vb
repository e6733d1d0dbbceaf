Partial Class FrmInit
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GrB_TS = New System.Windows.Forms.GroupBox()
        Me.chk_TS_Not = New System.Windows.Forms.CheckBox()
        Me.cmd_Ok = New System.Windows.Forms.Button()
        Me.cmd_Cancel = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Grb_Temp = New System.Windows.Forms.GroupBox()
        Me.grb_WarnTemp = New System.Windows.Forms.GroupBox()
        Me.NUD_TempWarnMax = New System.Windows.Forms.NumericUpDown()
        Me.NUD_TempWarnMin = New System.Windows.Forms.NumericUpDown()
        Me.lblWarnTempMax = New System.Windows.Forms.Label()
        Me.lblWarnTempMin = New System.Windows.Forms.Label()
        Me.grb_SetTemp = New System.Windows.Forms.GroupBox()
        Me.NUD_TempMin = New System.Windows.Forms.NumericUpDown()
        Me.NUD_TempMax = New System.Windows.Forms.NumericUpDown()
        Me.lblSetTempMax = New System.Windows.Forms.Label()
        Me.lblSetTempMin = New System.Windows.Forms.Label()
        Me.Grb_Humi = New System.Windows.Forms.GroupBox()
        Me.grb_WarnHumi = New System.Windows.Forms.GroupBox()
        Me.NUD_HumiWarnMax = New System.Windows.Forms.NumericUpDown()
        Me.NUD_HumiWarnMin = New System.Windows.Forms.NumericUpDown()
        Me.lblWarnHumiMax = New System.Windows.Forms.Label()
        Me.lblWarnHumiMin = New System.Windows.Forms.Label()
        Me.grb_SetHumi = New System.Windows.Forms.GroupBox()
        Me.NUD_HumiMax = New System.Windows.Forms.NumericUpDown()
        Me.NUD_HumiMin = New System.Windows.Forms.NumericUpDown()
        Me.lblSetHumiMax = New System.Windows.Forms.Label()
        Me.lblSetHumiMin = New System.Windows.Forms.Label()
        Me.grb_State = New System.Windows.Forms.GroupBox()
        Me.chk_ChangeRate = New System.Windows.Forms.CheckBox()
        Me.chk_HumiPressCtrl = New System.Windows.Forms.CheckBox()
        Me.chk_WallTemp = New System.Windows.Forms.CheckBox()
        Me.chk_Press = New System.Windows.Forms.CheckBox()
        Me.chk_AtReturn = New System.Windows.Forms.CheckBox()
        Me.chk_ProdTempMon = New System.Windows.Forms.CheckBox()
        Me.chk_AutoDrain = New System.Windows.Forms.CheckBox()
        Me.cmb_Ref = New System.Windows.Forms.ComboBox()
        Me.Lab_Ref = New System.Windows.Forms.Label()
        Me.chk_SubHu = New System.Windows.Forms.CheckBox()
        Me.chk_Dehu = New System.Windows.Forms.CheckBox()
        Me.chk_Heater = New System.Windows.Forms.CheckBox()
        Me.chk_Wind = New System.Windows.Forms.CheckBox()
        Me.chk_Sample = New System.Windows.Forms.CheckBox()
        Me.chk_Ref = New System.Windows.Forms.CheckBox()
        Me.chk_Humi = New System.Windows.Forms.CheckBox()
        Me.grb_PrgDataKind = New System.Windows.Forms.GroupBox()
        Me.optProfile = New System.Windows.Forms.RadioButton()
        Me.optAll = New System.Windows.Forms.RadioButton()
        Me.Grb_ChamberType = New System.Windows.Forms.GroupBox()
        Me.cmd_ChangeType = New System.Windows.Forms.ComboBox()
        Me.txt_Chamber = New System.Windows.Forms.TextBox()
        Me.Grb_WallTemp = New System.Windows.Forms.GroupBox()
        Me.grb_WarnWallTemp = New System.Windows.Forms.GroupBox()
        Me.NUD_WallTempWarnMax = New System.Windows.Forms.NumericUpDown()
        Me.NUD_WallTempWarnMin = New System.Windows.Forms.NumericUpDown()
        Me.lblWarnWallTempMax = New System.Windows.Forms.Label()
        Me.lblWarnWallTempMin = New System.Windows.Forms.Label()
        Me.grb_SetWallTemp = New System.Windows.Forms.GroupBox()
        Me.NUD_WallTempMax = New System.Windows.Forms.NumericUpDown()
        Me.NUD_WallTempMin = New System.Windows.Forms.NumericUpDown()
        Me.lblSetWallTempMax = New System.Windows.Forms.Label()
        Me.lblSetWallTempMin = New System.Windows.Forms.Label()
        Me.Grb_WarnDetect = New System.Windows.Forms.GroupBox()
        Me.chk_FuncCheck = New System.Windows.Forms.CheckBox()
        Me.tbl_WarnDetect = New System.Windows.Forms.TableLayoutPanel()
        Me.chk_WarnDevTempMax = New System.Windows.Forms.CheckBox()
        Me.lblWarnTemp = New System.Windows.Forms.Label()
        Me.lblWarnHumi = New System.Windows.Forms.Label()
        Me.lblWarnPress = New System.Windows.Forms.Label()
        Me.lblWarnWallTemp = New System.Windows.Forms.Label()
        Me.chk_WarnTempMin = New System.Windows.Forms.CheckBox()
        Me.chk_WarnHumiMin = New System.Windows.Forms.CheckBox()
        Me.chk_WarnPressMin = New System.Windows.Forms.CheckBox()
        Me.chk_WarnWallTempMin = New System.Windows.Forms.CheckBox()
        Me.chk_WarnTempMax = New System.Windows.Forms.CheckBox()
        Me.chk_WarnHumiMax = New System.Windows.Forms.CheckBox()
        Me.chk_WarnPressMax = New System.Windows.Forms.CheckBox()
        Me.chk_WarnWallTempMax = New System.Windows.Forms.CheckBox()
        Me.chk_WarnDevHumiMin = New System.Windows.Forms.CheckBox()
        Me.chk_WarnDevTempMin = New System.Windows.Forms.CheckBox()
        Me.chk_WarnDevPressMin = New System.Windows.Forms.CheckBox()
        Me.chk_WarnDevWallTempMin = New System.Windows.Forms.CheckBox()
        Me.chk_WarnDevHumiMax = New System.Windows.Forms.CheckBox()
        Me.chk_WarnDevPressMax = New System.Windows.Forms.CheckBox()
        Me.chk_WarnDevWallTempMax = New System.Windows.Forms.CheckBox()
        Me.lblWarnMin = New System.Windows.Forms.Label()
        Me.lblWarnMax = New System.Windows.Forms.Label()
        Me.lblWarnDevMin = New System.Windows.Forms.Label()
        Me.lblWarnDevMax = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblWarnAbs = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblWarnDev = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.grb_SetPress = New System.Windows.Forms.GroupBox()
        Me.NUD_PressMax = New System.Windows.Forms.NumericUpDown()
        Me.NUD_PressMin = New System.Windows.Forms.NumericUpDown()
        Me.lblSetPressMax = New System.Windows.Forms.Label()
        Me.lblSetPressMin = New System.Windows.Forms.Label()
        Me.grb_WarnPress = New System.Windows.Forms.GroupBox()
        Me.NUD_PressWarnMax = New System.Windows.Forms.NumericUpDown()
        Me.NUD_PressWarnMin = New System.Windows.Forms.NumericUpDown()
        Me.lblWarnPressMax = New System.Windows.Forms.Label()
        Me.lblWarnPressMin = New System.Windows.Forms.Label()
        Me.Grb_Press = New System.Windows.Forms.GroupBox()
        Me.GrB_TS.SuspendLayout()
        Me.Grb_Temp.SuspendLayout()
        Me.grb_WarnTemp.SuspendLayout()
        CType(Me.NUD_TempWarnMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_TempWarnMin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grb_SetTemp.SuspendLayout()
        CType(Me.NUD_TempMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_TempMax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Grb_Humi.SuspendLayout()
        Me.grb_WarnHumi.SuspendLayout()
        CType(Me.NUD_HumiWarnMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_HumiWarnMin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grb_SetHumi.SuspendLayout()
        CType(Me.NUD_HumiMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_HumiMin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grb_State.SuspendLayout()
        Me.grb_PrgDataKind.SuspendLayout()
        Me.Grb_ChamberType.SuspendLayout()
        Me.Grb_WallTemp.SuspendLayout()
        Me.grb_WarnWallTemp.SuspendLayout()
        CType(Me.NUD_WallTempWarnMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_WallTempWarnMin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grb_SetWallTemp.SuspendLayout()
        CType(Me.NUD_WallTempMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_WallTempMin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Grb_WarnDetect.SuspendLayout()
        Me.tbl_WarnDetect.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.grb_SetPress.SuspendLayout()
        CType(Me.NUD_PressMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_PressMin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grb_WarnPress.SuspendLayout()
        CType(Me.NUD_PressWarnMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_PressWarnMin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Grb_Press.SuspendLayout()
        Me.SuspendLayout()
        '
        'GrB_TS
        '
        Me.GrB_TS.Controls.Add(Me.chk_TS_Not)
        Me.GrB_TS.Location = New System.Drawing.Point(12, 421)
        Me.GrB_TS.Name = "GrB_TS"
        Me.GrB_TS.Size = New System.Drawing.Size(432, 60)
        Me.GrB_TS.TabIndex = 7
        Me.GrB_TS.TabStop = False
        Me.GrB_TS.Text = "タイムシグナル"
        '
        'chk_TS_Not
        '
        Me.chk_TS_Not.AutoSize = True
        Me.chk_TS_Not.Location = New System.Drawing.Point(6, 18)
        Me.chk_TS_Not.Name = "chk_TS_Not"
        Me.chk_TS_Not.Size = New System.Drawing.Size(43, 16)
        Me.chk_TS_Not.TabIndex = 0
        Me.chk_TS_Not.Text = "なし"
        Me.chk_TS_Not.UseVisualStyleBackColor = True
        '
        'cmd_Ok
        '
        Me.cmd_Ok.Location = New System.Drawing.Point(298, 660)
        Me.cmd_Ok.Name = "cmd_Ok"
        Me.cmd_Ok.Size = New System.Drawing.Size(70, 25)
        Me.cmd_Ok.TabIndex = 9
        Me.cmd_Ok.Text = "OK"
        Me.cmd_Ok.UseVisualStyleBackColor = True
        '
        'cmd_Cancel
        '
        Me.cmd_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmd_Cancel.Location = New System.Drawing.Point(374, 660)
        Me.cmd_Cancel.Name = "cmd_Cancel"
        Me.cmd_Cancel.Size = New System.Drawing.Size(70, 25)
        Me.cmd_Cancel.TabIndex = gc_intPrgDataKindTop_Press
        Me.cmd_Cancel.Text = "Cancel"
        Me.cmd_Cancel.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Grb_Temp
        '
        Me.Grb_Temp.Controls.Add(Me.grb_WarnTemp)
        Me.Grb_Temp.Controls.Add(Me.grb_SetTemp)
        Me.Grb_Temp.Location = New System.Drawing.Point(12, 159)
        Me.Grb_Temp.Name = "Grb_Temp"
        Me.Grb_Temp.Size = New System.Drawing.Size(432, 63)
        Me.Grb_Temp.TabIndex = 3
        Me.Grb_Temp.TabStop = False
        Me.Grb_Temp.Text = "温度"
        '
        'grb_WarnTemp
        '
        Me.grb_WarnTemp.Controls.Add(Me.NUD_TempWarnMax)
        Me.grb_WarnTemp.Controls.Add(Me.NUD_TempWarnMin)
        Me.grb_WarnTemp.Controls.Add(Me.lblWarnTempMax)
        Me.grb_WarnTemp.Controls.Add(Me.lblWarnTempMin)
        Me.grb_WarnTemp.Location = New System.Drawing.Point(215, 16)
        Me.grb_WarnTemp.Name = "grb_WarnTemp"
        Me.grb_WarnTemp.Size = New System.Drawing.Size(210, 40)
        Me.grb_WarnTemp.TabIndex = 1
        Me.grb_WarnTemp.TabStop = False
        Me.grb_WarnTemp.Text = "警報設定"
        '
        'NUD_TempWarnMax
        '
        Me.NUD_TempWarnMax.DecimalPlaces = 1
        Me.NUD_TempWarnMax.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.NUD_TempWarnMax.Location = New System.Drawing.Point(144, 14)
        Me.NUD_TempWarnMax.Maximum = New Decimal(New Integer() {810, 0, 0, 0})
        Me.NUD_TempWarnMax.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NUD_TempWarnMax.Name = "NUD_TempWarnMax"
        Me.NUD_TempWarnMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NUD_TempWarnMax.Size = New System.Drawing.Size(60, 19)
        Me.NUD_TempWarnMax.TabIndex = 3
        Me.NUD_TempWarnMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NUD_TempWarnMin
        '
        Me.NUD_TempWarnMin.DecimalPlaces = 1
        Me.NUD_TempWarnMin.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.NUD_TempWarnMin.Location = New System.Drawing.Point(44, 14)
        Me.NUD_TempWarnMin.Maximum = New Decimal(New Integer() {800, 0, 0, 0})
        Me.NUD_TempWarnMin.Minimum = New Decimal(New Integer() {110, 0, 0, -2147483648})
        Me.NUD_TempWarnMin.Name = "NUD_TempWarnMin"
        Me.NUD_TempWarnMin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NUD_TempWarnMin.Size = New System.Drawing.Size(60, 19)
        Me.NUD_TempWarnMin.TabIndex = 1
        Me.NUD_TempWarnMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblWarnTempMax
        '
        Me.lblWarnTempMax.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblWarnTempMax.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblWarnTempMax.Location = New System.Drawing.Point(103, 16)
        Me.lblWarnTempMax.Name = "lblWarnTempMax"
        Me.lblWarnTempMax.Size = New System.Drawing.Size(40, 16)
        Me.lblWarnTempMax.TabIndex = 2
        Me.lblWarnTempMax.Text = "上限"
        Me.lblWarnTempMax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblWarnTempMin
        '
        Me.lblWarnTempMin.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblWarnTempMin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblWarnTempMin.Location = New System.Drawing.Point(5, 16)
        Me.lblWarnTempMin.Name = "lblWarnTempMin"
        Me.lblWarnTempMin.Size = New System.Drawing.Size(38, 16)
        Me.lblWarnTempMin.TabIndex = 0
        Me.lblWarnTempMin.Text = "下限"
        Me.lblWarnTempMin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grb_SetTemp
        '
        Me.grb_SetTemp.Controls.Add(Me.NUD_TempMin)
        Me.grb_SetTemp.Controls.Add(Me.NUD_TempMax)
        Me.grb_SetTemp.Controls.Add(Me.lblSetTempMax)
        Me.grb_SetTemp.Controls.Add(Me.lblSetTempMin)
        Me.grb_SetTemp.Location = New System.Drawing.Point(3, 16)
        Me.grb_SetTemp.Name = "grb_SetTemp"
        Me.grb_SetTemp.Size = New System.Drawing.Size(210, 40)
        Me.grb_SetTemp.TabIndex = 0
        Me.grb_SetTemp.TabStop = False
        Me.grb_SetTemp.Text = "設定"
        '
        'NUD_TempMin
        '
        Me.NUD_TempMin.DecimalPlaces = 1
        Me.NUD_TempMin.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.NUD_TempMin.Location = New System.Drawing.Point(44, 14)
        Me.NUD_TempMin.Maximum = New Decimal(New Integer() {800, 0, 0, 0})
        Me.NUD_TempMin.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NUD_TempMin.Name = "NUD_TempMin"
        Me.NUD_TempMin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NUD_TempMin.Size = New System.Drawing.Size(60, 19)
        Me.NUD_TempMin.TabIndex = 1
        Me.NUD_TempMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NUD_TempMax
        '
        Me.NUD_TempMax.DecimalPlaces = 1
        Me.NUD_TempMax.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.NUD_TempMax.Location = New System.Drawing.Point(144, 14)
        Me.NUD_TempMax.Maximum = New Decimal(New Integer() {800, 0, 0, 0})
        Me.NUD_TempMax.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NUD_TempMax.Name = "NUD_TempMax"
        Me.NUD_TempMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NUD_TempMax.Size = New System.Drawing.Size(60, 19)
        Me.NUD_TempMax.TabIndex = 3
        Me.NUD_TempMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSetTempMax
        '
        Me.lblSetTempMax.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblSetTempMax.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSetTempMax.Location = New System.Drawing.Point(103, 16)
        Me.lblSetTempMax.Name = "lblSetTempMax"
        Me.lblSetTempMax.Size = New System.Drawing.Size(40, 16)
        Me.lblSetTempMax.TabIndex = 2
        Me.lblSetTempMax.Text = "上限"
        Me.lblSetTempMax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSetTempMin
        '
        Me.lblSetTempMin.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblSetTempMin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSetTempMin.Location = New System.Drawing.Point(5, 16)
        Me.lblSetTempMin.Name = "lblSetTempMin"
        Me.lblSetTempMin.Size = New System.Drawing.Size(38, 16)
        Me.lblSetTempMin.TabIndex = 0
        Me.lblSetTempMin.Text = "下限"
        Me.lblSetTempMin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Grb_Humi
        '
        Me.Grb_Humi.Controls.Add(Me.grb_WarnHumi)
        Me.Grb_Humi.Controls.Add(Me.grb_SetHumi)
        Me.Grb_Humi.Location = New System.Drawing.Point(12, 221)
        Me.Grb_Humi.Name = "Grb_Humi"
        Me.Grb_Humi.Size = New System.Drawing.Size(432, 63)
        Me.Grb_Humi.TabIndex = 4
        Me.Grb_Humi.TabStop = False
        Me.Grb_Humi.Text = "湿度"
        '
        'grb_WarnHumi
        '
        Me.grb_WarnHumi.Controls.Add(Me.NUD_HumiWarnMax)
        Me.grb_WarnHumi.Controls.Add(Me.NUD_HumiWarnMin)
        Me.grb_WarnHumi.Controls.Add(Me.lblWarnHumiMax)
        Me.grb_WarnHumi.Controls.Add(Me.lblWarnHumiMin)
        Me.grb_WarnHumi.Location = New System.Drawing.Point(215, 16)
        Me.grb_WarnHumi.Name = "grb_WarnHumi"
        Me.grb_WarnHumi.Size = New System.Drawing.Size(210, 40)
        Me.grb_WarnHumi.TabIndex = 1
        Me.grb_WarnHumi.TabStop = False
        Me.grb_WarnHumi.Text = "警報設定"
        '
        'NUD_HumiWarnMax
        '
        Me.NUD_HumiWarnMax.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.NUD_HumiWarnMax.Location = New System.Drawing.Point(144, 14)
        Me.NUD_HumiWarnMax.Name = "NUD_HumiWarnMax"
        Me.NUD_HumiWarnMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NUD_HumiWarnMax.Size = New System.Drawing.Size(60, 19)
        Me.NUD_HumiWarnMax.TabIndex = 3
        Me.NUD_HumiWarnMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NUD_HumiWarnMin
        '
        Me.NUD_HumiWarnMin.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.NUD_HumiWarnMin.Location = New System.Drawing.Point(44, 14)
        Me.NUD_HumiWarnMin.Name = "NUD_HumiWarnMin"
        Me.NUD_HumiWarnMin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NUD_HumiWarnMin.Size = New System.Drawing.Size(60, 19)
        Me.NUD_HumiWarnMin.TabIndex = 1
        Me.NUD_HumiWarnMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblWarnHumiMax
        '
        Me.lblWarnHumiMax.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblWarnHumiMax.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblWarnHumiMax.Location = New System.Drawing.Point(103, 16)
        Me.lblWarnHumiMax.Name = "lblWarnHumiMax"
        Me.lblWarnHumiMax.Size = New System.Drawing.Size(40, 16)
        Me.lblWarnHumiMax.TabIndex = 2
        Me.lblWarnHumiMax.Text = "上限"
        Me.lblWarnHumiMax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblWarnHumiMin
        '
        Me.lblWarnHumiMin.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblWarnHumiMin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblWarnHumiMin.Location = New System.Drawing.Point(5, 16)
        Me.lblWarnHumiMin.Name = "lblWarnHumiMin"
        Me.lblWarnHumiMin.Size = New System.Drawing.Size(38, 16)
        Me.lblWarnHumiMin.TabIndex = 0
        Me.lblWarnHumiMin.Text = "下限"
        Me.lblWarnHumiMin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grb_SetHumi
        '
        Me.grb_SetHumi.Controls.Add(Me.NUD_HumiMax)
        Me.grb_SetHumi.Controls.Add(Me.NUD_HumiMin)
        Me.grb_SetHumi.Controls.Add(Me.lblSetHumiMax)
        Me.grb_SetHumi.Controls.Add(Me.lblSetHumiMin)
        Me.grb_SetHumi.Location = New System.Drawing.Point(3, 16)
        Me.grb_SetHumi.Name = "grb_SetHumi"
        Me.grb_SetHumi.Size = New System.Drawing.Size(210, 40)
        Me.grb_SetHumi.TabIndex = 0
        Me.grb_SetHumi.TabStop = False
        Me.grb_SetHumi.Text = "設定"
        '
        'NUD_HumiMax
        '
        Me.NUD_HumiMax.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.NUD_HumiMax.Location = New System.Drawing.Point(144, 14)
        Me.NUD_HumiMax.Name = "NUD_HumiMax"
        Me.NUD_HumiMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NUD_HumiMax.Size = New System.Drawing.Size(60, 19)
        Me.NUD_HumiMax.TabIndex = 3
        Me.NUD_HumiMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NUD_HumiMin
        '
        Me.NUD_HumiMin.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.NUD_HumiMin.Location = New System.Drawing.Point(44, 14)
        Me.NUD_HumiMin.Name = "NUD_HumiMin"
        Me.NUD_HumiMin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NUD_HumiMin.Size = New System.Drawing.Size(60, 19)
        Me.NUD_HumiMin.TabIndex = 1
        Me.NUD_HumiMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSetHumiMax
        '
        Me.lblSetHumiMax.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblSetHumiMax.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSetHumiMax.Location = New System.Drawing.Point(103, 16)
        Me.lblSetHumiMax.Name = "lblSetHumiMax"
        Me.lblSetHumiMax.Size = New System.Drawing.Size(40, 16)
        Me.lblSetHumiMax.TabIndex = 2
        Me.lblSetHumiMax.Text = "上限"
        Me.lblSetHumiMax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSetHumiMin
        '
        Me.lblSetHumiMin.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblSetHumiMin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSetHumiMin.Location = New System.Drawing.Point(5, 16)
        Me.lblSetHumiMin.Name = "lblSetHumiMin"
        Me.lblSetHumiMin.Size = New System.Drawing.Size(38, 16)
        Me.lblSetHumiMin.TabIndex = 0
        Me.lblSetHumiMin.Text = "下限"
        Me.lblSetHumiMin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grb_State
        '
        Me.grb_State.Controls.Add(Me.chk_ChangeRate)
        Me.grb_State.Controls.Add(Me.chk_HumiPressCtrl)
        Me.grb_State.Controls.Add(Me.chk_WallTemp)
        Me.grb_State.Controls.Add(Me.chk_Press)
        Me.grb_State.Controls.Add(Me.chk_AtReturn)
        Me.grb_State.Controls.Add(Me.chk_ProdTempMon)
        Me.grb_State.Controls.Add(Me.chk_AutoDrain)
        Me.grb_State.Controls.Add(Me.cmb_Ref)
        Me.grb_State.Controls.Add(Me.Lab_Ref)
        Me.grb_State.Controls.Add(Me.chk_SubHu)
        Me.grb_State.Controls.Add(Me.chk_Dehu)
        Me.grb_State.Controls.Add(Me.chk_Heater)
        Me.grb_State.Controls.Add(Me.chk_Wind)
        Me.grb_State.Controls.Add(Me.chk_Sample)
        Me.grb_State.Controls.Add(Me.chk_Ref)
        Me.grb_State.Controls.Add(Me.chk_Humi)
        Me.grb_State.Location = New System.Drawing.Point(12, 45)
        Me.grb_State.Name = "grb_State"
        Me.grb_State.Size = New System.Drawing.Size(432, 113)
        Me.grb_State.TabIndex = 2
        Me.grb_State.TabStop = False
        Me.grb_State.Text = "標準設定"
        '
        'chk_ChangeRate
        '
        Me.chk_ChangeRate.AutoSize = True
        Me.chk_ChangeRate.Location = New System.Drawing.Point(172, 92)
        Me.chk_ChangeRate.Name = "chk_ChangeRate"
        Me.chk_ChangeRate.Size = New System.Drawing.Size(108, 16)
        Me.chk_ChangeRate.TabIndex = 15
        Me.chk_ChangeRate.Text = "変化率設定機能"
        Me.chk_ChangeRate.UseVisualStyleBackColor = True
        '
        'chk_HumiPressCtrl
        '
        Me.chk_HumiPressCtrl.AutoSize = True
        Me.chk_HumiPressCtrl.Location = New System.Drawing.Point(13, 92)
        Me.chk_HumiPressCtrl.Name = "chk_HumiPressCtrl"
        Me.chk_HumiPressCtrl.Size = New System.Drawing.Size(120, 16)
        Me.chk_HumiPressCtrl.TabIndex = 14
        Me.chk_HumiPressCtrl.Text = "圧力湿度同時制御"
        Me.chk_HumiPressCtrl.UseVisualStyleBackColor = True
        '
        'chk_WallTemp
        '
        Me.chk_WallTemp.AutoSize = True
        Me.chk_WallTemp.Location = New System.Drawing.Point(90, 70)
        Me.chk_WallTemp.Name = "chk_WallTemp"
        Me.chk_WallTemp.Size = New System.Drawing.Size(72, 16)
        Me.chk_WallTemp.TabIndex = 11
        Me.chk_WallTemp.Text = "壁面温度"
        Me.chk_WallTemp.UseVisualStyleBackColor = True
        '
        'chk_Press
        '
        Me.chk_Press.AutoSize = True
        Me.chk_Press.Location = New System.Drawing.Point(13, 70)
        Me.chk_Press.Name = "chk_Press"
        Me.chk_Press.Size = New System.Drawing.Size(48, 16)
        Me.chk_Press.TabIndex = gc_intPrgDataKindTop_Press
        Me.chk_Press.Text = "圧力"
        Me.chk_Press.UseVisualStyleBackColor = True
        '
        'chk_AtReturn
        '
        Me.chk_AtReturn.AutoSize = True
        Me.chk_AtReturn.Location = New System.Drawing.Point(286, 70)
        Me.chk_AtReturn.Name = "chk_AtReturn"
        Me.chk_AtReturn.Size = New System.Drawing.Size(72, 16)
        Me.chk_AtReturn.TabIndex = 13
        Me.chk_AtReturn.Text = "常温復帰"
        Me.chk_AtReturn.UseVisualStyleBackColor = True
        '
        'chk_ProdTempMon
        '
        Me.chk_ProdTempMon.AutoSize = True
        Me.chk_ProdTempMon.Location = New System.Drawing.Point(172, 70)
        Me.chk_ProdTempMon.Name = "chk_ProdTempMon"
        Me.chk_ProdTempMon.Size = New System.Drawing.Size(100, 16)
        Me.chk_ProdTempMon.TabIndex = 12
        Me.chk_ProdTempMon.Text = "試料温度ﾓﾆﾀｰ"
        Me.chk_ProdTempMon.UseVisualStyleBackColor = True
        '
        'chk_AutoDrain
        '
        Me.chk_AutoDrain.AutoSize = True
        Me.chk_AutoDrain.Location = New System.Drawing.Point(286, 48)
        Me.chk_AutoDrain.Name = "chk_AutoDrain"
        Me.chk_AutoDrain.Size = New System.Drawing.Size(72, 16)
        Me.chk_AutoDrain.TabIndex = 9
        Me.chk_AutoDrain.Text = "自動排水"
        Me.chk_AutoDrain.UseVisualStyleBackColor = True
        '
        'cmb_Ref
        '
        Me.cmb_Ref.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Ref.FormattingEnabled = True
        Me.cmb_Ref.Location = New System.Drawing.Point(386, 20)
        Me.cmb_Ref.Name = "cmb_Ref"
        Me.cmb_Ref.Size = New System.Drawing.Size(39, 20)
        Me.cmb_Ref.TabIndex = 5
        '
        'Lab_Ref
        '
        Me.Lab_Ref.Location = New System.Drawing.Point(352, 23)
        Me.Lab_Ref.Name = "Lab_Ref"
        Me.Lab_Ref.Size = New System.Drawing.Size(32, 14)
        Me.Lab_Ref.TabIndex = 4
        Me.Lab_Ref.Text = "台数"
        Me.Lab_Ref.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chk_SubHu
        '
        Me.chk_SubHu.AutoSize = True
        Me.chk_SubHu.Location = New System.Drawing.Point(180, 48)
        Me.chk_SubHu.Name = "chk_SubHu"
        Me.chk_SubHu.Size = New System.Drawing.Size(84, 16)
        Me.chk_SubHu.TabIndex = 8
        Me.chk_SubHu.Text = "補助加湿器"
        Me.chk_SubHu.UseVisualStyleBackColor = True
        '
        'chk_Dehu
        '
        Me.chk_Dehu.AutoSize = True
        Me.chk_Dehu.Location = New System.Drawing.Point(93, 48)
        Me.chk_Dehu.Name = "chk_Dehu"
        Me.chk_Dehu.Size = New System.Drawing.Size(60, 16)
        Me.chk_Dehu.TabIndex = 7
        Me.chk_Dehu.Text = "除湿機"
        Me.chk_Dehu.UseVisualStyleBackColor = True
        '
        'chk_Heater
        '
        Me.chk_Heater.AutoSize = True
        Me.chk_Heater.Location = New System.Drawing.Point(13, 48)
        Me.chk_Heater.Name = "chk_Heater"
        Me.chk_Heater.Size = New System.Drawing.Size(74, 16)
        Me.chk_Heater.TabIndex = 6
        Me.chk_Heater.Text = "加湿ヒータ"
        Me.chk_Heater.UseVisualStyleBackColor = True
        '
        'chk_Wind
        '
        Me.chk_Wind.AutoSize = True
        Me.chk_Wind.Location = New System.Drawing.Point(180, 23)
        Me.chk_Wind.Name = "chk_Wind"
        Me.chk_Wind.Size = New System.Drawing.Size(60, 16)
        Me.chk_Wind.TabIndex = 2
        Me.chk_Wind.Text = "送風機"
        Me.chk_Wind.UseVisualStyleBackColor = True
        '
        'chk_Sample
        '
        Me.chk_Sample.AutoSize = True
        Me.chk_Sample.Location = New System.Drawing.Point(93, 23)
        Me.chk_Sample.Name = "chk_Sample"
        Me.chk_Sample.Size = New System.Drawing.Size(72, 16)
        Me.chk_Sample.TabIndex = 1
        Me.chk_Sample.Text = "試料温度"
        Me.chk_Sample.UseVisualStyleBackColor = True
        '
        'chk_Ref
        '
        Me.chk_Ref.AutoSize = True
        Me.chk_Ref.Location = New System.Drawing.Point(286, 23)
        Me.chk_Ref.Name = "chk_Ref"
        Me.chk_Ref.Size = New System.Drawing.Size(60, 16)
        Me.chk_Ref.TabIndex = 3
        Me.chk_Ref.Text = "冷凍機"
        Me.chk_Ref.UseVisualStyleBackColor = True
        '
        'chk_Humi
        '
        Me.chk_Humi.AutoSize = True
        Me.chk_Humi.Location = New System.Drawing.Point(13, 23)
        Me.chk_Humi.Name = "chk_Humi"
        Me.chk_Humi.Size = New System.Drawing.Size(48, 16)
        Me.chk_Humi.TabIndex = 0
        Me.chk_Humi.Text = "湿度"
        Me.chk_Humi.UseVisualStyleBackColor = True
        '
        'grb_PrgDataKind
        '
        Me.grb_PrgDataKind.Controls.Add(Me.optProfile)
        Me.grb_PrgDataKind.Controls.Add(Me.optAll)
        Me.grb_PrgDataKind.Location = New System.Drawing.Point(12, 2)
        Me.grb_PrgDataKind.Name = "grb_PrgDataKind"
        Me.grb_PrgDataKind.Size = New System.Drawing.Size(234, 42)
        Me.grb_PrgDataKind.TabIndex = 0
        Me.grb_PrgDataKind.TabStop = False
        Me.grb_PrgDataKind.Text = "プログラムデータ種別"
        '
        'optProfile
        '
        Me.optProfile.AutoSize = True
        Me.optProfile.Location = New System.Drawing.Point(98, 17)
        Me.optProfile.Name = "optProfile"
        Me.optProfile.Size = New System.Drawing.Size(96, 16)
        Me.optProfile.TabIndex = 1
        Me.optProfile.TabStop = True
        Me.optProfile.Text = "プロファイルのみ"
        Me.optProfile.UseVisualStyleBackColor = True
        '
        'optAll
        '
        Me.optAll.AutoSize = True
        Me.optAll.Location = New System.Drawing.Point(13, 17)
        Me.optAll.Name = "optAll"
        Me.optAll.Size = New System.Drawing.Size(59, 16)
        Me.optAll.TabIndex = 0
        Me.optAll.TabStop = True
        Me.optAll.Text = "全項目"
        Me.optAll.UseVisualStyleBackColor = True
        '
        'Grb_ChamberType
        '
        Me.Grb_ChamberType.Controls.Add(Me.cmd_ChangeType)
        Me.Grb_ChamberType.Controls.Add(Me.txt_Chamber)
        Me.Grb_ChamberType.Location = New System.Drawing.Point(253, 2)
        Me.Grb_ChamberType.Name = "Grb_ChamberType"
        Me.Grb_ChamberType.Size = New System.Drawing.Size(191, 42)
        Me.Grb_ChamberType.TabIndex = 1
        Me.Grb_ChamberType.TabStop = False
        Me.Grb_ChamberType.Text = "装置種別"
        '
        'cmd_ChangeType
        '
        Me.cmd_ChangeType.FormattingEnabled = True
        Me.cmd_ChangeType.Location = New System.Drawing.Point(72, 13)
        Me.cmd_ChangeType.Name = "cmd_ChangeType"
        Me.cmd_ChangeType.Size = New System.Drawing.Size(112, 20)
        Me.cmd_ChangeType.TabIndex = 15
        '
        'txt_Chamber
        '
        Me.txt_Chamber.BackColor = System.Drawing.SystemColors.Window
        Me.txt_Chamber.Enabled = False
        Me.txt_Chamber.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txt_Chamber.Location = New System.Drawing.Point(7, 13)
        Me.txt_Chamber.MaxLength = 15
        Me.txt_Chamber.Name = "txt_Chamber"
        Me.txt_Chamber.Size = New System.Drawing.Size(59, 19)
        Me.txt_Chamber.TabIndex = gc_intPrgDataKindTop_Press
        Me.txt_Chamber.Text = "Type-A"
        Me.txt_Chamber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Grb_WallTemp
        '
        Me.Grb_WallTemp.Controls.Add(Me.grb_WarnWallTemp)
        Me.Grb_WallTemp.Controls.Add(Me.grb_SetWallTemp)
        Me.Grb_WallTemp.Location = New System.Drawing.Point(12, 352)
        Me.Grb_WallTemp.Name = "Grb_WallTemp"
        Me.Grb_WallTemp.Size = New System.Drawing.Size(432, 63)
        Me.Grb_WallTemp.TabIndex = 6
        Me.Grb_WallTemp.TabStop = False
        Me.Grb_WallTemp.Text = "壁面温度"
        '
        'grb_WarnWallTemp
        '
        Me.grb_WarnWallTemp.Controls.Add(Me.NUD_WallTempWarnMax)
        Me.grb_WarnWallTemp.Controls.Add(Me.NUD_WallTempWarnMin)
        Me.grb_WarnWallTemp.Controls.Add(Me.lblWarnWallTempMax)
        Me.grb_WarnWallTemp.Controls.Add(Me.lblWarnWallTempMin)
        Me.grb_WarnWallTemp.Location = New System.Drawing.Point(215, 16)
        Me.grb_WarnWallTemp.Name = "grb_WarnWallTemp"
        Me.grb_WarnWallTemp.Size = New System.Drawing.Size(210, 40)
        Me.grb_WarnWallTemp.TabIndex = 1
        Me.grb_WarnWallTemp.TabStop = False
        Me.grb_WarnWallTemp.Text = "警報設定"
        '
        'NUD_WallTempWarnMax
        '
        Me.NUD_WallTempWarnMax.DecimalPlaces = 1
        Me.NUD_WallTempWarnMax.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.NUD_WallTempWarnMax.Location = New System.Drawing.Point(144, 14)
        Me.NUD_WallTempWarnMax.Maximum = New Decimal(New Integer() {810, 0, 0, 0})
        Me.NUD_WallTempWarnMax.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NUD_WallTempWarnMax.Name = "NUD_WallTempWarnMax"
        Me.NUD_WallTempWarnMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NUD_WallTempWarnMax.Size = New System.Drawing.Size(60, 19)
        Me.NUD_WallTempWarnMax.TabIndex = 3
        Me.NUD_WallTempWarnMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NUD_WallTempWarnMin
        '
        Me.NUD_WallTempWarnMin.DecimalPlaces = 1
        Me.NUD_WallTempWarnMin.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.NUD_WallTempWarnMin.Location = New System.Drawing.Point(44, 14)
        Me.NUD_WallTempWarnMin.Maximum = New Decimal(New Integer() {800, 0, 0, 0})
        Me.NUD_WallTempWarnMin.Minimum = New Decimal(New Integer() {110, 0, 0, -2147483648})
        Me.NUD_WallTempWarnMin.Name = "NUD_WallTempWarnMin"
        Me.NUD_WallTempWarnMin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NUD_WallTempWarnMin.Size = New System.Drawing.Size(60, 19)
        Me.NUD_WallTempWarnMin.TabIndex = 1
        Me.NUD_WallTempWarnMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblWarnWallTempMax
        '
        Me.lblWarnWallTempMax.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblWarnWallTempMax.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblWarnWallTempMax.Location = New System.Drawing.Point(103, 16)
        Me.lblWarnWallTempMax.Name = "lblWarnWallTempMax"
        Me.lblWarnWallTempMax.Size = New System.Drawing.Size(40, 16)
        Me.lblWarnWallTempMax.TabIndex = 2
        Me.lblWarnWallTempMax.Text = "上限"
        Me.lblWarnWallTempMax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblWarnWallTempMin
        '
        Me.lblWarnWallTempMin.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblWarnWallTempMin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblWarnWallTempMin.Location = New System.Drawing.Point(5, 16)
        Me.lblWarnWallTempMin.Name = "lblWarnWallTempMin"
        Me.lblWarnWallTempMin.Size = New System.Drawing.Size(38, 16)
        Me.lblWarnWallTempMin.TabIndex = 0
        Me.lblWarnWallTempMin.Text = "下限"
        Me.lblWarnWallTempMin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grb_SetWallTemp
        '
        Me.grb_SetWallTemp.Controls.Add(Me.NUD_WallTempMax)
        Me.grb_SetWallTemp.Controls.Add(Me.NUD_WallTempMin)
        Me.grb_SetWallTemp.Controls.Add(Me.lblSetWallTempMax)
        Me.grb_SetWallTemp.Controls.Add(Me.lblSetWallTempMin)
        Me.grb_SetWallTemp.Location = New System.Drawing.Point(3, 16)
        Me.grb_SetWallTemp.Name = "grb_SetWallTemp"
        Me.grb_SetWallTemp.Size = New System.Drawing.Size(210, 40)
        Me.grb_SetWallTemp.TabIndex = 0
        Me.grb_SetWallTemp.TabStop = False
        Me.grb_SetWallTemp.Text = "設定"
        '
        'NUD_WallTempMax
        '
        Me.NUD_WallTempMax.DecimalPlaces = 1
        Me.NUD_WallTempMax.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.NUD_WallTempMax.Location = New System.Drawing.Point(144, 14)
        Me.NUD_WallTempMax.Maximum = New Decimal(New Integer() {800, 0, 0, 0})
        Me.NUD_WallTempMax.Minimum = New Decimal(New Integer() {90, 0, 0, -2147483648})
        Me.NUD_WallTempMax.Name = "NUD_WallTempMax"
        Me.NUD_WallTempMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NUD_WallTempMax.Size = New System.Drawing.Size(60, 19)
        Me.NUD_WallTempMax.TabIndex = 3
        Me.NUD_WallTempMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NUD_WallTempMin
        '
        Me.NUD_WallTempMin.DecimalPlaces = 1
        Me.NUD_WallTempMin.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.NUD_WallTempMin.Location = New System.Drawing.Point(44, 14)
        Me.NUD_WallTempMin.Maximum = New Decimal(New Integer() {790, 0, 0, 0})
        Me.NUD_WallTempMin.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NUD_WallTempMin.Name = "NUD_WallTempMin"
        Me.NUD_WallTempMin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NUD_WallTempMin.Size = New System.Drawing.Size(60, 19)
        Me.NUD_WallTempMin.TabIndex = 1
        Me.NUD_WallTempMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSetWallTempMax
        '
        Me.lblSetWallTempMax.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblSetWallTempMax.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSetWallTempMax.Location = New System.Drawing.Point(103, 16)
        Me.lblSetWallTempMax.Name = "lblSetWallTempMax"
        Me.lblSetWallTempMax.Size = New System.Drawing.Size(40, 16)
        Me.lblSetWallTempMax.TabIndex = 2
        Me.lblSetWallTempMax.Text = "上限"
        Me.lblSetWallTempMax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSetWallTempMin
        '
        Me.lblSetWallTempMin.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblSetWallTempMin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSetWallTempMin.Location = New System.Drawing.Point(5, 16)
        Me.lblSetWallTempMin.Name = "lblSetWallTempMin"
        Me.lblSetWallTempMin.Size = New System.Drawing.Size(38, 16)
        Me.lblSetWallTempMin.TabIndex = 0
        Me.lblSetWallTempMin.Text = "下限"
        Me.lblSetWallTempMin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Grb_WarnDetect
        '
        Me.Grb_WarnDetect.Controls.Add(Me.chk_FuncCheck)
        Me.Grb_WarnDetect.Controls.Add(Me.tbl_WarnDetect)
        Me.Grb_WarnDetect.Location = New System.Drawing.Point(12, 467)
        Me.Grb_WarnDetect.Name = "Grb_WarnDetect"
        Me.Grb_WarnDetect.Size = New System.Drawing.Size(432, 167)
        Me.Grb_WarnDetect.TabIndex = 8
        Me.Grb_WarnDetect.TabStop = False
        Me.Grb_WarnDetect.Text = "警報検出設定"
        '
        'chk_FuncCheck
        '
        Me.chk_FuncCheck.AutoSize = True
        Me.chk_FuncCheck.Location = New System.Drawing.Point(9, 15)
        Me.chk_FuncCheck.Name = "chk_FuncCheck"
        Me.chk_FuncCheck.Size = New System.Drawing.Size(156, 16)
        Me.chk_FuncCheck.TabIndex = 0
        Me.chk_FuncCheck.Text = "警報検出を変更可能とする"
        Me.chk_FuncCheck.UseVisualStyleBackColor = True
        '
        'tbl_WarnDetect
        '
        Me.tbl_WarnDetect.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.tbl_WarnDetect.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Inset
        Me.tbl_WarnDetect.ColumnCount = 5
        Me.tbl_WarnDetect.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 32.0!))
        Me.tbl_WarnDetect.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 17.0!))
        Me.tbl_WarnDetect.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 17.0!))
        Me.tbl_WarnDetect.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 17.0!))
        Me.tbl_WarnDetect.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 17.0!))
        Me.tbl_WarnDetect.Controls.Add(Me.chk_WarnDevTempMax, 4, 2)
        Me.tbl_WarnDetect.Controls.Add(Me.lblWarnTemp, 0, 2)
        Me.tbl_WarnDetect.Controls.Add(Me.lblWarnHumi, 0, 3)
        Me.tbl_WarnDetect.Controls.Add(Me.lblWarnPress, 0, 4)
        Me.tbl_WarnDetect.Controls.Add(Me.lblWarnWallTemp, 0, 5)
        Me.tbl_WarnDetect.Controls.Add(Me.chk_WarnTempMin, 1, 2)
        Me.tbl_WarnDetect.Controls.Add(Me.chk_WarnHumiMin, 1, 3)
        Me.tbl_WarnDetect.Controls.Add(Me.chk_WarnPressMin, 1, 4)
        Me.tbl_WarnDetect.Controls.Add(Me.chk_WarnWallTempMin, 1, 5)
        Me.tbl_WarnDetect.Controls.Add(Me.chk_WarnTempMax, 2, 2)
        Me.tbl_WarnDetect.Controls.Add(Me.chk_WarnHumiMax, 2, 3)
        Me.tbl_WarnDetect.Controls.Add(Me.chk_WarnPressMax, 2, 4)
        Me.tbl_WarnDetect.Controls.Add(Me.chk_WarnWallTempMax, 2, 5)
        Me.tbl_WarnDetect.Controls.Add(Me.chk_WarnDevHumiMin, 3, 3)
        Me.tbl_WarnDetect.Controls.Add(Me.chk_WarnDevTempMin, 3, 2)
        Me.tbl_WarnDetect.Controls.Add(Me.chk_WarnDevPressMin, 3, 4)
        Me.tbl_WarnDetect.Controls.Add(Me.chk_WarnDevWallTempMin, 3, 5)
        Me.tbl_WarnDetect.Controls.Add(Me.chk_WarnDevHumiMax, 4, 3)
        Me.tbl_WarnDetect.Controls.Add(Me.chk_WarnDevPressMax, 4, 4)
        Me.tbl_WarnDetect.Controls.Add(Me.chk_WarnDevWallTempMax, 4, 5)
        Me.tbl_WarnDetect.Controls.Add(Me.lblWarnMin, 1, 1)
        Me.tbl_WarnDetect.Controls.Add(Me.lblWarnMax, 2, 1)
        Me.tbl_WarnDetect.Controls.Add(Me.lblWarnDevMin, 3, 1)
        Me.tbl_WarnDetect.Controls.Add(Me.lblWarnDevMax, 4, 1)
        Me.tbl_WarnDetect.Controls.Add(Me.Panel1, 1, 0)
        Me.tbl_WarnDetect.Controls.Add(Me.Panel2, 3, 0)
        Me.tbl_WarnDetect.Controls.Add(Me.Panel3, 0, 0)
        Me.tbl_WarnDetect.Location = New System.Drawing.Point(14, 33)
        Me.tbl_WarnDetect.Name = "tbl_WarnDetect"
        Me.tbl_WarnDetect.RowCount = 6
        Me.tbl_WarnDetect.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.tbl_WarnDetect.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.tbl_WarnDetect.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.tbl_WarnDetect.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.tbl_WarnDetect.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.tbl_WarnDetect.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.tbl_WarnDetect.Size = New System.Drawing.Size(372, 129)
        Me.tbl_WarnDetect.TabIndex = 1
        '
        'chk_WarnDevTempMax
        '
        Me.chk_WarnDevTempMax.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chk_WarnDevTempMax.AutoSize = True
        Me.chk_WarnDevTempMax.Location = New System.Drawing.Point(331, 47)
        Me.chk_WarnDevTempMax.Name = "chk_WarnDevTempMax"
        Me.chk_WarnDevTempMax.Size = New System.Drawing.Size(15, 13)
        Me.chk_WarnDevTempMax.TabIndex = 19
        Me.chk_WarnDevTempMax.UseVisualStyleBackColor = True
        '
        'lblWarnTemp
        '
        Me.lblWarnTemp.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblWarnTemp.AutoSize = True
        Me.lblWarnTemp.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWarnTemp.Location = New System.Drawing.Point(45, 47)
        Me.lblWarnTemp.Name = "lblWarnTemp"
        Me.lblWarnTemp.Size = New System.Drawing.Size(29, 12)
        Me.lblWarnTemp.TabIndex = 1
        Me.lblWarnTemp.Text = "温度"
        '
        'lblWarnHumi
        '
        Me.lblWarnHumi.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblWarnHumi.AutoSize = True
        Me.lblWarnHumi.Location = New System.Drawing.Point(45, 68)
        Me.lblWarnHumi.Name = "lblWarnHumi"
        Me.lblWarnHumi.Size = New System.Drawing.Size(29, 12)
        Me.lblWarnHumi.TabIndex = 2
        Me.lblWarnHumi.Text = "湿度"
        '
        'lblWarnPress
        '
        Me.lblWarnPress.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblWarnPress.AutoSize = True
        Me.lblWarnPress.Location = New System.Drawing.Point(45, 89)
        Me.lblWarnPress.Name = "lblWarnPress"
        Me.lblWarnPress.Size = New System.Drawing.Size(29, 12)
        Me.lblWarnPress.TabIndex = 3
        Me.lblWarnPress.Text = "圧力"
        '
        'lblWarnWallTemp
        '
        Me.lblWarnWallTemp.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblWarnWallTemp.AutoSize = True
        Me.lblWarnWallTemp.Location = New System.Drawing.Point(33, 111)
        Me.lblWarnWallTemp.Name = "lblWarnWallTemp"
        Me.lblWarnWallTemp.Size = New System.Drawing.Size(53, 12)
        Me.lblWarnWallTemp.TabIndex = 4
        Me.lblWarnWallTemp.Text = "壁面温度"
        '
        'chk_WarnTempMin
        '
        Me.chk_WarnTempMin.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chk_WarnTempMin.AutoSize = True
        Me.chk_WarnTempMin.Location = New System.Drawing.Point(142, 47)
        Me.chk_WarnTempMin.Name = "chk_WarnTempMin"
        Me.chk_WarnTempMin.Size = New System.Drawing.Size(15, 13)
        Me.chk_WarnTempMin.TabIndex = 7
        Me.chk_WarnTempMin.UseVisualStyleBackColor = True
        '
        'chk_WarnHumiMin
        '
        Me.chk_WarnHumiMin.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chk_WarnHumiMin.AutoSize = True
        Me.chk_WarnHumiMin.Location = New System.Drawing.Point(142, 68)
        Me.chk_WarnHumiMin.Name = "chk_WarnHumiMin"
        Me.chk_WarnHumiMin.Size = New System.Drawing.Size(15, 13)
        Me.chk_WarnHumiMin.TabIndex = 8
        Me.chk_WarnHumiMin.UseVisualStyleBackColor = True
        '
        'chk_WarnPressMin
        '
        Me.chk_WarnPressMin.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chk_WarnPressMin.AutoSize = True
        Me.chk_WarnPressMin.Location = New System.Drawing.Point(142, 89)
        Me.chk_WarnPressMin.Name = "chk_WarnPressMin"
        Me.chk_WarnPressMin.Size = New System.Drawing.Size(15, 13)
        Me.chk_WarnPressMin.TabIndex = 9
        Me.chk_WarnPressMin.UseVisualStyleBackColor = True
        '
        'chk_WarnWallTempMin
        '
        Me.chk_WarnWallTempMin.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chk_WarnWallTempMin.AutoSize = True
        Me.chk_WarnWallTempMin.Location = New System.Drawing.Point(142, 110)
        Me.chk_WarnWallTempMin.Name = "chk_WarnWallTempMin"
        Me.chk_WarnWallTempMin.Size = New System.Drawing.Size(15, 14)
        Me.chk_WarnWallTempMin.TabIndex = gc_intPrgDataKindTop_Press
        Me.chk_WarnWallTempMin.UseVisualStyleBackColor = True
        '
        'chk_WarnTempMax
        '
        Me.chk_WarnTempMax.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chk_WarnTempMax.AutoSize = True
        Me.chk_WarnTempMax.Location = New System.Drawing.Point(205, 47)
        Me.chk_WarnTempMax.Name = "chk_WarnTempMax"
        Me.chk_WarnTempMax.Size = New System.Drawing.Size(15, 13)
        Me.chk_WarnTempMax.TabIndex = 11
        Me.chk_WarnTempMax.UseVisualStyleBackColor = True
        '
        'chk_WarnHumiMax
        '
        Me.chk_WarnHumiMax.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chk_WarnHumiMax.AutoSize = True
        Me.chk_WarnHumiMax.Location = New System.Drawing.Point(205, 68)
        Me.chk_WarnHumiMax.Name = "chk_WarnHumiMax"
        Me.chk_WarnHumiMax.Size = New System.Drawing.Size(15, 13)
        Me.chk_WarnHumiMax.TabIndex = 12
        Me.chk_WarnHumiMax.UseVisualStyleBackColor = True
        '
        'chk_WarnPressMax
        '
        Me.chk_WarnPressMax.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chk_WarnPressMax.AutoSize = True
        Me.chk_WarnPressMax.Location = New System.Drawing.Point(205, 89)
        Me.chk_WarnPressMax.Name = "chk_WarnPressMax"
        Me.chk_WarnPressMax.Size = New System.Drawing.Size(15, 13)
        Me.chk_WarnPressMax.TabIndex = 13
        Me.chk_WarnPressMax.UseVisualStyleBackColor = True
        '
        'chk_WarnWallTempMax
        '
        Me.chk_WarnWallTempMax.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chk_WarnWallTempMax.AutoSize = True
        Me.chk_WarnWallTempMax.Location = New System.Drawing.Point(205, 110)
        Me.chk_WarnWallTempMax.Name = "chk_WarnWallTempMax"
        Me.chk_WarnWallTempMax.Size = New System.Drawing.Size(15, 14)
        Me.chk_WarnWallTempMax.TabIndex = 14
        Me.chk_WarnWallTempMax.UseVisualStyleBackColor = True
        '
        'chk_WarnDevHumiMin
        '
        Me.chk_WarnDevHumiMin.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chk_WarnDevHumiMin.AutoSize = True
        Me.chk_WarnDevHumiMin.Location = New System.Drawing.Point(268, 68)
        Me.chk_WarnDevHumiMin.Name = "chk_WarnDevHumiMin"
        Me.chk_WarnDevHumiMin.Size = New System.Drawing.Size(15, 13)
        Me.chk_WarnDevHumiMin.TabIndex = 16
        Me.chk_WarnDevHumiMin.UseVisualStyleBackColor = True
        '
        'chk_WarnDevTempMin
        '
        Me.chk_WarnDevTempMin.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chk_WarnDevTempMin.AutoSize = True
        Me.chk_WarnDevTempMin.Location = New System.Drawing.Point(268, 47)
        Me.chk_WarnDevTempMin.Name = "chk_WarnDevTempMin"
        Me.chk_WarnDevTempMin.Size = New System.Drawing.Size(15, 13)
        Me.chk_WarnDevTempMin.TabIndex = 15
        Me.chk_WarnDevTempMin.UseVisualStyleBackColor = True
        '
        'chk_WarnDevPressMin
        '
        Me.chk_WarnDevPressMin.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chk_WarnDevPressMin.AutoSize = True
        Me.chk_WarnDevPressMin.Location = New System.Drawing.Point(268, 89)
        Me.chk_WarnDevPressMin.Name = "chk_WarnDevPressMin"
        Me.chk_WarnDevPressMin.Size = New System.Drawing.Size(15, 13)
        Me.chk_WarnDevPressMin.TabIndex = 17
        Me.chk_WarnDevPressMin.UseVisualStyleBackColor = True
        '
        'chk_WarnDevWallTempMin
        '
        Me.chk_WarnDevWallTempMin.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chk_WarnDevWallTempMin.AutoSize = True
        Me.chk_WarnDevWallTempMin.Location = New System.Drawing.Point(268, 110)
        Me.chk_WarnDevWallTempMin.Name = "chk_WarnDevWallTempMin"
        Me.chk_WarnDevWallTempMin.Size = New System.Drawing.Size(15, 14)
        Me.chk_WarnDevWallTempMin.TabIndex = 18
        Me.chk_WarnDevWallTempMin.UseVisualStyleBackColor = True
        '
        'chk_WarnDevHumiMax
        '
        Me.chk_WarnDevHumiMax.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chk_WarnDevHumiMax.AutoSize = True
        Me.chk_WarnDevHumiMax.Location = New System.Drawing.Point(331, 68)
        Me.chk_WarnDevHumiMax.Name = "chk_WarnDevHumiMax"
        Me.chk_WarnDevHumiMax.Size = New System.Drawing.Size(15, 13)
        Me.chk_WarnDevHumiMax.TabIndex = 20
        Me.chk_WarnDevHumiMax.UseVisualStyleBackColor = True
        '
        'chk_WarnDevPressMax
        '
        Me.chk_WarnDevPressMax.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chk_WarnDevPressMax.AutoSize = True
        Me.chk_WarnDevPressMax.Location = New System.Drawing.Point(331, 89)
        Me.chk_WarnDevPressMax.Name = "chk_WarnDevPressMax"
        Me.chk_WarnDevPressMax.Size = New System.Drawing.Size(15, 13)
        Me.chk_WarnDevPressMax.TabIndex = 21
        Me.chk_WarnDevPressMax.UseVisualStyleBackColor = True
        '
        'chk_WarnDevWallTempMax
        '
        Me.chk_WarnDevWallTempMax.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chk_WarnDevWallTempMax.AutoSize = True
        Me.chk_WarnDevWallTempMax.Location = New System.Drawing.Point(331, 110)
        Me.chk_WarnDevWallTempMax.Name = "chk_WarnDevWallTempMax"
        Me.chk_WarnDevWallTempMax.Size = New System.Drawing.Size(15, 14)
        Me.chk_WarnDevWallTempMax.TabIndex = 22
        Me.chk_WarnDevWallTempMax.UseVisualStyleBackColor = True
        '
        'lblWarnMin
        '
        Me.lblWarnMin.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblWarnMin.AutoSize = True
        Me.lblWarnMin.Location = New System.Drawing.Point(135, 26)
        Me.lblWarnMin.Name = "lblWarnMin"
        Me.lblWarnMin.Size = New System.Drawing.Size(29, 12)
        Me.lblWarnMin.TabIndex = 22
        Me.lblWarnMin.Text = "下限"
        '
        'lblWarnMax
        '
        Me.lblWarnMax.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblWarnMax.AutoSize = True
        Me.lblWarnMax.Location = New System.Drawing.Point(198, 26)
        Me.lblWarnMax.Name = "lblWarnMax"
        Me.lblWarnMax.Size = New System.Drawing.Size(29, 12)
        Me.lblWarnMax.TabIndex = 23
        Me.lblWarnMax.Text = "上限"
        '
        'lblWarnDevMin
        '
        Me.lblWarnDevMin.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblWarnDevMin.AutoSize = True
        Me.lblWarnDevMin.Location = New System.Drawing.Point(261, 26)
        Me.lblWarnDevMin.Name = "lblWarnDevMin"
        Me.lblWarnDevMin.Size = New System.Drawing.Size(29, 12)
        Me.lblWarnDevMin.TabIndex = 24
        Me.lblWarnDevMin.Text = "下限"
        '
        'lblWarnDevMax
        '
        Me.lblWarnDevMax.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblWarnDevMax.AutoSize = True
        Me.lblWarnDevMax.Location = New System.Drawing.Point(324, 26)
        Me.lblWarnDevMax.Name = "lblWarnDevMax"
        Me.lblWarnDevMax.Size = New System.Drawing.Size(29, 12)
        Me.lblWarnDevMax.TabIndex = 25
        Me.lblWarnDevMax.Text = "上限"
        '
        'Panel1
        '
        Me.tbl_WarnDetect.SetColumnSpan(Me.Panel1, 2)
        Me.Panel1.Controls.Add(Me.lblWarnAbs)
        Me.Panel1.Location = New System.Drawing.Point(119, 2)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(124, 19)
        Me.Panel1.TabIndex = 26
        '
        'lblWarnAbs
        '
        Me.lblWarnAbs.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblWarnAbs.AutoSize = True
        Me.lblWarnAbs.Location = New System.Drawing.Point(35, 3)
        Me.lblWarnAbs.Name = "lblWarnAbs"
        Me.lblWarnAbs.Size = New System.Drawing.Size(53, 12)
        Me.lblWarnAbs.TabIndex = 5
        Me.lblWarnAbs.Text = "絶対警報"
        '
        'Panel2
        '
        Me.tbl_WarnDetect.SetColumnSpan(Me.Panel2, 2)
        Me.Panel2.Controls.Add(Me.lblWarnDev)
        Me.Panel2.Location = New System.Drawing.Point(245, 2)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(125, 19)
        Me.Panel2.TabIndex = 27
        '
        'lblWarnDev
        '
        Me.lblWarnDev.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblWarnDev.AutoSize = True
        Me.lblWarnDev.Location = New System.Drawing.Point(36, 3)
        Me.lblWarnDev.Name = "lblWarnDev"
        Me.lblWarnDev.Size = New System.Drawing.Size(53, 12)
        Me.lblWarnDev.TabIndex = 6
        Me.lblWarnDev.Text = "偏差警報"
        '
        'Panel3
        '
        Me.Panel3.Location = New System.Drawing.Point(2, 2)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel3.Name = "Panel3"
        Me.tbl_WarnDetect.SetRowSpan(Me.Panel3, 2)
        Me.Panel3.Size = New System.Drawing.Size(115, 40)
        Me.Panel3.TabIndex = 28
        '
        'grb_SetPress
        '
        Me.grb_SetPress.Controls.Add(Me.NUD_PressMax)
        Me.grb_SetPress.Controls.Add(Me.NUD_PressMin)
        Me.grb_SetPress.Controls.Add(Me.lblSetPressMax)
        Me.grb_SetPress.Controls.Add(Me.lblSetPressMin)
        Me.grb_SetPress.Location = New System.Drawing.Point(3, 16)
        Me.grb_SetPress.Name = "grb_SetPress"
        Me.grb_SetPress.Size = New System.Drawing.Size(210, 40)
        Me.grb_SetPress.TabIndex = 0
        Me.grb_SetPress.TabStop = False
        Me.grb_SetPress.Text = "設定"
        '
        'NUD_PressMax
        '
        Me.NUD_PressMax.DecimalPlaces = 1
        Me.NUD_PressMax.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.NUD_PressMax.Location = New System.Drawing.Point(144, 14)
        Me.NUD_PressMax.Maximum = New Decimal(New Integer() {1013, 0, 0, 65536})
        Me.NUD_PressMax.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_PressMax.Name = "NUD_PressMax"
        Me.NUD_PressMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NUD_PressMax.Size = New System.Drawing.Size(60, 19)
        Me.NUD_PressMax.TabIndex = 3
        Me.NUD_PressMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_PressMax.Value = New Decimal(New Integer() {1013, 0, 0, 65536})
        '
        'NUD_PressMin
        '
        Me.NUD_PressMin.DecimalPlaces = 1
        Me.NUD_PressMin.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.NUD_PressMin.Location = New System.Drawing.Point(44, 14)
        Me.NUD_PressMin.Maximum = New Decimal(New Integer() {1003, 0, 0, 65536})
        Me.NUD_PressMin.Name = "NUD_PressMin"
        Me.NUD_PressMin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NUD_PressMin.Size = New System.Drawing.Size(60, 19)
        Me.NUD_PressMin.TabIndex = 1
        Me.NUD_PressMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSetPressMax
        '
        Me.lblSetPressMax.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblSetPressMax.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSetPressMax.Location = New System.Drawing.Point(103, 16)
        Me.lblSetPressMax.Name = "lblSetPressMax"
        Me.lblSetPressMax.Size = New System.Drawing.Size(40, 16)
        Me.lblSetPressMax.TabIndex = 2
        Me.lblSetPressMax.Text = "上限"
        Me.lblSetPressMax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSetPressMin
        '
        Me.lblSetPressMin.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblSetPressMin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSetPressMin.Location = New System.Drawing.Point(5, 16)
        Me.lblSetPressMin.Name = "lblSetPressMin"
        Me.lblSetPressMin.Size = New System.Drawing.Size(38, 16)
        Me.lblSetPressMin.TabIndex = 0
        Me.lblSetPressMin.Text = "下限"
        Me.lblSetPressMin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grb_WarnPress
        '
        Me.grb_WarnPress.Controls.Add(Me.NUD_PressWarnMax)
        Me.grb_WarnPress.Controls.Add(Me.NUD_PressWarnMin)
        Me.grb_WarnPress.Controls.Add(Me.lblWarnPressMax)
        Me.grb_WarnPress.Controls.Add(Me.lblWarnPressMin)
        Me.grb_WarnPress.Location = New System.Drawing.Point(215, 16)
        Me.grb_WarnPress.Name = "grb_WarnPress"
        Me.grb_WarnPress.Size = New System.Drawing.Size(210, 40)
        Me.grb_WarnPress.TabIndex = 1
        Me.grb_WarnPress.TabStop = False
        Me.grb_WarnPress.Text = "警報設定"
        '
        'NUD_PressWarnMax
        '
        Me.NUD_PressWarnMax.DecimalPlaces = 1
        Me.NUD_PressWarnMax.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.NUD_PressWarnMax.Location = New System.Drawing.Point(144, 14)
        Me.NUD_PressWarnMax.Maximum = New Decimal(New Integer() {1100, 0, 0, 65536})
        Me.NUD_PressWarnMax.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_PressWarnMax.Name = "NUD_PressWarnMax"
        Me.NUD_PressWarnMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NUD_PressWarnMax.Size = New System.Drawing.Size(60, 19)
        Me.NUD_PressWarnMax.TabIndex = 3
        Me.NUD_PressWarnMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_PressWarnMax.Value = New Decimal(New Integer() {1013, 0, 0, 65536})
        '
        'NUD_PressWarnMin
        '
        Me.NUD_PressWarnMin.DecimalPlaces = 1
        Me.NUD_PressWarnMin.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.NUD_PressWarnMin.Location = New System.Drawing.Point(44, 14)
        Me.NUD_PressWarnMin.Maximum = New Decimal(New Integer() {1003, 0, 0, 65536})
        Me.NUD_PressWarnMin.Name = "NUD_PressWarnMin"
        Me.NUD_PressWarnMin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NUD_PressWarnMin.Size = New System.Drawing.Size(60, 19)
        Me.NUD_PressWarnMin.TabIndex = 1
        Me.NUD_PressWarnMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblWarnPressMax
        '
        Me.lblWarnPressMax.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblWarnPressMax.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblWarnPressMax.Location = New System.Drawing.Point(103, 16)
        Me.lblWarnPressMax.Name = "lblWarnPressMax"
        Me.lblWarnPressMax.Size = New System.Drawing.Size(40, 16)
        Me.lblWarnPressMax.TabIndex = 2
        Me.lblWarnPressMax.Text = "上限"
        Me.lblWarnPressMax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblWarnPressMin
        '
        Me.lblWarnPressMin.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblWarnPressMin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblWarnPressMin.Location = New System.Drawing.Point(5, 16)
        Me.lblWarnPressMin.Name = "lblWarnPressMin"
        Me.lblWarnPressMin.Size = New System.Drawing.Size(38, 16)
        Me.lblWarnPressMin.TabIndex = 0
        Me.lblWarnPressMin.Text = "下限"
        Me.lblWarnPressMin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Grb_Press
        '
        Me.Grb_Press.Controls.Add(Me.grb_WarnPress)
        Me.Grb_Press.Controls.Add(Me.grb_SetPress)
        Me.Grb_Press.Location = New System.Drawing.Point(12, 290)
        Me.Grb_Press.Name = "Grb_Press"
        Me.Grb_Press.Size = New System.Drawing.Size(432, 63)
        Me.Grb_Press.TabIndex = 5
        Me.Grb_Press.TabStop = False
        Me.Grb_Press.Text = "圧力"
        '
        'FrmInit
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.cmd_Cancel
        Me.ClientSize = New System.Drawing.Size(456, 692)
        Me.Controls.Add(Me.Grb_WarnDetect)
        Me.Controls.Add(Me.Grb_WallTemp)
        Me.Controls.Add(Me.Grb_Humi)
        Me.Controls.Add(Me.Grb_ChamberType)
        Me.Controls.Add(Me.grb_State)
        Me.Controls.Add(Me.Grb_Press)
        Me.Controls.Add(Me.grb_PrgDataKind)
        Me.Controls.Add(Me.Grb_Temp)
        Me.Controls.Add(Me.cmd_Cancel)
        Me.Controls.Add(Me.cmd_Ok)
        Me.Controls.Add(Me.GrB_TS)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmInit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "プログラム設定"
        Me.GrB_TS.ResumeLayout(False)
        Me.GrB_TS.PerformLayout()
        Me.Grb_Temp.ResumeLayout(False)
        Me.grb_WarnTemp.ResumeLayout(False)
        CType(Me.NUD_TempWarnMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_TempWarnMin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grb_SetTemp.ResumeLayout(False)
        CType(Me.NUD_TempMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_TempMax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Grb_Humi.ResumeLayout(False)
        Me.grb_WarnHumi.ResumeLayout(False)
        CType(Me.NUD_HumiWarnMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_HumiWarnMin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grb_SetHumi.ResumeLayout(False)
        CType(Me.NUD_HumiMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_HumiMin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grb_State.ResumeLayout(False)
        Me.grb_State.PerformLayout()
        Me.grb_PrgDataKind.ResumeLayout(False)
        Me.grb_PrgDataKind.PerformLayout()
        Me.Grb_ChamberType.ResumeLayout(False)
        Me.Grb_ChamberType.PerformLayout()
        Me.Grb_WallTemp.ResumeLayout(False)
        Me.grb_WarnWallTemp.ResumeLayout(False)
        CType(Me.NUD_WallTempWarnMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_WallTempWarnMin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grb_SetWallTemp.ResumeLayout(False)
        CType(Me.NUD_WallTempMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_WallTempMin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Grb_WarnDetect.ResumeLayout(False)
        Me.Grb_WarnDetect.PerformLayout()
        Me.tbl_WarnDetect.ResumeLayout(False)
        Me.tbl_WarnDetect.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.grb_SetPress.ResumeLayout(False)
        CType(Me.NUD_PressMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_PressMin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grb_WarnPress.ResumeLayout(False)
        CType(Me.NUD_PressWarnMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_PressWarnMin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Grb_Press.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
