Namespace EditCustom
Partial Class FrmEditCustom
    Inherits System.Windows.Forms.Form

    Friend WithEvents LanguageLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_LANGUAGE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_Language_J As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_Language_E As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmb_StartHumi As System.Windows.Forms.ComboBox
    Friend WithEvents grb_Warn As System.Windows.Forms.GroupBox
    Friend WithEvents grb_WarnDev As System.Windows.Forms.GroupBox
    Friend WithEvents Lab_GE_DevMin As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_DevMin_T As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_DevMax As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_DevMax_T As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_Sample As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_Sample_T As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_Wind As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_Wind_T As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_Pause As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_Pause_T As System.Windows.Forms.Label
    Friend WithEvents grb_WarnHumi As System.Windows.Forms.GroupBox
    Friend WithEvents lblWarnHumiMax As System.Windows.Forms.Label
    Friend WithEvents lblWarnHumiMin As System.Windows.Forms.Label
    Friend WithEvents NUD_WarnHumiMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_WarnHumiMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents grb_WarnTemp As System.Windows.Forms.GroupBox
    Friend WithEvents lblWarnTempMax As System.Windows.Forms.Label
    Friend WithEvents lblWarnTempMin As System.Windows.Forms.Label
    Friend WithEvents NUD_WarnTempMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_WarnTempMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents grb_WarnDevHumi As System.Windows.Forms.GroupBox
    Friend WithEvents lblWarnDevHumiMax As System.Windows.Forms.Label
    Friend WithEvents lblWarnDevHumiMin As System.Windows.Forms.Label
    Friend WithEvents NUD_WarnDevHumiMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_WarnDevHumiMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents grb_WarnDevTemp As System.Windows.Forms.GroupBox
    Friend WithEvents lblWarnDevTempMax As System.Windows.Forms.Label
    Friend WithEvents lblWarnDevTempMin As System.Windows.Forms.Label
    Friend WithEvents NUD_WarnDevTempMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_WarnDevTempMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents Lab_GE_HumiGrid As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_HumiGrid_T As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_TempGrid As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_TempGrid_T As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_TimeGrid As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_TimeGrid_T As System.Windows.Forms.Label
    Friend WithEvents txt_SumTimeG As System.Windows.Forms.TextBox
    Friend WithEvents lbl_SumTimeG As System.Windows.Forms.Label
    Friend WithEvents grb_List As System.Windows.Forms.GroupBox
    Friend WithEvents VSB_List As System.Windows.Forms.VScrollBar
    Friend WithEvents pic_GraphPrint As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_StartPress As System.Windows.Forms.Label
    Friend WithEvents grb_WarnPress As System.Windows.Forms.GroupBox
    Friend WithEvents NUD_WarnPressMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_WarnPressMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblWarnWallTempMin As System.Windows.Forms.Label
    Friend WithEvents lblWarnWallTempMax As System.Windows.Forms.Label
    Friend WithEvents lblWarnPressMax As System.Windows.Forms.Label
    Friend WithEvents lblWarnPressMin As System.Windows.Forms.Label
    Friend WithEvents grb_WarnDevWallTemp As System.Windows.Forms.GroupBox
    Friend WithEvents lblWarnDevWallTempMax As System.Windows.Forms.Label
    Friend WithEvents lblWarnDevWallTempMin As System.Windows.Forms.Label
    Friend WithEvents NUD_WarnDevWallTempMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_WarnDevWallTempMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents grb_WarnDevPress As System.Windows.Forms.GroupBox

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SuspendLayout()
        '
        'FrmEditCustom
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(954, 691)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmEditCustom"
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
