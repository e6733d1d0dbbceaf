<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRefSet
    Inherits System.Windows.Forms.Form

    'Form1 は Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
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
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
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
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(536, 60)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 2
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
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 21)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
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
        Me.grb_RefManu.Location = New System.Drawing.Point(171, 11)
        Me.grb_RefManu.Name = "grb_RefManu"
        Me.grb_RefManu.Size = New System.Drawing.Size(508, 39)
        Me.grb_RefManu.TabIndex = 1
        Me.grb_RefManu.TabStop = False
        Me.grb_RefManu.Text = "手動設定"
        '
        'Lab_Ref4
        '
        Me.Lab_Ref4.Location = New System.Drawing.Point(377, 17)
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
        Me.cmb_Ref4.Location = New System.Drawing.Point(431, 15)
        Me.cmb_Ref4.Name = "cmb_Ref4"
        Me.cmb_Ref4.Size = New System.Drawing.Size(70, 20)
        Me.cmb_Ref4.TabIndex = 7
        '
        'Lab_Ref3
        '
        Me.Lab_Ref3.Location = New System.Drawing.Point(252, 17)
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
        Me.cmb_Ref3.Location = New System.Drawing.Point(306, 15)
        Me.cmb_Ref3.Name = "cmb_Ref3"
        Me.cmb_Ref3.Size = New System.Drawing.Size(70, 20)
        Me.cmb_Ref3.TabIndex = 5
        '
        'Lab_Ref2
        '
        Me.Lab_Ref2.Location = New System.Drawing.Point(127, 17)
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
        Me.cmb_Ref2.Location = New System.Drawing.Point(181, 15)
        Me.cmb_Ref2.Name = "cmb_Ref2"
        Me.cmb_Ref2.Size = New System.Drawing.Size(70, 20)
        Me.cmb_Ref2.TabIndex = 3
        '
        'Lab_Ref1
        '
        Me.Lab_Ref1.Location = New System.Drawing.Point(2, 17)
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
        Me.cmb_Ref1.Location = New System.Drawing.Point(56, 15)
        Me.cmb_Ref1.Name = "cmb_Ref1"
        Me.cmb_Ref1.Size = New System.Drawing.Size(70, 20)
        Me.cmb_Ref1.TabIndex = 1
        '
        'grb_RefSet
        '
        Me.grb_RefSet.Controls.Add(Me.pnl_RefSet)
        Me.grb_RefSet.Location = New System.Drawing.Point(12, 12)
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
        Me.pnl_RefSet.Size = New System.Drawing.Size(135, 23)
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
        'FrmRefSet
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(694, 94)
        Me.Controls.Add(Me.grb_RefManu)
        Me.Controls.Add(Me.grb_RefSet)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmRefSet"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FrmRefSet"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.grb_RefManu.ResumeLayout(False)
        Me.grb_RefSet.ResumeLayout(False)
        Me.pnl_RefSet.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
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
