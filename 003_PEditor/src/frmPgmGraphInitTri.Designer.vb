Namespace EditTri
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPgmGraphInitTri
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.NUD_PressMin = New System.Windows.Forms.NumericUpDown()
        Me.Lab_Press_Kara = New System.Windows.Forms.Label()
        Me.NUD_PressMax = New System.Windows.Forms.NumericUpDown()
        Me.Lab_Press_AX = New System.Windows.Forms.Label()
        Me.NUD_HumiMin = New System.Windows.Forms.NumericUpDown()
        Me.Lab_Humi_Kara = New System.Windows.Forms.Label()
        Me.NUD_HumiMax = New System.Windows.Forms.NumericUpDown()
        Me.Lab_Humi_AX = New System.Windows.Forms.Label()
        Me.cmb_dspTime = New System.Windows.Forms.ComboBox()
        Me.NUD_TimeH = New System.Windows.Forms.NumericUpDown()
        Me.Lab_dspTime = New System.Windows.Forms.Label()
        Me.NUD_TempMin = New System.Windows.Forms.NumericUpDown()
        Me.Lab_Ondo_Kara = New System.Windows.Forms.Label()
        Me.NUD_TempMax = New System.Windows.Forms.NumericUpDown()
        Me.Lab_Temp_AX = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cmb_GridPress = New System.Windows.Forms.ComboBox()
        Me.Lab_PressGrid_T = New System.Windows.Forms.Label()
        Me.Lab_PressGrid = New System.Windows.Forms.Label()
        Me.cmb_gridTime = New System.Windows.Forms.ComboBox()
        Me.Lab_TimeGrid_T = New System.Windows.Forms.Label()
        Me.Lab_HumiGrid_T = New System.Windows.Forms.Label()
        Me.NUD_HumiGrid = New System.Windows.Forms.NumericUpDown()
        Me.Lab_TimeGrid = New System.Windows.Forms.Label()
        Me.Lab_HumiGrid = New System.Windows.Forms.Label()
        Me.Lab_TempGrid_T = New System.Windows.Forms.Label()
        Me.NUD_TempGrid = New System.Windows.Forms.NumericUpDown()
        Me.Lab_TempGrid = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.NUD_PressMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_PressMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_HumiMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_HumiMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_TimeH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_TempMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_TempMax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.NUD_HumiGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_TempGrid, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(167, 262)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 2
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.NUD_PressMin)
        Me.GroupBox1.Controls.Add(Me.Lab_Press_Kara)
        Me.GroupBox1.Controls.Add(Me.NUD_PressMax)
        Me.GroupBox1.Controls.Add(Me.Lab_Press_AX)
        Me.GroupBox1.Controls.Add(Me.NUD_HumiMin)
        Me.GroupBox1.Controls.Add(Me.Lab_Humi_Kara)
        Me.GroupBox1.Controls.Add(Me.NUD_HumiMax)
        Me.GroupBox1.Controls.Add(Me.Lab_Humi_AX)
        Me.GroupBox1.Controls.Add(Me.cmb_dspTime)
        Me.GroupBox1.Controls.Add(Me.NUD_TimeH)
        Me.GroupBox1.Controls.Add(Me.Lab_dspTime)
        Me.GroupBox1.Controls.Add(Me.NUD_TempMin)
        Me.GroupBox1.Controls.Add(Me.Lab_Ondo_Kara)
        Me.GroupBox1.Controls.Add(Me.NUD_TempMax)
        Me.GroupBox1.Controls.Add(Me.Lab_Temp_AX)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(301, 116)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "範囲設定"
        '
        'NUD_PressMin
        '
        Me.NUD_PressMin.Location = New System.Drawing.Point(149, 66)
        Me.NUD_PressMin.Maximum = New Decimal(New Integer() {2026, 0, 0, 0})
        Me.NUD_PressMin.Minimum = New Decimal(New Integer() {10, 0, 0, -2147483648})
        Me.NUD_PressMin.Name = "NUD_PressMin"
        Me.NUD_PressMin.Size = New System.Drawing.Size(52, 19)
        Me.NUD_PressMin.TabIndex = 9
        Me.NUD_PressMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Lab_Press_Kara
        '
        Me.Lab_Press_Kara.AutoSize = True
        Me.Lab_Press_Kara.Location = New System.Drawing.Point(204, 69)
        Me.Lab_Press_Kara.Name = "Lab_Press_Kara"
        Me.Lab_Press_Kara.Size = New System.Drawing.Size(17, 12)
        Me.Lab_Press_Kara.TabIndex = 10
        Me.Lab_Press_Kara.Text = "～"
        '
        'NUD_PressMax
        '
        Me.NUD_PressMax.Location = New System.Drawing.Point(224, 66)
        Me.NUD_PressMax.Maximum = New Decimal(New Integer() {1013, 0, 0, 65536})
        Me.NUD_PressMax.Name = "NUD_PressMax"
        Me.NUD_PressMax.Size = New System.Drawing.Size(52, 19)
        Me.NUD_PressMax.TabIndex = 11
        Me.NUD_PressMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_PressMax.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Lab_Press_AX
        '
        Me.Lab_Press_AX.AutoEllipsis = True
        Me.Lab_Press_AX.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Lab_Press_AX.Location = New System.Drawing.Point(13, 69)
        Me.Lab_Press_AX.Name = "Lab_Press_AX"
        Me.Lab_Press_AX.Size = New System.Drawing.Size(129, 15)
        Me.Lab_Press_AX.TabIndex = 8
        Me.Lab_Press_AX.Text = "圧力範囲"
        Me.Lab_Press_AX.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NUD_HumiMin
        '
        Me.NUD_HumiMin.Location = New System.Drawing.Point(149, 41)
        Me.NUD_HumiMin.Minimum = New Decimal(New Integer() {10, 0, 0, -2147483648})
        Me.NUD_HumiMin.Name = "NUD_HumiMin"
        Me.NUD_HumiMin.Size = New System.Drawing.Size(52, 19)
        Me.NUD_HumiMin.TabIndex = 5
        Me.NUD_HumiMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Lab_Humi_Kara
        '
        Me.Lab_Humi_Kara.AutoSize = True
        Me.Lab_Humi_Kara.Location = New System.Drawing.Point(204, 44)
        Me.Lab_Humi_Kara.Name = "Lab_Humi_Kara"
        Me.Lab_Humi_Kara.Size = New System.Drawing.Size(17, 12)
        Me.Lab_Humi_Kara.TabIndex = 6
        Me.Lab_Humi_Kara.Text = "～"
        '
        'NUD_HumiMax
        '
        Me.NUD_HumiMax.Location = New System.Drawing.Point(224, 41)
        Me.NUD_HumiMax.Maximum = New Decimal(New Integer() {110, 0, 0, 0})
        Me.NUD_HumiMax.Name = "NUD_HumiMax"
        Me.NUD_HumiMax.Size = New System.Drawing.Size(52, 19)
        Me.NUD_HumiMax.TabIndex = 7
        Me.NUD_HumiMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Lab_Humi_AX
        '
        Me.Lab_Humi_AX.AutoEllipsis = True
        Me.Lab_Humi_AX.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Lab_Humi_AX.Location = New System.Drawing.Point(13, 44)
        Me.Lab_Humi_AX.Name = "Lab_Humi_AX"
        Me.Lab_Humi_AX.Size = New System.Drawing.Size(129, 15)
        Me.Lab_Humi_AX.TabIndex = 4
        Me.Lab_Humi_AX.Text = "温度範囲"
        Me.Lab_Humi_AX.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmb_dspTime
        '
        Me.cmb_dspTime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_dspTime.FormattingEnabled = True
        Me.cmb_dspTime.Location = New System.Drawing.Point(206, 89)
        Me.cmb_dspTime.Name = "cmb_dspTime"
        Me.cmb_dspTime.Size = New System.Drawing.Size(51, 20)
        Me.cmb_dspTime.TabIndex = 14
        '
        'NUD_TimeH
        '
        Me.NUD_TimeH.Location = New System.Drawing.Point(149, 90)
        Me.NUD_TimeH.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NUD_TimeH.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_TimeH.Name = "NUD_TimeH"
        Me.NUD_TimeH.Size = New System.Drawing.Size(52, 19)
        Me.NUD_TimeH.TabIndex = 13
        Me.NUD_TimeH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_TimeH.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Lab_dspTime
        '
        Me.Lab_dspTime.AutoEllipsis = True
        Me.Lab_dspTime.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Lab_dspTime.Location = New System.Drawing.Point(13, 91)
        Me.Lab_dspTime.Name = "Lab_dspTime"
        Me.Lab_dspTime.Size = New System.Drawing.Size(129, 15)
        Me.Lab_dspTime.TabIndex = 12
        Me.Lab_dspTime.Text = "表示時間"
        Me.Lab_dspTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NUD_TempMin
        '
        Me.NUD_TempMin.Location = New System.Drawing.Point(149, 16)
        Me.NUD_TempMin.Maximum = New Decimal(New Integer() {800, 0, 0, 0})
        Me.NUD_TempMin.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NUD_TempMin.Name = "NUD_TempMin"
        Me.NUD_TempMin.Size = New System.Drawing.Size(52, 19)
        Me.NUD_TempMin.TabIndex = 1
        Me.NUD_TempMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Lab_Ondo_Kara
        '
        Me.Lab_Ondo_Kara.AutoSize = True
        Me.Lab_Ondo_Kara.Location = New System.Drawing.Point(204, 18)
        Me.Lab_Ondo_Kara.Name = "Lab_Ondo_Kara"
        Me.Lab_Ondo_Kara.Size = New System.Drawing.Size(17, 12)
        Me.Lab_Ondo_Kara.TabIndex = 2
        Me.Lab_Ondo_Kara.Text = "～"
        '
        'NUD_TempMax
        '
        Me.NUD_TempMax.Location = New System.Drawing.Point(224, 16)
        Me.NUD_TempMax.Maximum = New Decimal(New Integer() {800, 0, 0, 0})
        Me.NUD_TempMax.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NUD_TempMax.Name = "NUD_TempMax"
        Me.NUD_TempMax.Size = New System.Drawing.Size(52, 19)
        Me.NUD_TempMax.TabIndex = 3
        Me.NUD_TempMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_TempMax.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'Lab_Temp_AX
        '
        Me.Lab_Temp_AX.AutoEllipsis = True
        Me.Lab_Temp_AX.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Lab_Temp_AX.Location = New System.Drawing.Point(11, 19)
        Me.Lab_Temp_AX.Name = "Lab_Temp_AX"
        Me.Lab_Temp_AX.Size = New System.Drawing.Size(131, 15)
        Me.Lab_Temp_AX.TabIndex = 0
        Me.Lab_Temp_AX.Text = "温度範囲"
        Me.Lab_Temp_AX.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmb_GridPress)
        Me.GroupBox2.Controls.Add(Me.Lab_PressGrid_T)
        Me.GroupBox2.Controls.Add(Me.Lab_PressGrid)
        Me.GroupBox2.Controls.Add(Me.cmb_gridTime)
        Me.GroupBox2.Controls.Add(Me.Lab_TimeGrid_T)
        Me.GroupBox2.Controls.Add(Me.Lab_HumiGrid_T)
        Me.GroupBox2.Controls.Add(Me.NUD_HumiGrid)
        Me.GroupBox2.Controls.Add(Me.Lab_TimeGrid)
        Me.GroupBox2.Controls.Add(Me.Lab_HumiGrid)
        Me.GroupBox2.Controls.Add(Me.Lab_TempGrid_T)
        Me.GroupBox2.Controls.Add(Me.NUD_TempGrid)
        Me.GroupBox2.Controls.Add(Me.Lab_TempGrid)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 135)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(301, 121)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "間隔設定"
        '
        'cmb_GridPress
        '
        Me.cmb_GridPress.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_GridPress.FormattingEnabled = True
        Me.cmb_GridPress.Items.AddRange(New Object() {"1", "5", "10", "30", "60"})
        Me.cmb_GridPress.Location = New System.Drawing.Point(149, 66)
        Me.cmb_GridPress.Name = "cmb_GridPress"
        Me.cmb_GridPress.Size = New System.Drawing.Size(42, 20)
        Me.cmb_GridPress.TabIndex = 7
        '
        'Lab_PressGrid_T
        '
        Me.Lab_PressGrid_T.AutoSize = True
        Me.Lab_PressGrid_T.Location = New System.Drawing.Point(194, 70)
        Me.Lab_PressGrid_T.Name = "Lab_PressGrid_T"
        Me.Lab_PressGrid_T.Size = New System.Drawing.Size(41, 12)
        Me.Lab_PressGrid_T.TabIndex = 8
        Me.Lab_PressGrid_T.Text = "kPaごと"
        '
        'Lab_PressGrid
        '
        Me.Lab_PressGrid.AutoEllipsis = True
        Me.Lab_PressGrid.Location = New System.Drawing.Point(13, 69)
        Me.Lab_PressGrid.Name = "Lab_PressGrid"
        Me.Lab_PressGrid.Size = New System.Drawing.Size(129, 15)
        Me.Lab_PressGrid.TabIndex = 6
        Me.Lab_PressGrid.Text = "圧力間隔"
        Me.Lab_PressGrid.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmb_gridTime
        '
        Me.cmb_gridTime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_gridTime.FormattingEnabled = True
        Me.cmb_gridTime.Items.AddRange(New Object() {"1", "5", "10", "30", "60"})
        Me.cmb_gridTime.Location = New System.Drawing.Point(149, 92)
        Me.cmb_gridTime.Name = "cmb_gridTime"
        Me.cmb_gridTime.Size = New System.Drawing.Size(42, 20)
        Me.cmb_gridTime.TabIndex = 10
        '
        'Lab_TimeGrid_T
        '
        Me.Lab_TimeGrid_T.AutoSize = True
        Me.Lab_TimeGrid_T.Location = New System.Drawing.Point(194, 97)
        Me.Lab_TimeGrid_T.Name = "Lab_TimeGrid_T"
        Me.Lab_TimeGrid_T.Size = New System.Drawing.Size(34, 12)
        Me.Lab_TimeGrid_T.TabIndex = 11
        Me.Lab_TimeGrid_T.Text = "分ごと"
        '
        'Lab_HumiGrid_T
        '
        Me.Lab_HumiGrid_T.AutoSize = True
        Me.Lab_HumiGrid_T.Location = New System.Drawing.Point(194, 44)
        Me.Lab_HumiGrid_T.Name = "Lab_HumiGrid_T"
        Me.Lab_HumiGrid_T.Size = New System.Drawing.Size(38, 12)
        Me.Lab_HumiGrid_T.TabIndex = 5
        Me.Lab_HumiGrid_T.Text = "%rhごと"
        '
        'NUD_HumiGrid
        '
        Me.NUD_HumiGrid.Location = New System.Drawing.Point(149, 41)
        Me.NUD_HumiGrid.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NUD_HumiGrid.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_HumiGrid.Name = "NUD_HumiGrid"
        Me.NUD_HumiGrid.Size = New System.Drawing.Size(42, 19)
        Me.NUD_HumiGrid.TabIndex = 4
        Me.NUD_HumiGrid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_HumiGrid.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Lab_TimeGrid
        '
        Me.Lab_TimeGrid.AutoEllipsis = True
        Me.Lab_TimeGrid.Location = New System.Drawing.Point(13, 95)
        Me.Lab_TimeGrid.Name = "Lab_TimeGrid"
        Me.Lab_TimeGrid.Size = New System.Drawing.Size(129, 15)
        Me.Lab_TimeGrid.TabIndex = 9
        Me.Lab_TimeGrid.Text = "時間"
        Me.Lab_TimeGrid.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lab_HumiGrid
        '
        Me.Lab_HumiGrid.AutoEllipsis = True
        Me.Lab_HumiGrid.Location = New System.Drawing.Point(13, 43)
        Me.Lab_HumiGrid.Name = "Lab_HumiGrid"
        Me.Lab_HumiGrid.Size = New System.Drawing.Size(129, 15)
        Me.Lab_HumiGrid.TabIndex = 3
        Me.Lab_HumiGrid.Text = "湿度間隔"
        Me.Lab_HumiGrid.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Lab_TempGrid_T
        '
        Me.Lab_TempGrid_T.AutoSize = True
        Me.Lab_TempGrid_T.Location = New System.Drawing.Point(194, 18)
        Me.Lab_TempGrid_T.Name = "Lab_TempGrid_T"
        Me.Lab_TempGrid_T.Size = New System.Drawing.Size(34, 12)
        Me.Lab_TempGrid_T.TabIndex = 2
        Me.Lab_TempGrid_T.Text = "℃ごと"
        '
        'NUD_TempGrid
        '
        Me.NUD_TempGrid.Location = New System.Drawing.Point(149, 16)
        Me.NUD_TempGrid.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NUD_TempGrid.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_TempGrid.Name = "NUD_TempGrid"
        Me.NUD_TempGrid.Size = New System.Drawing.Size(42, 19)
        Me.NUD_TempGrid.TabIndex = 1
        Me.NUD_TempGrid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_TempGrid.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Lab_TempGrid
        '
        Me.Lab_TempGrid.AutoEllipsis = True
        Me.Lab_TempGrid.Location = New System.Drawing.Point(11, 19)
        Me.Lab_TempGrid.Name = "Lab_TempGrid"
        Me.Lab_TempGrid.Size = New System.Drawing.Size(131, 15)
        Me.Lab_TempGrid.TabIndex = 0
        Me.Lab_TempGrid.Text = "温度間隔"
        Me.Lab_TempGrid.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmPgmGraphInit
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(325, 300)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPgmGraphInit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Dialog1"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.NUD_PressMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_PressMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_HumiMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_HumiMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_TimeH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_TempMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_TempMax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.NUD_HumiGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_TempGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmb_dspTime As System.Windows.Forms.ComboBox
    Friend WithEvents NUD_TimeH As System.Windows.Forms.NumericUpDown
    Friend WithEvents Lab_dspTime As System.Windows.Forms.Label
    Friend WithEvents NUD_TempMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents Lab_Ondo_Kara As System.Windows.Forms.Label
    Friend WithEvents NUD_TempMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents Lab_Temp_AX As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Lab_TimeGrid_T As System.Windows.Forms.Label
    Friend WithEvents Lab_HumiGrid_T As System.Windows.Forms.Label
    Friend WithEvents NUD_HumiGrid As System.Windows.Forms.NumericUpDown
    Friend WithEvents Lab_TimeGrid As System.Windows.Forms.Label
    Friend WithEvents Lab_HumiGrid As System.Windows.Forms.Label
    Friend WithEvents Lab_TempGrid_T As System.Windows.Forms.Label
    Friend WithEvents NUD_TempGrid As System.Windows.Forms.NumericUpDown
    Friend WithEvents Lab_TempGrid As System.Windows.Forms.Label
    Friend WithEvents NUD_HumiMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents Lab_Humi_Kara As System.Windows.Forms.Label
    Friend WithEvents NUD_HumiMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents Lab_Humi_AX As System.Windows.Forms.Label
    Friend WithEvents cmb_gridTime As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_GridPress As System.Windows.Forms.ComboBox
    Friend WithEvents Lab_PressGrid_T As System.Windows.Forms.Label
    Friend WithEvents Lab_PressGrid As System.Windows.Forms.Label
    Friend WithEvents NUD_PressMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents Lab_Press_Kara As System.Windows.Forms.Label
    Friend WithEvents NUD_PressMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents Lab_Press_AX As System.Windows.Forms.Label

End Class
End Namespace
