Namespace EditTri
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPgmGraphDataTri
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.Grb_Humi = New System.Windows.Forms.GroupBox
        Me.chk_HumiOff = New System.Windows.Forms.CheckBox
        Me.cmb_SlopeHumi = New System.Windows.Forms.ComboBox
        Me.Lab_SlopeHumi = New System.Windows.Forms.Label
        Me.NUD_DataHumi = New System.Windows.Forms.NumericUpDown
        Me.Lab_DataHumi = New System.Windows.Forms.Label
        Me.Grb_Temp = New System.Windows.Forms.GroupBox
        Me.RateUpDownDummy = New System.Windows.Forms.TextBox
        Me.Lab_DataTemp2 = New System.Windows.Forms.Label
        Me.Rate = New System.Windows.Forms.Label
        Me.RateUpDown = New System.Windows.Forms.NumericUpDown
        Me.cmb_SlopeTemp = New System.Windows.Forms.ComboBox
        Me.Lab_SlopeTemp = New System.Windows.Forms.Label
        Me.NUD_DataTemp = New System.Windows.Forms.NumericUpDown
        Me.Lab_DataTemp = New System.Windows.Forms.Label
        Me.Lab_Min = New System.Windows.Forms.Label
        Me.Lab_Hour = New System.Windows.Forms.Label
        Me.Lab_Time = New System.Windows.Forms.Label
        Me.NUD_Minute = New System.Windows.Forms.NumericUpDown
        Me.NUD_Hour = New System.Windows.Forms.NumericUpDown
        Me.Lab_Sec = New System.Windows.Forms.Label
        Me.NUD_Sec = New System.Windows.Forms.NumericUpDown
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Grb_Humi.SuspendLayout()
        CType(Me.NUD_DataHumi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Grb_Temp.SuspendLayout()
        CType(Me.RateUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_DataTemp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Minute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Hour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Sec, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(185, 198)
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
        Me.Grb_Humi.Location = New System.Drawing.Point(8, 94)
        Me.Grb_Humi.Name = "Grb_Humi"
        Me.Grb_Humi.Size = New System.Drawing.Size(320, 53)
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
        Me.Grb_Temp.Controls.Add(Me.RateUpDownDummy)
        Me.Grb_Temp.Controls.Add(Me.Lab_DataTemp2)
        Me.Grb_Temp.Controls.Add(Me.Rate)
        Me.Grb_Temp.Controls.Add(Me.RateUpDown)
        Me.Grb_Temp.Controls.Add(Me.cmb_SlopeTemp)
        Me.Grb_Temp.Controls.Add(Me.Lab_SlopeTemp)
        Me.Grb_Temp.Controls.Add(Me.NUD_DataTemp)
        Me.Grb_Temp.Controls.Add(Me.Lab_DataTemp)
        Me.Grb_Temp.Location = New System.Drawing.Point(8, 3)
        Me.Grb_Temp.Name = "Grb_Temp"
        Me.Grb_Temp.Size = New System.Drawing.Size(320, 85)
        Me.Grb_Temp.TabIndex = 0
        Me.Grb_Temp.TabStop = False
        Me.Grb_Temp.Text = "温度"
        '
        'RateUpDownDummy
        '
        Me.RateUpDownDummy.Enabled = False
        Me.RateUpDownDummy.Location = New System.Drawing.Point(169, 52)
        Me.RateUpDownDummy.Name = "RateUpDownDummy"
        Me.RateUpDownDummy.Size = New System.Drawing.Size(74, 19)
        Me.RateUpDownDummy.TabIndex = 7
        '
        'Lab_DataTemp2
        '
        Me.Lab_DataTemp2.AutoSize = True
        Me.Lab_DataTemp2.Location = New System.Drawing.Point(251, 59)
        Me.Lab_DataTemp2.Name = "Lab_DataTemp2"
        Me.Lab_DataTemp2.Size = New System.Drawing.Size(17, 12)
        Me.Lab_DataTemp2.TabIndex = 6
        Me.Lab_DataTemp2.Text = "℃"
        '
        'Rate
        '
        Me.Rate.AutoSize = True
        Me.Rate.Location = New System.Drawing.Point(117, 54)
        Me.Rate.Name = "Rate"
        Me.Rate.Size = New System.Drawing.Size(41, 12)
        Me.Rate.TabIndex = 5
        Me.Rate.Text = "変化率"
        '
        'RateUpDown
        '
        Me.RateUpDown.DecimalPlaces = 1
        Me.RateUpDown.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.RateUpDown.Location = New System.Drawing.Point(169, 52)
        Me.RateUpDown.Maximum = New Decimal(New Integer() {300, 0, 0, 65536})
        Me.RateUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.RateUpDown.Name = "RateUpDown"
        Me.RateUpDown.Size = New System.Drawing.Size(74, 19)
        Me.RateUpDown.TabIndex = 3
        Me.RateUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.RateUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cmb_SlopeTemp
        '
        Me.cmb_SlopeTemp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_SlopeTemp.FormattingEnabled = True
        Me.cmb_SlopeTemp.Location = New System.Drawing.Point(169, 19)
        Me.cmb_SlopeTemp.Name = "cmb_SlopeTemp"
        Me.cmb_SlopeTemp.Size = New System.Drawing.Size(96, 20)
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
        Me.Lab_Min.Location = New System.Drawing.Point(208, 169)
        Me.Lab_Min.Name = "Lab_Min"
        Me.Lab_Min.Size = New System.Drawing.Size(17, 12)
        Me.Lab_Min.TabIndex = 7
        Me.Lab_Min.Text = "分"
        '
        'Lab_Hour
        '
        Me.Lab_Hour.AutoSize = True
        Me.Lab_Hour.Location = New System.Drawing.Point(125, 169)
        Me.Lab_Hour.Name = "Lab_Hour"
        Me.Lab_Hour.Size = New System.Drawing.Size(29, 12)
        Me.Lab_Hour.TabIndex = 5
        Me.Lab_Hour.Text = "時間"
        '
        'Lab_Time
        '
        Me.Lab_Time.Location = New System.Drawing.Point(12, 169)
        Me.Lab_Time.Name = "Lab_Time"
        Me.Lab_Time.Size = New System.Drawing.Size(53, 12)
        Me.Lab_Time.TabIndex = 3
        Me.Lab_Time.Text = "処理時間"
        Me.Lab_Time.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NUD_Minute
        '
        Me.NUD_Minute.Location = New System.Drawing.Point(160, 162)
        Me.NUD_Minute.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.NUD_Minute.Name = "NUD_Minute"
        Me.NUD_Minute.Size = New System.Drawing.Size(42, 19)
        Me.NUD_Minute.TabIndex = 6
        Me.NUD_Minute.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Minute.Value = New Decimal(New Integer() {59, 0, 0, 0})
        '
        'NUD_Hour
        '
        Me.NUD_Hour.Location = New System.Drawing.Point(69, 162)
        Me.NUD_Hour.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.NUD_Hour.Name = "NUD_Hour"
        Me.NUD_Hour.Size = New System.Drawing.Size(50, 19)
        Me.NUD_Hour.TabIndex = 4
        Me.NUD_Hour.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Hour.Value = New Decimal(New Integer() {9999, 0, 0, 0})
        '
        'Lab_Sec
        '
        Me.Lab_Sec.AutoSize = True
        Me.Lab_Sec.Location = New System.Drawing.Point(279, 169)
        Me.Lab_Sec.Name = "Lab_Sec"
        Me.Lab_Sec.Size = New System.Drawing.Size(17, 12)
        Me.Lab_Sec.TabIndex = 9
        Me.Lab_Sec.Text = "秒"
        '
        'NUD_Sec
        '
        Me.NUD_Sec.Location = New System.Drawing.Point(231, 162)
        Me.NUD_Sec.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.NUD_Sec.Name = "NUD_Sec"
        Me.NUD_Sec.Size = New System.Drawing.Size(42, 19)
        Me.NUD_Sec.TabIndex = 8
        Me.NUD_Sec.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Sec.Value = New Decimal(New Integer() {59, 0, 0, 0})
        '
        'frmPgmGraphDataTri
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(343, 228)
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
        Me.Name = "frmPgmGraphDataTri"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Grb_Humi.ResumeLayout(False)
        Me.Grb_Humi.PerformLayout()
        CType(Me.NUD_DataHumi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Grb_Temp.ResumeLayout(False)
        Me.Grb_Temp.PerformLayout()
        CType(Me.RateUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_DataTemp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Minute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Hour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Sec, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents Lab_DataTemp2 As System.Windows.Forms.Label
    Friend WithEvents Rate As System.Windows.Forms.Label
    Friend WithEvents RateUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents RateUpDownDummy As System.Windows.Forms.TextBox

End Class
End Namespace
