Namespace EditCustom
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPgmGraphDataCustom
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Grb_Humi = New System.Windows.Forms.GroupBox()
        Me.chk_HumiOff = New System.Windows.Forms.CheckBox()
        Me.cmb_SlopeHumi = New System.Windows.Forms.ComboBox()
        Me.Lab_SlopeHumi = New System.Windows.Forms.Label()
        Me.NUD_DataHumi = New System.Windows.Forms.NumericUpDown()
        Me.Lab_DataHumi = New System.Windows.Forms.Label()
        Me.Grb_Temp = New System.Windows.Forms.GroupBox()
        Me.chk_TempOff = New System.Windows.Forms.CheckBox()
        Me.cmb_SlopeTemp = New System.Windows.Forms.ComboBox()
        Me.Lab_SlopeTemp = New System.Windows.Forms.Label()
        Me.NUD_DataTemp = New System.Windows.Forms.NumericUpDown()
        Me.Lab_DataTemp = New System.Windows.Forms.Label()
        Me.Lab_Min = New System.Windows.Forms.Label()
        Me.Lab_Hour = New System.Windows.Forms.Label()
        Me.Lab_Time = New System.Windows.Forms.Label()
        Me.NUD_Minute = New System.Windows.Forms.NumericUpDown()
        Me.NUD_Hour = New System.Windows.Forms.NumericUpDown()
        Me.Lab_Sec = New System.Windows.Forms.Label()
        Me.NUD_Sec = New System.Windows.Forms.NumericUpDown()
        Me.Grb_Press = New System.Windows.Forms.GroupBox()
        Me.chk_PressOff = New System.Windows.Forms.CheckBox()
        Me.cmb_SlopePress = New System.Windows.Forms.ComboBox()
        Me.Lab_SlopePress = New System.Windows.Forms.Label()
        Me.NUD_DataPress = New System.Windows.Forms.NumericUpDown()
        Me.Lab_DataPress = New System.Windows.Forms.Label()
        Me.Grb_WallTemp = New System.Windows.Forms.GroupBox()
        Me.chk_WallTempOff = New System.Windows.Forms.CheckBox()
        Me.cmb_SlopeWallTemp = New System.Windows.Forms.ComboBox()
        Me.Lab_SlopeWallTemp = New System.Windows.Forms.Label()
        Me.NUD_DataWallTemp = New System.Windows.Forms.NumericUpDown()
        Me.Lab_DataWallTemp = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Grb_Humi.SuspendLayout()
        CType(Me.NUD_DataHumi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Grb_Temp.SuspendLayout()
        CType(Me.NUD_DataTemp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Minute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Hour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Sec, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Grb_Press.SuspendLayout()
        CType(Me.NUD_DataPress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Grb_WallTemp.SuspendLayout()
        CType(Me.NUD_DataWallTemp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(216, 272)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 10
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 21)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 21)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "キャンセル"
        '
        'Grb_Humi
        '
        Me.Grb_Humi.Controls.Add(Me.chk_HumiOff)
        Me.Grb_Humi.Controls.Add(Me.cmb_SlopeHumi)
        Me.Grb_Humi.Controls.Add(Me.Lab_SlopeHumi)
        Me.Grb_Humi.Controls.Add(Me.NUD_DataHumi)
        Me.Grb_Humi.Controls.Add(Me.Lab_DataHumi)
        Me.Grb_Humi.Location = New System.Drawing.Point(8, 62)
        Me.Grb_Humi.Name = "Grb_Humi"
        Me.Grb_Humi.Size = New System.Drawing.Size(327, 53)
        Me.Grb_Humi.TabIndex = 1
        Me.Grb_Humi.TabStop = False
        Me.Grb_Humi.Text = "湿度"
        '
        'chk_HumiOff
        '
        Me.chk_HumiOff.AutoSize = True
        Me.chk_HumiOff.Location = New System.Drawing.Point(232, 22)
        Me.chk_HumiOff.Name = "chk_HumiOff"
        Me.chk_HumiOff.Size = New System.Drawing.Size(67, 16)
        Me.chk_HumiOff.TabIndex = 4
        Me.chk_HumiOff.Text = "湿度なし"
        Me.chk_HumiOff.UseVisualStyleBackColor = True
        '
        'cmb_SlopeHumi
        '
        Me.cmb_SlopeHumi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_SlopeHumi.FormattingEnabled = True
        Me.cmb_SlopeHumi.Location = New System.Drawing.Point(169, 19)
        Me.cmb_SlopeHumi.Name = "cmb_SlopeHumi"
        Me.cmb_SlopeHumi.Size = New System.Drawing.Size(56, 20)
        Me.cmb_SlopeHumi.TabIndex = 3
        '
        'Lab_SlopeHumi
        '
        Me.Lab_SlopeHumi.AutoEllipsis = True
        Me.Lab_SlopeHumi.Location = New System.Drawing.Point(106, 22)
        Me.Lab_SlopeHumi.Name = "Lab_SlopeHumi"
        Me.Lab_SlopeHumi.Size = New System.Drawing.Size(56, 17)
        Me.Lab_SlopeHumi.TabIndex = 2
        Me.Lab_SlopeHumi.Text = "勾配制御"
        Me.Lab_SlopeHumi.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NUD_DataHumi
        '
        Me.NUD_DataHumi.Location = New System.Drawing.Point(8, 19)
        Me.NUD_DataHumi.Maximum = New Decimal(New Integer() {800, 0, 0, 0})
        Me.NUD_DataHumi.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NUD_DataHumi.Name = "NUD_DataHumi"
        Me.NUD_DataHumi.Size = New System.Drawing.Size(60, 19)
        Me.NUD_DataHumi.TabIndex = 0
        Me.NUD_DataHumi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_DataHumi.Value = New Decimal(New Integer() {99, 0, 0, 0})
        '
        'Lab_DataHumi
        '
        Me.Lab_DataHumi.AutoSize = True
        Me.Lab_DataHumi.Location = New System.Drawing.Point(74, 22)
        Me.Lab_DataHumi.Name = "Lab_DataHumi"
        Me.Lab_DataHumi.Size = New System.Drawing.Size(21, 12)
        Me.Lab_DataHumi.TabIndex = 1
        Me.Lab_DataHumi.Text = "%rh"
        '
        'Grb_Temp
        '
        Me.Grb_Temp.Controls.Add(Me.chk_TempOff)
        Me.Grb_Temp.Controls.Add(Me.cmb_SlopeTemp)
        Me.Grb_Temp.Controls.Add(Me.Lab_SlopeTemp)
        Me.Grb_Temp.Controls.Add(Me.NUD_DataTemp)
        Me.Grb_Temp.Controls.Add(Me.Lab_DataTemp)
        Me.Grb_Temp.Location = New System.Drawing.Point(8, 3)
        Me.Grb_Temp.Name = "Grb_Temp"
        Me.Grb_Temp.Size = New System.Drawing.Size(326, 53)
        Me.Grb_Temp.TabIndex = 0
        Me.Grb_Temp.TabStop = False
        Me.Grb_Temp.Text = "温度"
        '
        'chk_TempOff
        '
        Me.chk_TempOff.AutoSize = True
        Me.chk_TempOff.Location = New System.Drawing.Point(232, 22)
        Me.chk_TempOff.Name = "chk_TempOff"
        Me.chk_TempOff.Size = New System.Drawing.Size(67, 16)
        Me.chk_TempOff.TabIndex = 4
        Me.chk_TempOff.Text = "温度なし"
        Me.chk_TempOff.UseVisualStyleBackColor = True
        '
        'cmb_SlopeTemp
        '
        Me.cmb_SlopeTemp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_SlopeTemp.FormattingEnabled = True
        Me.cmb_SlopeTemp.Location = New System.Drawing.Point(169, 19)
        Me.cmb_SlopeTemp.Name = "cmb_SlopeTemp"
        Me.cmb_SlopeTemp.Size = New System.Drawing.Size(56, 20)
        Me.cmb_SlopeTemp.TabIndex = 3
        '
        'Lab_SlopeTemp
        '
        Me.Lab_SlopeTemp.AutoEllipsis = True
        Me.Lab_SlopeTemp.Location = New System.Drawing.Point(106, 22)
        Me.Lab_SlopeTemp.Name = "Lab_SlopeTemp"
        Me.Lab_SlopeTemp.Size = New System.Drawing.Size(56, 17)
        Me.Lab_SlopeTemp.TabIndex = 2
        Me.Lab_SlopeTemp.Text = "勾配制御"
        Me.Lab_SlopeTemp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NUD_DataTemp
        '
        Me.NUD_DataTemp.DecimalPlaces = 1
        Me.NUD_DataTemp.Location = New System.Drawing.Point(8, 19)
        Me.NUD_DataTemp.Maximum = New Decimal(New Integer() {800, 0, 0, 0})
        Me.NUD_DataTemp.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NUD_DataTemp.Name = "NUD_DataTemp"
        Me.NUD_DataTemp.Size = New System.Drawing.Size(60, 19)
        Me.NUD_DataTemp.TabIndex = 0
        Me.NUD_DataTemp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_DataTemp.Value = New Decimal(New Integer() {99, 0, 0, 0})
        '
        'Lab_DataTemp
        '
        Me.Lab_DataTemp.AutoSize = True
        Me.Lab_DataTemp.Location = New System.Drawing.Point(74, 22)
        Me.Lab_DataTemp.Name = "Lab_DataTemp"
        Me.Lab_DataTemp.Size = New System.Drawing.Size(17, 12)
        Me.Lab_DataTemp.TabIndex = 1
        Me.Lab_DataTemp.Text = "℃"
        '
        'Lab_Min
        '
        Me.Lab_Min.AutoSize = True
        Me.Lab_Min.Location = New System.Drawing.Point(207, 243)
        Me.Lab_Min.Name = "Lab_Min"
        Me.Lab_Min.Size = New System.Drawing.Size(17, 12)
        Me.Lab_Min.TabIndex = 7
        Me.Lab_Min.Text = "分"
        '
        'Lab_Hour
        '
        Me.Lab_Hour.AutoSize = True
        Me.Lab_Hour.Location = New System.Drawing.Point(124, 243)
        Me.Lab_Hour.Name = "Lab_Hour"
        Me.Lab_Hour.Size = New System.Drawing.Size(29, 12)
        Me.Lab_Hour.TabIndex = 5
        Me.Lab_Hour.Text = "時間"
        '
        'Lab_Time
        '
        Me.Lab_Time.Location = New System.Drawing.Point(9, 243)
        Me.Lab_Time.Name = "Lab_Time"
        Me.Lab_Time.Size = New System.Drawing.Size(53, 12)
        Me.Lab_Time.TabIndex = 4
        Me.Lab_Time.Text = "処理時間"
        Me.Lab_Time.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NUD_Minute
        '
        Me.NUD_Minute.Location = New System.Drawing.Point(159, 240)
        Me.NUD_Minute.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.NUD_Minute.Name = "NUD_Minute"
        Me.NUD_Minute.Size = New System.Drawing.Size(42, 19)
        Me.NUD_Minute.TabIndex = 6
        Me.NUD_Minute.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Minute.Value = New Decimal(New Integer() {59, 0, 0, 0})
        '
        'NUD_Hour
        '
        Me.NUD_Hour.Location = New System.Drawing.Point(68, 240)
        Me.NUD_Hour.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.NUD_Hour.Name = "NUD_Hour"
        Me.NUD_Hour.Size = New System.Drawing.Size(50, 19)
        Me.NUD_Hour.TabIndex = 5
        Me.NUD_Hour.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Hour.Value = New Decimal(New Integer() {9999, 0, 0, 0})
        '
        'Lab_Sec
        '
        Me.Lab_Sec.AutoSize = True
        Me.Lab_Sec.Location = New System.Drawing.Point(278, 243)
        Me.Lab_Sec.Name = "Lab_Sec"
        Me.Lab_Sec.Size = New System.Drawing.Size(17, 12)
        Me.Lab_Sec.TabIndex = 9
        Me.Lab_Sec.Text = "秒"
        '
        'NUD_Sec
        '
        Me.NUD_Sec.Location = New System.Drawing.Point(230, 240)
        Me.NUD_Sec.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.NUD_Sec.Name = "NUD_Sec"
        Me.NUD_Sec.Size = New System.Drawing.Size(42, 19)
        Me.NUD_Sec.TabIndex = 8
        Me.NUD_Sec.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Sec.Value = New Decimal(New Integer() {59, 0, 0, 0})
        '
        'Grb_Press
        '
        Me.Grb_Press.Controls.Add(Me.chk_PressOff)
        Me.Grb_Press.Controls.Add(Me.cmb_SlopePress)
        Me.Grb_Press.Controls.Add(Me.Lab_SlopePress)
        Me.Grb_Press.Controls.Add(Me.NUD_DataPress)
        Me.Grb_Press.Controls.Add(Me.Lab_DataPress)
        Me.Grb_Press.Location = New System.Drawing.Point(8, 121)
        Me.Grb_Press.Name = "Grb_Press"
        Me.Grb_Press.Size = New System.Drawing.Size(327, 53)
        Me.Grb_Press.TabIndex = 2
        Me.Grb_Press.TabStop = False
        Me.Grb_Press.Text = "圧力"
        '
        'chk_PressOff
        '
        Me.chk_PressOff.AutoSize = True
        Me.chk_PressOff.Location = New System.Drawing.Point(232, 22)
        Me.chk_PressOff.Name = "chk_PressOff"
        Me.chk_PressOff.Size = New System.Drawing.Size(67, 16)
        Me.chk_PressOff.TabIndex = 4
        Me.chk_PressOff.Text = "湿度なし"
        Me.chk_PressOff.UseVisualStyleBackColor = True
        '
        'cmb_SlopePress
        '
        Me.cmb_SlopePress.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_SlopePress.FormattingEnabled = True
        Me.cmb_SlopePress.Location = New System.Drawing.Point(169, 19)
        Me.cmb_SlopePress.Name = "cmb_SlopePress"
        Me.cmb_SlopePress.Size = New System.Drawing.Size(56, 20)
        Me.cmb_SlopePress.TabIndex = 3
        '
        'Lab_SlopePress
        '
        Me.Lab_SlopePress.AutoEllipsis = True
        Me.Lab_SlopePress.Location = New System.Drawing.Point(106, 22)
        Me.Lab_SlopePress.Name = "Lab_SlopePress"
        Me.Lab_SlopePress.Size = New System.Drawing.Size(56, 17)
        Me.Lab_SlopePress.TabIndex = 2
        Me.Lab_SlopePress.Text = "勾配制御"
        Me.Lab_SlopePress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NUD_DataPress
        '
        Me.NUD_DataPress.DecimalPlaces = 1
        Me.NUD_DataPress.Location = New System.Drawing.Point(8, 19)
        Me.NUD_DataPress.Maximum = New Decimal(New Integer() {1013, 0, 0, 65536})
        Me.NUD_DataPress.Name = "NUD_DataPress"
        Me.NUD_DataPress.Size = New System.Drawing.Size(60, 19)
        Me.NUD_DataPress.TabIndex = 0
        Me.NUD_DataPress.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_DataPress.Value = New Decimal(New Integer() {99, 0, 0, 0})
        '
        'Lab_DataPress
        '
        Me.Lab_DataPress.AutoSize = True
        Me.Lab_DataPress.Location = New System.Drawing.Point(74, 22)
        Me.Lab_DataPress.Name = "Lab_DataPress"
        Me.Lab_DataPress.Size = New System.Drawing.Size(24, 12)
        Me.Lab_DataPress.TabIndex = 1
        Me.Lab_DataPress.Text = "kPa"
        '
        'Grb_WallTemp
        '
        Me.Grb_WallTemp.Controls.Add(Me.chk_WallTempOff)
        Me.Grb_WallTemp.Controls.Add(Me.cmb_SlopeWallTemp)
        Me.Grb_WallTemp.Controls.Add(Me.Lab_SlopeWallTemp)
        Me.Grb_WallTemp.Controls.Add(Me.NUD_DataWallTemp)
        Me.Grb_WallTemp.Controls.Add(Me.Lab_DataWallTemp)
        Me.Grb_WallTemp.Location = New System.Drawing.Point(8, 180)
        Me.Grb_WallTemp.Name = "Grb_WallTemp"
        Me.Grb_WallTemp.Size = New System.Drawing.Size(327, 53)
        Me.Grb_WallTemp.TabIndex = 3
        Me.Grb_WallTemp.TabStop = False
        Me.Grb_WallTemp.Text = "壁面温度"
        '
        'chk_WallTempOff
        '
        Me.chk_WallTempOff.AutoSize = True
        Me.chk_WallTempOff.Location = New System.Drawing.Point(232, 22)
        Me.chk_WallTempOff.Name = "chk_WallTempOff"
        Me.chk_WallTempOff.Size = New System.Drawing.Size(94, 16)
        Me.chk_WallTempOff.TabIndex = 4
        Me.chk_WallTempOff.Text = "壁面温度OFF"
        Me.chk_WallTempOff.UseVisualStyleBackColor = True
        '
        'cmb_SlopeWallTemp
        '
        Me.cmb_SlopeWallTemp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_SlopeWallTemp.FormattingEnabled = True
        Me.cmb_SlopeWallTemp.Location = New System.Drawing.Point(169, 19)
        Me.cmb_SlopeWallTemp.Name = "cmb_SlopeWallTemp"
        Me.cmb_SlopeWallTemp.Size = New System.Drawing.Size(56, 20)
        Me.cmb_SlopeWallTemp.TabIndex = 3
        '
        'Lab_SlopeWallTemp
        '
        Me.Lab_SlopeWallTemp.AutoEllipsis = True
        Me.Lab_SlopeWallTemp.Location = New System.Drawing.Point(106, 22)
        Me.Lab_SlopeWallTemp.Name = "Lab_SlopeWallTemp"
        Me.Lab_SlopeWallTemp.Size = New System.Drawing.Size(56, 17)
        Me.Lab_SlopeWallTemp.TabIndex = 2
        Me.Lab_SlopeWallTemp.Text = "勾配制御"
        Me.Lab_SlopeWallTemp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NUD_DataWallTemp
        '
        Me.NUD_DataWallTemp.DecimalPlaces = 1
        Me.NUD_DataWallTemp.Location = New System.Drawing.Point(8, 19)
        Me.NUD_DataWallTemp.Maximum = New Decimal(New Integer() {800, 0, 0, 0})
        Me.NUD_DataWallTemp.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NUD_DataWallTemp.Name = "NUD_DataWallTemp"
        Me.NUD_DataWallTemp.Size = New System.Drawing.Size(60, 19)
        Me.NUD_DataWallTemp.TabIndex = 0
        Me.NUD_DataWallTemp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_DataWallTemp.Value = New Decimal(New Integer() {99, 0, 0, 0})
        '
        'Lab_DataWallTemp
        '
        Me.Lab_DataWallTemp.AutoSize = True
        Me.Lab_DataWallTemp.Location = New System.Drawing.Point(74, 22)
        Me.Lab_DataWallTemp.Name = "Lab_DataWallTemp"
        Me.Lab_DataWallTemp.Size = New System.Drawing.Size(17, 12)
        Me.Lab_DataWallTemp.TabIndex = 1
        Me.Lab_DataWallTemp.Text = "℃"
        '
        'frmPgmGraphDataCustom
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(374, 302)
        Me.Controls.Add(Me.Grb_WallTemp)
        Me.Controls.Add(Me.Grb_Press)
        Me.Controls.Add(Me.Lab_Sec)
        Me.Controls.Add(Me.NUD_Sec)
        Me.Controls.Add(Me.Grb_Humi)
        Me.Controls.Add(Me.Grb_Temp)
        Me.Controls.Add(Me.Lab_Min)
        Me.Controls.Add(Me.Lab_Hour)
        Me.Controls.Add(Me.Lab_Time)
        Me.Controls.Add(Me.NUD_Minute)
        Me.Controls.Add(Me.NUD_Hour)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPgmGraphDataCustom"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Grb_Humi.ResumeLayout(False)
        Me.Grb_Humi.PerformLayout()
        CType(Me.NUD_DataHumi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Grb_Temp.ResumeLayout(False)
        Me.Grb_Temp.PerformLayout()
        CType(Me.NUD_DataTemp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Minute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Hour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Sec, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Grb_Press.ResumeLayout(False)
        Me.Grb_Press.PerformLayout()
        CType(Me.NUD_DataPress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Grb_WallTemp.ResumeLayout(False)
        Me.Grb_WallTemp.PerformLayout()
        CType(Me.NUD_DataWallTemp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Grb_Humi As System.Windows.Forms.GroupBox
    Friend WithEvents chk_HumiOff As System.Windows.Forms.CheckBox
    Friend WithEvents cmb_SlopeHumi As System.Windows.Forms.ComboBox
    Friend WithEvents Lab_SlopeHumi As System.Windows.Forms.Label
    Friend WithEvents NUD_DataHumi As System.Windows.Forms.NumericUpDown
    Friend WithEvents Lab_DataHumi As System.Windows.Forms.Label
    Friend WithEvents Grb_Temp As System.Windows.Forms.GroupBox
    Friend WithEvents cmb_SlopeTemp As System.Windows.Forms.ComboBox
    Friend WithEvents Lab_SlopeTemp As System.Windows.Forms.Label
    Friend WithEvents NUD_DataTemp As System.Windows.Forms.NumericUpDown
    Friend WithEvents Lab_DataTemp As System.Windows.Forms.Label
    Friend WithEvents Lab_Min As System.Windows.Forms.Label
    Friend WithEvents Lab_Hour As System.Windows.Forms.Label
    Friend WithEvents Lab_Time As System.Windows.Forms.Label
    Friend WithEvents NUD_Minute As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_Hour As System.Windows.Forms.NumericUpDown
    Friend WithEvents Lab_Sec As System.Windows.Forms.Label
    Friend WithEvents NUD_Sec As System.Windows.Forms.NumericUpDown
    Friend WithEvents chk_TempOff As System.Windows.Forms.CheckBox
    Friend WithEvents Grb_Press As System.Windows.Forms.GroupBox
    Friend WithEvents chk_PressOff As System.Windows.Forms.CheckBox
    Friend WithEvents cmb_SlopePress As System.Windows.Forms.ComboBox
    Friend WithEvents Lab_SlopePress As System.Windows.Forms.Label
    Friend WithEvents NUD_DataPress As System.Windows.Forms.NumericUpDown
    Friend WithEvents Lab_DataPress As System.Windows.Forms.Label
    Friend WithEvents Grb_WallTemp As System.Windows.Forms.GroupBox
    Friend WithEvents chk_WallTempOff As System.Windows.Forms.CheckBox
    Friend WithEvents cmb_SlopeWallTemp As System.Windows.Forms.ComboBox
    Friend WithEvents Lab_SlopeWallTemp As System.Windows.Forms.Label
    Friend WithEvents NUD_DataWallTemp As System.Windows.Forms.NumericUpDown
    Friend WithEvents Lab_DataWallTemp As System.Windows.Forms.Label

End Class
End Namespace
