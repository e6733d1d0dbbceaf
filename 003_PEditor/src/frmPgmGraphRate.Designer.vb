<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPgmGraphRate
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Lab_Rate = New System.Windows.Forms.Label()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.RateUpDown = New System.Windows.Forms.NumericUpDown()
        CType(Me.RateUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Lab_Rate
        '
        Me.Lab_Rate.AutoSize = True
        Me.Lab_Rate.Location = New System.Drawing.Point(23, 25)
        Me.Lab_Rate.Name = "Lab_Rate"
        Me.Lab_Rate.Size = New System.Drawing.Size(65, 12)
        Me.Lab_Rate.TabIndex = 0
        Me.Lab_Rate.Text = "変化率設定"
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(25, 57)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 21)
        Me.OK_Button.TabIndex = 1
        Me.OK_Button.Text = "OK"
        Me.OK_Button.UseVisualStyleBackColor = True
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(101, 57)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 21)
        Me.Cancel_Button.TabIndex = 2
        Me.Cancel_Button.Text = "キャンセル"
        Me.Cancel_Button.UseVisualStyleBackColor = True
        '
        'RateUpDown
        '
        Me.RateUpDown.DecimalPlaces = 1
        Me.RateUpDown.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.RateUpDown.Location = New System.Drawing.Point(94, 18)
        Me.RateUpDown.Maximum = New Decimal(New Integer() {300, 0, 0, 65536})
        Me.RateUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.RateUpDown.Name = "RateUpDown"
        Me.RateUpDown.Size = New System.Drawing.Size(74, 19)
        Me.RateUpDown.TabIndex = 3
        Me.RateUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.RateUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'FrmPgmGraphInfoTri
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(189, 90)
        Me.Controls.Add(Me.RateUpDown)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Lab_Rate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPgmGraphInfoTri"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "変化率設定"
        CType(Me.RateUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Lab_Rate As System.Windows.Forms.Label
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents RateUpDown As System.Windows.Forms.NumericUpDown
End Class
