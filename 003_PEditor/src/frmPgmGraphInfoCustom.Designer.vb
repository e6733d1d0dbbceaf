Namespace EditCustom
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPgmGraphInfoCustom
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
        Me.GrB_TS = New System.Windows.Forms.GroupBox()
        Me.Lab_OFF = New System.Windows.Forms.Label()
        Me.Lab_ON = New System.Windows.Forms.Label()
        Me.Lab_Nasi = New System.Windows.Forms.Label()
        Me.Lab_Soak = New System.Windows.Forms.Label()
        Me.cmb_Soak = New System.Windows.Forms.ComboBox()
        Me.Lab_DevMax = New System.Windows.Forms.Label()
        Me.NUD_DevMax = New System.Windows.Forms.NumericUpDown()
        Me.cmb_Sample = New System.Windows.Forms.ComboBox()
        Me.Lab_Sample = New System.Windows.Forms.Label()
        Me.NUD_DevMin = New System.Windows.Forms.NumericUpDown()
        Me.Lab_DevMin = New System.Windows.Forms.Label()
        Me.cmb_Wind = New System.Windows.Forms.ComboBox()
        Me.Lab_Wind = New System.Windows.Forms.Label()
        Me.cmb_Pause = New System.Windows.Forms.ComboBox()
        Me.Lab_Pause = New System.Windows.Forms.Label()
        Me.grb_Ref = New System.Windows.Forms.GroupBox()
        Me.grb_RefManu = New System.Windows.Forms.GroupBox()
        Me.Lab_Ref4 = New System.Windows.Forms.Label()
        Me.cmb_Ref4 = New System.Windows.Forms.ComboBox()
        Me.Lab_Ref3 = New System.Windows.Forms.Label()
        Me.cmb_Ref3 = New System.Windows.Forms.ComboBox()
        Me.Lab_Ref2 = New System.Windows.Forms.Label()
        Me.cmb_Ref2 = New System.Windows.Forms.ComboBox()
        Me.Lab_Ref1 = New System.Windows.Forms.Label()
        Me.cmb_Ref1 = New System.Windows.Forms.ComboBox()
        Me.grb_RefSet = New System.Windows.Forms.GroupBox()
        Me.pnl_RefSet = New System.Windows.Forms.Panel()
        Me.opt_RefSet_Manu = New System.Windows.Forms.RadioButton()
        Me.opt_RefSet_Auto = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GrB_TS.SuspendLayout()
        CType(Me.NUD_DevMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_DevMin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grb_Ref.SuspendLayout()
        Me.grb_RefManu.SuspendLayout()
        Me.grb_RefSet.SuspendLayout()
        Me.pnl_RefSet.SuspendLayout()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(593, 255)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 25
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
        'GrB_TS
        '
        Me.GrB_TS.Controls.Add(Me.Lab_OFF)
        Me.GrB_TS.Controls.Add(Me.Lab_ON)
        Me.GrB_TS.Controls.Add(Me.Lab_Nasi)
        Me.GrB_TS.Location = New System.Drawing.Point(17, 138)
        Me.GrB_TS.Name = "GrB_TS"
        Me.GrB_TS.Size = New System.Drawing.Size(707, 106)
        Me.GrB_TS.TabIndex = 24
        Me.GrB_TS.TabStop = False
        Me.GrB_TS.Text = "タイムシグナル"
        '
        'Lab_OFF
        '
        Me.Lab_OFF.AutoSize = True
        Me.Lab_OFF.Location = New System.Drawing.Point(21, 59)
        Me.Lab_OFF.Name = "Lab_OFF"
        Me.Lab_OFF.Size = New System.Drawing.Size(27, 12)
        Me.Lab_OFF.TabIndex = 1
        Me.Lab_OFF.Text = "OFF"
        Me.Lab_OFF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lab_ON
        '
        Me.Lab_ON.AutoSize = True
        Me.Lab_ON.Location = New System.Drawing.Point(27, 38)
        Me.Lab_ON.Name = "Lab_ON"
        Me.Lab_ON.Size = New System.Drawing.Size(21, 12)
        Me.Lab_ON.TabIndex = 0
        Me.Lab_ON.Text = "ON"
        Me.Lab_ON.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lab_Nasi
        '
        Me.Lab_Nasi.Location = New System.Drawing.Point(6, 78)
        Me.Lab_Nasi.Name = "Lab_Nasi"
        Me.Lab_Nasi.Size = New System.Drawing.Size(42, 14)
        Me.Lab_Nasi.TabIndex = 2
        Me.Lab_Nasi.Text = "無し"
        Me.Lab_Nasi.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lab_Soak
        '
        Me.Lab_Soak.AutoEllipsis = True
        Me.Lab_Soak.Location = New System.Drawing.Point(429, 14)
        Me.Lab_Soak.Name = "Lab_Soak"
        Me.Lab_Soak.Size = New System.Drawing.Size(67, 14)
        Me.Lab_Soak.TabIndex = 8
        Me.Lab_Soak.Text = "さらし時間"
        Me.Lab_Soak.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmb_Soak
        '
        Me.cmb_Soak.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Soak.FormattingEnabled = True
        Me.cmb_Soak.Location = New System.Drawing.Point(500, 11)
        Me.cmb_Soak.Name = "cmb_Soak"
        Me.cmb_Soak.Size = New System.Drawing.Size(90, 20)
        Me.cmb_Soak.TabIndex = 9
        '
        'Lab_DevMax
        '
        Me.Lab_DevMax.Location = New System.Drawing.Point(148, 14)
        Me.Lab_DevMax.Name = "Lab_DevMax"
        Me.Lab_DevMax.Size = New System.Drawing.Size(67, 14)
        Me.Lab_DevMax.TabIndex = 2
        Me.Lab_DevMax.Text = "偏差最大"
        Me.Lab_DevMax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NUD_DevMax
        '
        Me.NUD_DevMax.DecimalPlaces = 1
        Me.NUD_DevMax.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.NUD_DevMax.Location = New System.Drawing.Point(221, 11)
        Me.NUD_DevMax.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.NUD_DevMax.Name = "NUD_DevMax"
        Me.NUD_DevMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NUD_DevMax.Size = New System.Drawing.Size(56, 19)
        Me.NUD_DevMax.TabIndex = 3
        Me.NUD_DevMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmb_Sample
        '
        Me.cmb_Sample.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Sample.FormattingEnabled = True
        Me.cmb_Sample.Location = New System.Drawing.Point(76, 11)
        Me.cmb_Sample.Name = "cmb_Sample"
        Me.cmb_Sample.Size = New System.Drawing.Size(70, 20)
        Me.cmb_Sample.TabIndex = 1
        '
        'Lab_Sample
        '
        Me.Lab_Sample.Location = New System.Drawing.Point(2, 14)
        Me.Lab_Sample.Name = "Lab_Sample"
        Me.Lab_Sample.Size = New System.Drawing.Size(67, 14)
        Me.Lab_Sample.TabIndex = 0
        Me.Lab_Sample.Text = "試料温度"
        Me.Lab_Sample.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NUD_DevMin
        '
        Me.NUD_DevMin.DecimalPlaces = 1
        Me.NUD_DevMin.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.NUD_DevMin.Location = New System.Drawing.Point(362, 11)
        Me.NUD_DevMin.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUD_DevMin.Minimum = New Decimal(New Integer() {50, 0, 0, -2147483648})
        Me.NUD_DevMin.Name = "NUD_DevMin"
        Me.NUD_DevMin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NUD_DevMin.Size = New System.Drawing.Size(56, 19)
        Me.NUD_DevMin.TabIndex = 5
        Me.NUD_DevMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Lab_DevMin
        '
        Me.Lab_DevMin.Location = New System.Drawing.Point(288, 14)
        Me.Lab_DevMin.Name = "Lab_DevMin"
        Me.Lab_DevMin.Size = New System.Drawing.Size(67, 14)
        Me.Lab_DevMin.TabIndex = 4
        Me.Lab_DevMin.Text = "偏差最小"
        Me.Lab_DevMin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmb_Wind
        '
        Me.cmb_Wind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Wind.FormattingEnabled = True
        Me.cmb_Wind.Location = New System.Drawing.Point(76, 43)
        Me.cmb_Wind.Name = "cmb_Wind"
        Me.cmb_Wind.Size = New System.Drawing.Size(70, 20)
        Me.cmb_Wind.TabIndex = 13
        '
        'Lab_Wind
        '
        Me.Lab_Wind.Location = New System.Drawing.Point(2, 46)
        Me.Lab_Wind.Name = "Lab_Wind"
        Me.Lab_Wind.Size = New System.Drawing.Size(67, 14)
        Me.Lab_Wind.TabIndex = 12
        Me.Lab_Wind.Text = "送風機"
        Me.Lab_Wind.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmb_Pause
        '
        Me.cmb_Pause.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Pause.FormattingEnabled = True
        Me.cmb_Pause.Location = New System.Drawing.Point(664, 11)
        Me.cmb_Pause.Name = "cmb_Pause"
        Me.cmb_Pause.Size = New System.Drawing.Size(70, 20)
        Me.cmb_Pause.TabIndex = 11
        '
        'Lab_Pause
        '
        Me.Lab_Pause.Location = New System.Drawing.Point(591, 14)
        Me.Lab_Pause.Name = "Lab_Pause"
        Me.Lab_Pause.Size = New System.Drawing.Size(67, 14)
        Me.Lab_Pause.TabIndex = 10
        Me.Lab_Pause.Text = "一時停止"
        Me.Lab_Pause.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grb_Ref
        '
        Me.grb_Ref.Controls.Add(Me.grb_RefManu)
        Me.grb_Ref.Controls.Add(Me.grb_RefSet)
        Me.grb_Ref.Location = New System.Drawing.Point(17, 70)
        Me.grb_Ref.Name = "grb_Ref"
        Me.grb_Ref.Size = New System.Drawing.Size(700, 62)
        Me.grb_Ref.TabIndex = 23
        Me.grb_Ref.TabStop = False
        Me.grb_Ref.Text = "冷凍機"
        '
        'grb_RefManu
        '
        Me.grb_RefManu.Controls.Add(Me.Lab_Ref4)
        Me.grb_RefManu.Controls.Add(Me.cmb_Ref4)
        Me.grb_RefManu.Controls.Add(Me.Lab_Ref3)
        Me.grb_RefManu.Controls.Add(Me.cmb_Ref3)
        Me.grb_RefManu.Controls.Add(Me.Lab_Ref2)
        Me.grb_RefManu.Controls.Add(Me.cmb_Ref2)
        Me.grb_RefManu.Controls.Add(Me.Lab_Ref1)
        Me.grb_RefManu.Controls.Add(Me.cmb_Ref1)
        Me.grb_RefManu.Location = New System.Drawing.Point(173, 16)
        Me.grb_RefManu.Name = "grb_RefManu"
        Me.grb_RefManu.Size = New System.Drawing.Size(514, 39)
        Me.grb_RefManu.TabIndex = 1
        Me.grb_RefManu.TabStop = False
        Me.grb_RefManu.Text = "手動設定"
        '
        'Lab_Ref4
        '
        Me.Lab_Ref4.Location = New System.Drawing.Point(382, 17)
        Me.Lab_Ref4.Name = "Lab_Ref4"
        Me.Lab_Ref4.Size = New System.Drawing.Size(50, 14)
        Me.Lab_Ref4.TabIndex = 6
        Me.Lab_Ref4.Text = "冷凍機4"
        Me.Lab_Ref4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmb_Ref4
        '
        Me.cmb_Ref4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Ref4.FormattingEnabled = True
        Me.cmb_Ref4.Location = New System.Drawing.Point(436, 15)
        Me.cmb_Ref4.Name = "cmb_Ref4"
        Me.cmb_Ref4.Size = New System.Drawing.Size(70, 20)
        Me.cmb_Ref4.TabIndex = 7
        '
        'Lab_Ref3
        '
        Me.Lab_Ref3.Location = New System.Drawing.Point(257, 17)
        Me.Lab_Ref3.Name = "Lab_Ref3"
        Me.Lab_Ref3.Size = New System.Drawing.Size(50, 14)
        Me.Lab_Ref3.TabIndex = 4
        Me.Lab_Ref3.Text = "冷凍機3"
        Me.Lab_Ref3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmb_Ref3
        '
        Me.cmb_Ref3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Ref3.FormattingEnabled = True
        Me.cmb_Ref3.Location = New System.Drawing.Point(311, 15)
        Me.cmb_Ref3.Name = "cmb_Ref3"
        Me.cmb_Ref3.Size = New System.Drawing.Size(70, 20)
        Me.cmb_Ref3.TabIndex = 5
        '
        'Lab_Ref2
        '
        Me.Lab_Ref2.Location = New System.Drawing.Point(132, 17)
        Me.Lab_Ref2.Name = "Lab_Ref2"
        Me.Lab_Ref2.Size = New System.Drawing.Size(50, 14)
        Me.Lab_Ref2.TabIndex = 2
        Me.Lab_Ref2.Text = "冷凍機2"
        Me.Lab_Ref2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmb_Ref2
        '
        Me.cmb_Ref2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Ref2.FormattingEnabled = True
        Me.cmb_Ref2.Location = New System.Drawing.Point(186, 15)
        Me.cmb_Ref2.Name = "cmb_Ref2"
        Me.cmb_Ref2.Size = New System.Drawing.Size(70, 20)
        Me.cmb_Ref2.TabIndex = 3
        '
        'Lab_Ref1
        '
        Me.Lab_Ref1.Location = New System.Drawing.Point(7, 17)
        Me.Lab_Ref1.Name = "Lab_Ref1"
        Me.Lab_Ref1.Size = New System.Drawing.Size(50, 14)
        Me.Lab_Ref1.TabIndex = 0
        Me.Lab_Ref1.Text = "冷凍機1"
        Me.Lab_Ref1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmb_Ref1
        '
        Me.cmb_Ref1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Ref1.FormattingEnabled = True
        Me.cmb_Ref1.Location = New System.Drawing.Point(61, 15)
        Me.cmb_Ref1.Name = "cmb_Ref1"
        Me.cmb_Ref1.Size = New System.Drawing.Size(70, 20)
        Me.cmb_Ref1.TabIndex = 1
        '
        'grb_RefSet
        '
        Me.grb_RefSet.Controls.Add(Me.pnl_RefSet)
        Me.grb_RefSet.Location = New System.Drawing.Point(14, 17)
        Me.grb_RefSet.Name = "grb_RefSet"
        Me.grb_RefSet.Size = New System.Drawing.Size(149, 39)
        Me.grb_RefSet.TabIndex = 0
        Me.grb_RefSet.TabStop = False
        Me.grb_RefSet.Text = "冷凍設定"
        '
        'pnl_RefSet
        '
        Me.pnl_RefSet.Controls.Add(Me.opt_RefSet_Manu)
        Me.pnl_RefSet.Controls.Add(Me.opt_RefSet_Auto)
        Me.pnl_RefSet.Location = New System.Drawing.Point(6, 13)
        Me.pnl_RefSet.Name = "pnl_RefSet"
        Me.pnl_RefSet.Size = New System.Drawing.Size(137, 23)
        Me.pnl_RefSet.TabIndex = 0
        '
        'opt_RefSet_Manu
        '
        Me.opt_RefSet_Manu.Location = New System.Drawing.Point(64, 2)
        Me.opt_RefSet_Manu.Name = "opt_RefSet_Manu"
        Me.opt_RefSet_Manu.Size = New System.Drawing.Size(70, 19)
        Me.opt_RefSet_Manu.TabIndex = 1
        Me.opt_RefSet_Manu.TabStop = True
        Me.opt_RefSet_Manu.Tag = "0"
        Me.opt_RefSet_Manu.Text = "手動"
        Me.opt_RefSet_Manu.UseVisualStyleBackColor = True
        '
        'opt_RefSet_Auto
        '
        Me.opt_RefSet_Auto.Location = New System.Drawing.Point(2, 2)
        Me.opt_RefSet_Auto.Name = "opt_RefSet_Auto"
        Me.opt_RefSet_Auto.Size = New System.Drawing.Size(58, 19)
        Me.opt_RefSet_Auto.TabIndex = 0
        Me.opt_RefSet_Auto.TabStop = True
        Me.opt_RefSet_Auto.Tag = "0"
        Me.opt_RefSet_Auto.Text = "自動"
        Me.opt_RefSet_Auto.UseVisualStyleBackColor = True
        '
        'frmPgmGraphInfoCustom
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(744, 289)
        Me.Controls.Add(Me.grb_Ref)
        Me.Controls.Add(Me.cmb_Pause)
        Me.Controls.Add(Me.Lab_Pause)
        Me.Controls.Add(Me.cmb_Wind)
        Me.Controls.Add(Me.Lab_Wind)
        Me.Controls.Add(Me.cmb_Sample)
        Me.Controls.Add(Me.Lab_Sample)
        Me.Controls.Add(Me.Lab_DevMin)
        Me.Controls.Add(Me.Lab_DevMax)
        Me.Controls.Add(Me.NUD_DevMin)
        Me.Controls.Add(Me.NUD_DevMax)
        Me.Controls.Add(Me.cmb_Soak)
        Me.Controls.Add(Me.Lab_Soak)
        Me.Controls.Add(Me.GrB_TS)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPgmGraphInfoCustom"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Dialog1"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GrB_TS.ResumeLayout(False)
        Me.GrB_TS.PerformLayout()
        CType(Me.NUD_DevMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_DevMin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grb_Ref.ResumeLayout(False)
        Me.grb_RefManu.ResumeLayout(False)
        Me.grb_RefSet.ResumeLayout(False)
        Me.pnl_RefSet.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents GrB_TS As System.Windows.Forms.GroupBox
    Friend WithEvents Lab_OFF As System.Windows.Forms.Label
    Friend WithEvents Lab_ON As System.Windows.Forms.Label
    Friend WithEvents Lab_Nasi As System.Windows.Forms.Label
    Friend WithEvents Lab_Soak As System.Windows.Forms.Label
    Friend WithEvents cmb_Soak As System.Windows.Forms.ComboBox
    Friend WithEvents Lab_DevMax As System.Windows.Forms.Label
    Friend WithEvents NUD_DevMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmb_Sample As System.Windows.Forms.ComboBox
    Friend WithEvents Lab_Sample As System.Windows.Forms.Label
    Friend WithEvents NUD_DevMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents Lab_DevMin As System.Windows.Forms.Label
    Friend WithEvents cmb_Wind As System.Windows.Forms.ComboBox
    Friend WithEvents Lab_Wind As System.Windows.Forms.Label
    Friend WithEvents cmb_Pause As System.Windows.Forms.ComboBox
    Friend WithEvents Lab_Pause As System.Windows.Forms.Label
    Friend WithEvents grb_Ref As System.Windows.Forms.GroupBox
    Friend WithEvents grb_RefManu As System.Windows.Forms.GroupBox
    Friend WithEvents Lab_Ref4 As System.Windows.Forms.Label
    Friend WithEvents cmb_Ref4 As System.Windows.Forms.ComboBox
    Friend WithEvents Lab_Ref3 As System.Windows.Forms.Label
    Friend WithEvents cmb_Ref3 As System.Windows.Forms.ComboBox
    Friend WithEvents Lab_Ref2 As System.Windows.Forms.Label
    Friend WithEvents cmb_Ref2 As System.Windows.Forms.ComboBox
    Friend WithEvents Lab_Ref1 As System.Windows.Forms.Label
    Friend WithEvents cmb_Ref1 As System.Windows.Forms.ComboBox
    Friend WithEvents grb_RefSet As System.Windows.Forms.GroupBox
    Friend WithEvents pnl_RefSet As System.Windows.Forms.Panel
    Friend WithEvents opt_RefSet_Manu As System.Windows.Forms.RadioButton
    Friend WithEvents opt_RefSet_Auto As System.Windows.Forms.RadioButton

End Class
End Namespace
