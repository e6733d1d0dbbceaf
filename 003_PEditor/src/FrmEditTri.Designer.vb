Namespace EditTri
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEditTri
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Name = "FrmEditTri"
    End Sub

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFile_Open As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmFile_End As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFile_Save As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grb_Graph As System.Windows.Forms.GroupBox
    Friend WithEvents grb_Exit As System.Windows.Forms.GroupBox
    Friend WithEvents grb_Count As System.Windows.Forms.GroupBox
    Friend WithEvents grb_Start As System.Windows.Forms.GroupBox
    Friend WithEvents txt_PrgMemo As System.Windows.Forms.TextBox
    Friend WithEvents pic_Graph As System.Windows.Forms.PictureBox
    Friend WithEvents cmd_Graph As System.Windows.Forms.Button
    Friend WithEvents cmd_Left As System.Windows.Forms.Button
    Friend WithEvents cmd_Right As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblPGMNo As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmb_Exit_Syori As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lab_PrgMemo_T As System.Windows.Forms.Label
    Friend WithEvents lab_PrgName_T As System.Windows.Forms.Label
    Friend WithEvents txt_PrgName As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txt_SumTime As System.Windows.Forms.TextBox
    Friend WithEvents CMS_List As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSM_List_Clera As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_List_Add As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_List_Del As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSM_List_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_List_Pase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents NUD_GTempMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_GTempMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_Count2F As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_Count2T As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_Count2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_Count1F As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_Count1T As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_Count1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents tsmFile_Update As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_Edit_Chang As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents NUD_StartTemp As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_StartHumi As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmb_StartTemp As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSM_List_CopyIns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_HELP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_Help_Ver As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Cmd_Print As System.Windows.Forms.Button
    Friend WithEvents cmd_Ok As System.Windows.Forms.Button
    Friend WithEvents cmd_GECancel As System.Windows.Forms.Button
    Friend WithEvents grb_GraphShori As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Rab_Humi As System.Windows.Forms.RadioButton
    Friend WithEvents Rab_Temp As System.Windows.Forms.RadioButton
    Friend WithEvents Pic_GE As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Lab_GE_HumiH As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_HumiH_H As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_ScrTime As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_ScrTime_T As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_TempH As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_TempH_T As System.Windows.Forms.Label
    Friend WithEvents cmd_PgmGraphInit As System.Windows.Forms.Button
    Friend WithEvents cmd_GE_LeftP As System.Windows.Forms.Button
    Friend WithEvents cmd_GE_Left As System.Windows.Forms.Button
    Friend WithEvents cmd_GE_Right As System.Windows.Forms.Button
    Friend WithEvents cmd_GE_RightP As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Lab_GE_Time As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_Temp_T As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_TS As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_TS_T As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_Ref As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_Ref_T As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_Humi As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_Humi_T As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_Temp As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_TimeT As System.Windows.Forms.Label
    Friend WithEvents grb_GraphEdit As System.Windows.Forms.GroupBox
    Friend WithEvents lblCurInf As System.Windows.Forms.Label
    Friend WithEvents NUD_ConNo As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_PGMNo As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblConNo As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_SOAK As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_SOAK_T As System.Windows.Forms.Label
    Friend WithEvents lab_PrgNo_T As System.Windows.Forms.Label
    Friend WithEvents txt_PrgNo As System.Windows.Forms.TextBox
    Friend WithEvents cmd_RightP As System.Windows.Forms.Button
    Friend WithEvents cmd_LeftP As System.Windows.Forms.Button
    Friend WithEvents cmd_GOK As System.Windows.Forms.Button
    Friend WithEvents cmd_Save As System.Windows.Forms.Button
    Friend WithEvents cmb_Count1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmb_Count2 As System.Windows.Forms.ComboBox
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
    Friend WithEvents Lab_GE_Heater As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_Heater_T As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_Dehu As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_Dehu_T As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_SubHu As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_SubHu_T As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_AutoDrain As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_AutoDrain_T As System.Windows.Forms.Label
    Friend WithEvents grb_List As System.Windows.Forms.GroupBox
    Friend WithEvents VSB_List As System.Windows.Forms.VScrollBar
    Friend WithEvents Rab_Press As System.Windows.Forms.RadioButton
    Friend WithEvents Lab_GE_PressGrid As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_PressGrid_T As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_PressH As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_PressH_T As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_InertMin As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_InertMin_T As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_InertMax As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_InertMax_T As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_InertCnt As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_InertCnt_T As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_Vent As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_Vent_T As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_PressCtrl As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_PressCtrl_T As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_Press As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_Press_T As System.Windows.Forms.Label
    Friend WithEvents cmb_StartPress As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_StartPress As System.Windows.Forms.Label
    Friend WithEvents NUD_StartPress As System.Windows.Forms.NumericUpDown
    Friend WithEvents grb_WarnPress As System.Windows.Forms.GroupBox
    Friend WithEvents lblWarnPressMax As System.Windows.Forms.Label
    Friend WithEvents lblWarnPressMin As System.Windows.Forms.Label
    Friend WithEvents NUD_WarnPressMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_WarnPressMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents grb_WarnDevPress As System.Windows.Forms.GroupBox
    Friend WithEvents lblWarnDevPressMax As System.Windows.Forms.Label
    Friend WithEvents lblWarnDevPressMin As System.Windows.Forms.Label
    Friend WithEvents NUD_WarnDevPressMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_WarnDevPressMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_GPressMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_GPressMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents Lab_GPress As System.Windows.Forms.Label
    Friend WithEvents Lab_GPress_Kara As System.Windows.Forms.Label
    Friend WithEvents pic_GraphPrint As System.Windows.Forms.PictureBox
    Friend WithEvents Lab_GE_CngRate As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_CngRate_T As System.Windows.Forms.Label

    Private Const cint_LsitRow As Integer = 6
    Private m_blnInitFlg As Boolean
    Public Const gc_lngPRGNameMax As Long = 15L
    Public Const gc_lngPRGMemoMax As Long = 63L
    Private bmpList As Object
    Private bmpListSelect As Object
    Private bmpGraph As Object
    Private bmpGraphSelect As Object
    Private Const gc_intStepTop As Integer = 63
    Private Const gc_intGOKLeft_Humi As Integer = 253
    Private Const gc_intGOKLeft_Press As Integer = 510
    Private Const c_StepNo As Integer = 0
    Private Const c_MaxPixel As Integer = 1024
    Private ListMoveCancel As Boolean
End Class
End Namespace
