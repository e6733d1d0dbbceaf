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
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.tsmFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmFile_Open = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmFile_Update = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmFile_Save = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmFile_End = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Edit_Chang = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_HELP = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Help_Ver = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_LANGUAGE = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Language_J = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Language_E = New System.Windows.Forms.ToolStripMenuItem()
        Me.LanguageLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CMS_List = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSM_List_Clear = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_List_Add = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_List_Del = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSM_List_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_List_Past = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSM_List_CopyIns = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.lab_PrgNo_T = New System.Windows.Forms.Label()
        Me.txt_PrgNo = New System.Windows.Forms.TextBox()
        Me.lab_PrgName_T = New System.Windows.Forms.Label()
        Me.txt_PrgName = New System.Windows.Forms.TextBox()
        Me.lab_PrgMemo_T = New System.Windows.Forms.Label()
        Me.txt_PrgMemo = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_SumTime = New System.Windows.Forms.TextBox()
        Me.lbl_SumTimeG = New System.Windows.Forms.Label()
        Me.txt_SumTimeG = New System.Windows.Forms.TextBox()
        Me.Cmd_Print = New System.Windows.Forms.Button()
        Me.cmd_Save = New System.Windows.Forms.Button()
        Me.grb_List = New System.Windows.Forms.GroupBox()
        Me.VSB_List = New System.Windows.Forms.VScrollBar()
        Me.grb_Start = New System.Windows.Forms.GroupBox()
        Me.lbl_StartTemp = New System.Windows.Forms.Label()
        Me.cmb_StartTemp = New System.Windows.Forms.ComboBox()
        Me.NUD_StartTemp = New System.Windows.Forms.NumericUpDown()
        Me.lbl_StartHumi = New System.Windows.Forms.Label()
        Me.cmb_StartHumi = New System.Windows.Forms.ComboBox()
        Me.NUD_StartHumi = New System.Windows.Forms.NumericUpDown()
        Me.lbl_StartPress = New System.Windows.Forms.Label()
        Me.cmb_StartPress = New System.Windows.Forms.ComboBox()
        Me.NUD_StartPress = New System.Windows.Forms.NumericUpDown()
        Me.lbl_StartWallTemp = New System.Windows.Forms.Label()
        Me.cmb_StartWallTemp = New System.Windows.Forms.ComboBox()
        Me.NUD_StartWallTemp = New System.Windows.Forms.NumericUpDown()
        Me.grb_Count = New System.Windows.Forms.GroupBox()
        Me.cmb_Count1 = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.NUD_Count1F = New System.Windows.Forms.NumericUpDown()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.NUD_Count1T = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.NUD_Count1 = New System.Windows.Forms.NumericUpDown()
        Me.cmb_Count2 = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.NUD_Count2F = New System.Windows.Forms.NumericUpDown()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.NUD_Count2T = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.NUD_Count2 = New System.Windows.Forms.NumericUpDown()
        Me.grb_Exit = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_Exit_Syori = New System.Windows.Forms.ComboBox()
        Me.lblPGMNo = New System.Windows.Forms.Label()
        Me.NUD_PGMNo = New System.Windows.Forms.NumericUpDown()
        Me.lblConNo = New System.Windows.Forms.Label()
        Me.NUD_ConNo = New System.Windows.Forms.NumericUpDown()
        Me.grb_Warn = New System.Windows.Forms.GroupBox()
        Me.grb_WarnTemp = New System.Windows.Forms.GroupBox()
        Me.lblWarnTempMax = New System.Windows.Forms.Label()
        Me.NUD_WarnTempMax = New System.Windows.Forms.NumericUpDown()
        Me.lblWarnTempMin = New System.Windows.Forms.Label()
        Me.NUD_WarnTempMin = New System.Windows.Forms.NumericUpDown()
        Me.grb_WarnHumi = New System.Windows.Forms.GroupBox()
        Me.lblWarnHumiMax = New System.Windows.Forms.Label()
        Me.NUD_WarnHumiMax = New System.Windows.Forms.NumericUpDown()
        Me.lblWarnHumiMin = New System.Windows.Forms.Label()
        Me.NUD_WarnHumiMin = New System.Windows.Forms.NumericUpDown()
        Me.grb_WarnPress = New System.Windows.Forms.GroupBox()
        Me.lblWarnPressMax = New System.Windows.Forms.Label()
        Me.NUD_WarnPressMax = New System.Windows.Forms.NumericUpDown()
        Me.lblWarnPressMin = New System.Windows.Forms.Label()
        Me.NUD_WarnPressMin = New System.Windows.Forms.NumericUpDown()
        Me.grb_WarnWallTemp = New System.Windows.Forms.GroupBox()
        Me.lblWarnWallTempMax = New System.Windows.Forms.Label()
        Me.NUD_WarnWallTempMax = New System.Windows.Forms.NumericUpDown()
        Me.lblWarnWallTempMin = New System.Windows.Forms.Label()
        Me.NUD_WarnWallTempMin = New System.Windows.Forms.NumericUpDown()
        Me.grb_WarnDev = New System.Windows.Forms.GroupBox()
        Me.grb_WarnDevTemp = New System.Windows.Forms.GroupBox()
        Me.lblWarnDevTempMax = New System.Windows.Forms.Label()
        Me.NUD_WarnDevTempMax = New System.Windows.Forms.NumericUpDown()
        Me.lblWarnDevTempMin = New System.Windows.Forms.Label()
        Me.NUD_WarnDevTempMin = New System.Windows.Forms.NumericUpDown()
        Me.grb_WarnDevHumi = New System.Windows.Forms.GroupBox()
        Me.lblWarnDevHumiMax = New System.Windows.Forms.Label()
        Me.NUD_WarnDevHumiMax = New System.Windows.Forms.NumericUpDown()
        Me.lblWarnDevHumiMin = New System.Windows.Forms.Label()
        Me.NUD_WarnDevHumiMin = New System.Windows.Forms.NumericUpDown()
        Me.grb_WarnDevPress = New System.Windows.Forms.GroupBox()
        Me.lblWarnDevPressMax = New System.Windows.Forms.Label()
        Me.NUD_WarnDevPressMax = New System.Windows.Forms.NumericUpDown()
        Me.lblWarnDevPressMin = New System.Windows.Forms.Label()
        Me.NUD_WarnDevPressMin = New System.Windows.Forms.NumericUpDown()
        Me.grb_WarnDevWallTemp = New System.Windows.Forms.GroupBox()
        Me.lblWarnDevWallTempMax = New System.Windows.Forms.Label()
        Me.NUD_WarnDevWallTempMax = New System.Windows.Forms.NumericUpDown()
        Me.lblWarnDevWallTempMin = New System.Windows.Forms.Label()
        Me.NUD_WarnDevWallTempMin = New System.Windows.Forms.NumericUpDown()
        Me.grb_Graph = New System.Windows.Forms.GroupBox()
        Me.pic_Graph = New System.Windows.Forms.PictureBox()
        Me.pic_GraphPrint = New System.Windows.Forms.PictureBox()
        Me.cmd_LeftP = New System.Windows.Forms.Button()
        Me.cmd_Left = New System.Windows.Forms.Button()
        Me.cmd_Right = New System.Windows.Forms.Button()
        Me.cmd_RightP = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.NUD_GTempMin = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NUD_GTempMax = New System.Windows.Forms.NumericUpDown()
        Me.cmd_GOK = New System.Windows.Forms.Button()
        Me.cmd_Graph = New System.Windows.Forms.Button()
        Me.grb_GraphEdit = New System.Windows.Forms.GroupBox()
        Me.Pic_GE = New System.Windows.Forms.PictureBox()
        Me.lblCurInf = New System.Windows.Forms.Label()
        Me.grb_GraphShori = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Rab_Temp = New System.Windows.Forms.RadioButton()
        Me.Rab_Humi = New System.Windows.Forms.RadioButton()
        Me.Rab_Press = New System.Windows.Forms.RadioButton()
        Me.Rab_WallTemp = New System.Windows.Forms.RadioButton()
        Me.cmd_Ok = New System.Windows.Forms.Button()
        Me.cmd_GECancel = New System.Windows.Forms.Button()
        Me.cmd_GE_LeftP = New System.Windows.Forms.Button()
        Me.cmd_GE_Left = New System.Windows.Forms.Button()
        Me.cmd_GE_Right = New System.Windows.Forms.Button()
        Me.cmd_GE_RightP = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Lab_GE_TimeT = New System.Windows.Forms.Label()
        Me.Lab_GE_Time = New System.Windows.Forms.Label()
        Me.Lab_GE_Temp_T = New System.Windows.Forms.Label()
        Me.Lab_GE_Temp = New System.Windows.Forms.Label()
        Me.Lab_GE_Humi_T = New System.Windows.Forms.Label()
        Me.Lab_GE_Humi = New System.Windows.Forms.Label()
        Me.Lab_GE_Press_T = New System.Windows.Forms.Label()
        Me.Lab_GE_Press = New System.Windows.Forms.Label()
        Me.Lab_GE_WallTemp_T = New System.Windows.Forms.Label()
        Me.Lab_GE_WallTemp = New System.Windows.Forms.Label()
        Me.Lab_GE_Ref_T = New System.Windows.Forms.Label()
        Me.Lab_GE_Ref = New System.Windows.Forms.Label()
        Me.Lab_GE_SOAK_T = New System.Windows.Forms.Label()
        Me.Lab_GE_SOAK = New System.Windows.Forms.Label()
        Me.Lab_GE_TS_T = New System.Windows.Forms.Label()
        Me.Lab_GE_TS = New System.Windows.Forms.Label()
        Me.Lab_GE_Pause_T = New System.Windows.Forms.Label()
        Me.Lab_GE_Pause = New System.Windows.Forms.Label()
        Me.Lab_GE_Wind_T = New System.Windows.Forms.Label()
        Me.Lab_GE_Wind = New System.Windows.Forms.Label()
        Me.Lab_GE_Sample_T = New System.Windows.Forms.Label()
        Me.Lab_GE_Sample = New System.Windows.Forms.Label()
        Me.Lab_GE_DevMax_T = New System.Windows.Forms.Label()
        Me.Lab_GE_DevMax = New System.Windows.Forms.Label()
        Me.Lab_GE_DevMin_T = New System.Windows.Forms.Label()
        Me.Lab_GE_DevMin = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Lab_GE_TempH_T = New System.Windows.Forms.Label()
        Me.Lab_GE_TempH = New System.Windows.Forms.Label()
        Me.Lab_GE_HumiH_H = New System.Windows.Forms.Label()
        Me.Lab_GE_HumiH = New System.Windows.Forms.Label()
        Me.Lab_GE_PressH_T = New System.Windows.Forms.Label()
        Me.Lab_GE_PressH = New System.Windows.Forms.Label()
        Me.Lab_GE_ScrTime_T = New System.Windows.Forms.Label()
        Me.Lab_GE_ScrTime = New System.Windows.Forms.Label()
        Me.Lab_GE_TempGrid_T = New System.Windows.Forms.Label()
        Me.Lab_GE_TempGrid = New System.Windows.Forms.Label()
        Me.Lab_GE_HumiGrid_T = New System.Windows.Forms.Label()
        Me.Lab_GE_HumiGrid = New System.Windows.Forms.Label()
        Me.Lab_GE_PressGrid_T = New System.Windows.Forms.Label()
        Me.Lab_GE_PressGrid = New System.Windows.Forms.Label()
        Me.Lab_GE_TimeGrid_T = New System.Windows.Forms.Label()
        Me.Lab_GE_TimeGrid = New System.Windows.Forms.Label()
        Me.cmd_PgmGraphInit = New System.Windows.Forms.Button()
        Me.MenuStrip1.SuspendLayout()
        Me.CMS_List.SuspendLayout()
        Me.grb_List.SuspendLayout()
        Me.grb_Start.SuspendLayout()
        Me.grb_Count.SuspendLayout()
        Me.grb_Exit.SuspendLayout()
        Me.grb_Warn.SuspendLayout()
        Me.grb_WarnTemp.SuspendLayout()
        Me.grb_WarnHumi.SuspendLayout()
        Me.grb_WarnPress.SuspendLayout()
        Me.grb_WarnWallTemp.SuspendLayout()
        Me.grb_WarnDev.SuspendLayout()
        Me.grb_WarnDevTemp.SuspendLayout()
        Me.grb_WarnDevHumi.SuspendLayout()
        Me.grb_WarnDevPress.SuspendLayout()
        Me.grb_WarnDevWallTemp.SuspendLayout()
        Me.grb_Graph.SuspendLayout()
        Me.grb_GraphEdit.SuspendLayout()
        Me.grb_GraphShori.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.NUD_StartTemp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_StartHumi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_StartPress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_StartWallTemp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Count1F, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Count1T, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Count1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Count2F, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Count2T, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Count2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_PGMNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_ConNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_WarnTempMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_WarnTempMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_WarnHumiMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_WarnHumiMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_WarnPressMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_WarnPressMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_WarnWallTempMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_WarnWallTempMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_WarnDevTempMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_WarnDevTempMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_WarnDevHumiMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_WarnDevHumiMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_WarnDevPressMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_WarnDevPressMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_WarnDevWallTempMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_WarnDevWallTempMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_Graph, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_GraphPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_GTempMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_GTempMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_GE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFile, Me.tsmEdit, Me.TSM_HELP, Me.TSM_LANGUAGE})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(944, 24)
        '
        'tsmFile
        '
        Me.tsmFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFile_Open, Me.tsmFile_Update, Me.tsmFile_Save, Me.ToolStripSeparator1, Me.tsmFile_End})
        Me.tsmFile.Name = "tsmFile"
        Me.tsmFile_Open.Name = "tsmFile_Open"
        Me.tsmFile_Update.Name = "tsmFile_Update"
        Me.tsmFile_Save.Name = "tsmFile_Save"
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.tsmFile_End.Name = "tsmFile_End"
        '
        'tsmEdit
        '
        Me.tsmEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_Edit_Chang})
        Me.tsmEdit.Name = "tsmEdit"
        Me.TSM_Edit_Chang.Name = "TSM_Edit_Chang"
        '
        'TSM_HELP
        '
        Me.TSM_HELP.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_Help_Ver})
        Me.TSM_HELP.Name = "TSM_HELP"
        Me.TSM_Help_Ver.Name = "TSM_Help_Ver"
        '
        'TSM_LANGUAGE
        '
        Me.TSM_LANGUAGE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_Language_J, Me.TSM_Language_E})
        Me.TSM_LANGUAGE.Name = "TSM_LANGUAGE"
        Me.TSM_Language_J.Name = "TSM_Language_J"
        Me.TSM_Language_E.Name = "TSM_Language_E"
        Me.LanguageLToolStripMenuItem.Name = "LanguageLToolStripMenuItem"
        '
        'CMS_List
        '
        Me.CMS_List.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_List_Clear, Me.TSM_List_Add, Me.TSM_List_Del, Me.ToolStripSeparator2, Me.TSM_List_Copy, Me.TSM_List_Past, Me.ToolStripSeparator3, Me.TSM_List_CopyIns})
        Me.CMS_List.Name = "CMS_List"
        Me.TSM_List_Clear.Name = "TSM_List_Clear"
        Me.TSM_List_Add.Name = "TSM_List_Add"
        Me.TSM_List_Del.Name = "TSM_List_Del"
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.TSM_List_Copy.Name = "TSM_List_Copy"
        Me.TSM_List_Past.Name = "TSM_List_Past"
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.TSM_List_CopyIns.Name = "TSM_List_CopyIns"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'lab_PrgNo_T
        '
        Me.lab_PrgNo_T.Location = New System.Drawing.Point(8, 33)
        Me.lab_PrgNo_T.Name = "lab_PrgNo_T"
        Me.lab_PrgNo_T.Size = New System.Drawing.Size(70, 16)
        '
        'txt_PrgNo
        '
        Me.txt_PrgNo.Location = New System.Drawing.Point(80, 30)
        Me.txt_PrgNo.Name = "txt_PrgNo"
        Me.txt_PrgNo.Size = New System.Drawing.Size(40, 19)
        Me.txt_PrgNo.ReadOnly = True
        Me.txt_PrgNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_PrgName_T
        '
        Me.lab_PrgName_T.Location = New System.Drawing.Point(130, 33)
        Me.lab_PrgName_T.Name = "lab_PrgName_T"
        Me.lab_PrgName_T.Size = New System.Drawing.Size(80, 16)
        '
        'txt_PrgName
        '
        Me.txt_PrgName.Location = New System.Drawing.Point(212, 30)
        Me.txt_PrgName.Name = "txt_PrgName"
        Me.txt_PrgName.Size = New System.Drawing.Size(130, 19)
        '
        'lab_PrgMemo_T
        '
        Me.lab_PrgMemo_T.Location = New System.Drawing.Point(352, 33)
        Me.lab_PrgMemo_T.Name = "lab_PrgMemo_T"
        Me.lab_PrgMemo_T.Size = New System.Drawing.Size(50, 16)
        '
        'txt_PrgMemo
        '
        Me.txt_PrgMemo.Location = New System.Drawing.Point(404, 30)
        Me.txt_PrgMemo.Name = "txt_PrgMemo"
        Me.txt_PrgMemo.Size = New System.Drawing.Size(360, 19)
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 57)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(70, 16)
        '
        'txt_SumTime
        '
        Me.txt_SumTime.Location = New System.Drawing.Point(80, 54)
        Me.txt_SumTime.Name = "txt_SumTime"
        Me.txt_SumTime.Size = New System.Drawing.Size(120, 19)
        Me.txt_SumTime.ReadOnly = True
        Me.txt_SumTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_SumTimeG
        '
        Me.lbl_SumTimeG.Location = New System.Drawing.Point(8, 57)
        Me.lbl_SumTimeG.Name = "lbl_SumTimeG"
        Me.lbl_SumTimeG.Size = New System.Drawing.Size(70, 16)
        Me.lbl_SumTimeG.Visible = False
        '
        'txt_SumTimeG
        '
        Me.txt_SumTimeG.Location = New System.Drawing.Point(80, 54)
        Me.txt_SumTimeG.Name = "txt_SumTimeG"
        Me.txt_SumTimeG.Size = New System.Drawing.Size(120, 19)
        Me.txt_SumTimeG.ReadOnly = True
        Me.txt_SumTimeG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt_SumTimeG.Visible = False
        '
        'Cmd_Print
        '
        Me.Cmd_Print.Location = New System.Drawing.Point(776, 27)
        Me.Cmd_Print.Name = "Cmd_Print"
        Me.Cmd_Print.Size = New System.Drawing.Size(80, 48)
        Me.Cmd_Print.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cmd_Save
        '
        Me.cmd_Save.Location = New System.Drawing.Point(860, 27)
        Me.cmd_Save.Name = "cmd_Save"
        Me.cmd_Save.Size = New System.Drawing.Size(80, 48)
        Me.cmd_Save.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'grb_List
        '
        Me.grb_List.Controls.Add(Me.VSB_List)
        Me.grb_List.Location = New System.Drawing.Point(5, 80)
        Me.grb_List.Name = "grb_List"
        Me.grb_List.Size = New System.Drawing.Size(942, 200)
        Me.grb_List.TabStop = False
        Me.VSB_List.Location = New System.Drawing.Point(926, 55)
        Me.VSB_List.Name = "VSB_List"
        Me.VSB_List.Size = New System.Drawing.Size(15, 140)
        '
        'grb_Start
        '
        Me.grb_Start.Controls.Add(Me.lbl_StartTemp)
        Me.grb_Start.Controls.Add(Me.cmb_StartTemp)
        Me.grb_Start.Controls.Add(Me.NUD_StartTemp)
        Me.grb_Start.Controls.Add(Me.lbl_StartHumi)
        Me.grb_Start.Controls.Add(Me.cmb_StartHumi)
        Me.grb_Start.Controls.Add(Me.NUD_StartHumi)
        Me.grb_Start.Controls.Add(Me.lbl_StartPress)
        Me.grb_Start.Controls.Add(Me.cmb_StartPress)
        Me.grb_Start.Controls.Add(Me.NUD_StartPress)
        Me.grb_Start.Controls.Add(Me.lbl_StartWallTemp)
        Me.grb_Start.Controls.Add(Me.cmb_StartWallTemp)
        Me.grb_Start.Controls.Add(Me.NUD_StartWallTemp)
        Me.grb_Start.Location = New System.Drawing.Point(5, 285)
        Me.grb_Start.Name = "grb_Start"
        Me.grb_Start.Size = New System.Drawing.Size(254, 116)
        Me.grb_Start.TabStop = False
        Me.lbl_StartTemp.Location = New System.Drawing.Point(6, 21)
        Me.lbl_StartTemp.Name = "lbl_StartTemp"
        Me.lbl_StartTemp.Size = New System.Drawing.Size(72, 16)
        Me.cmb_StartTemp.Location = New System.Drawing.Point(80, 18)
        Me.cmb_StartTemp.Name = "cmb_StartTemp"
        Me.cmb_StartTemp.Size = New System.Drawing.Size(100, 20)
        Me.cmb_StartTemp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NUD_StartTemp.Location = New System.Drawing.Point(184, 18)
        Me.NUD_StartTemp.Name = "NUD_StartTemp"
        Me.NUD_StartTemp.Size = New System.Drawing.Size(64, 19)
        Me.NUD_StartTemp.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NUD_StartTemp.Maximum = New Decimal(New Integer() {800, 0, 0, 0})
        Me.lbl_StartHumi.Location = New System.Drawing.Point(6, 45)
        Me.lbl_StartHumi.Name = "lbl_StartHumi"
        Me.lbl_StartHumi.Size = New System.Drawing.Size(72, 16)
        Me.cmb_StartHumi.Location = New System.Drawing.Point(80, 42)
        Me.cmb_StartHumi.Name = "cmb_StartHumi"
        Me.cmb_StartHumi.Size = New System.Drawing.Size(100, 20)
        Me.cmb_StartHumi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NUD_StartHumi.Location = New System.Drawing.Point(184, 42)
        Me.NUD_StartHumi.Name = "NUD_StartHumi"
        Me.NUD_StartHumi.Size = New System.Drawing.Size(64, 19)
        Me.NUD_StartHumi.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUD_StartHumi.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.lbl_StartPress.Location = New System.Drawing.Point(6, 69)
        Me.lbl_StartPress.Name = "lbl_StartPress"
        Me.lbl_StartPress.Size = New System.Drawing.Size(72, 16)
        Me.cmb_StartPress.Location = New System.Drawing.Point(80, 66)
        Me.cmb_StartPress.Name = "cmb_StartPress"
        Me.cmb_StartPress.Size = New System.Drawing.Size(100, 20)
        Me.cmb_StartPress.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NUD_StartPress.Location = New System.Drawing.Point(184, 66)
        Me.NUD_StartPress.Name = "NUD_StartPress"
        Me.NUD_StartPress.Size = New System.Drawing.Size(64, 19)
        Me.NUD_StartPress.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUD_StartPress.Maximum = New Decimal(New Integer() {110, 0, 0, 0})
        Me.lbl_StartWallTemp.Location = New System.Drawing.Point(6, 93)
        Me.lbl_StartWallTemp.Name = "lbl_StartWallTemp"
        Me.lbl_StartWallTemp.Size = New System.Drawing.Size(72, 16)
        Me.cmb_StartWallTemp.Location = New System.Drawing.Point(80, 90)
        Me.cmb_StartWallTemp.Name = "cmb_StartWallTemp"
        Me.cmb_StartWallTemp.Size = New System.Drawing.Size(100, 20)
        Me.cmb_StartWallTemp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.NUD_StartWallTemp.Location = New System.Drawing.Point(184, 90)
        Me.NUD_StartWallTemp.Name = "NUD_StartWallTemp"
        Me.NUD_StartWallTemp.Size = New System.Drawing.Size(64, 19)
        Me.NUD_StartWallTemp.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NUD_StartWallTemp.Maximum = New Decimal(New Integer() {800, 0, 0, 0})
        '
        'grb_Count
        '
        Me.grb_Count.Controls.Add(Me.cmb_Count1)
        Me.grb_Count.Controls.Add(Me.Label6)
        Me.grb_Count.Controls.Add(Me.NUD_Count1F)
        Me.grb_Count.Controls.Add(Me.Label12)
        Me.grb_Count.Controls.Add(Me.NUD_Count1T)
        Me.grb_Count.Controls.Add(Me.Label8)
        Me.grb_Count.Controls.Add(Me.NUD_Count1)
        Me.grb_Count.Controls.Add(Me.cmb_Count2)
        Me.grb_Count.Controls.Add(Me.Label7)
        Me.grb_Count.Controls.Add(Me.NUD_Count2F)
        Me.grb_Count.Controls.Add(Me.Label13)
        Me.grb_Count.Controls.Add(Me.NUD_Count2T)
        Me.grb_Count.Controls.Add(Me.Label9)
        Me.grb_Count.Controls.Add(Me.NUD_Count2)
        Me.grb_Count.Location = New System.Drawing.Point(264, 285)
        Me.grb_Count.Name = "grb_Count"
        Me.grb_Count.Size = New System.Drawing.Size(420, 116)
        Me.grb_Count.TabStop = False
        Me.cmb_Count1.Location = New System.Drawing.Point(8, 28)
        Me.cmb_Count1.Name = "cmb_Count1"
        Me.cmb_Count1.Size = New System.Drawing.Size(56, 20)
        Me.cmb_Count1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Label6.Location = New System.Drawing.Point(68, 31)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(110, 16)
        Me.NUD_Count1F.Location = New System.Drawing.Point(180, 28)
        Me.NUD_Count1F.Name = "NUD_Count1F"
        Me.NUD_Count1F.Size = New System.Drawing.Size(45, 19)
        Me.NUD_Count1F.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.Label8.Location = New System.Drawing.Point(227, 31)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(22, 16)
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.NUD_Count1T.Location = New System.Drawing.Point(251, 28)
        Me.NUD_Count1T.Name = "NUD_Count1T"
        Me.NUD_Count1T.Size = New System.Drawing.Size(45, 19)
        Me.NUD_Count1T.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.Label12.Location = New System.Drawing.Point(352, 31)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(60, 16)
        Me.NUD_Count1.Location = New System.Drawing.Point(298, 28)
        Me.NUD_Count1.Name = "NUD_Count1"
        Me.NUD_Count1.Size = New System.Drawing.Size(52, 19)
        Me.NUD_Count1.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.cmb_Count2.Location = New System.Drawing.Point(8, 68)
        Me.cmb_Count2.Name = "cmb_Count2"
        Me.cmb_Count2.Size = New System.Drawing.Size(56, 20)
        Me.cmb_Count2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Label7.Location = New System.Drawing.Point(68, 71)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 16)
        Me.NUD_Count2F.Location = New System.Drawing.Point(180, 68)
        Me.NUD_Count2F.Name = "NUD_Count2F"
        Me.NUD_Count2F.Size = New System.Drawing.Size(45, 19)
        Me.NUD_Count2F.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.Label9.Location = New System.Drawing.Point(227, 71)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(22, 16)
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.NUD_Count2T.Location = New System.Drawing.Point(251, 68)
        Me.NUD_Count2T.Name = "NUD_Count2T"
        Me.NUD_Count2T.Size = New System.Drawing.Size(45, 19)
        Me.NUD_Count2T.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.Label13.Location = New System.Drawing.Point(352, 71)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(60, 16)
        Me.NUD_Count2.Location = New System.Drawing.Point(298, 68)
        Me.NUD_Count2.Name = "NUD_Count2"
        Me.NUD_Count2.Size = New System.Drawing.Size(52, 19)
        Me.NUD_Count2.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        '
        'grb_Exit
        '
        Me.grb_Exit.Controls.Add(Me.Label3)
        Me.grb_Exit.Controls.Add(Me.cmb_Exit_Syori)
        Me.grb_Exit.Controls.Add(Me.lblPGMNo)
        Me.grb_Exit.Controls.Add(Me.NUD_PGMNo)
        Me.grb_Exit.Controls.Add(Me.lblConNo)
        Me.grb_Exit.Controls.Add(Me.NUD_ConNo)
        Me.grb_Exit.Location = New System.Drawing.Point(689, 285)
        Me.grb_Exit.Name = "grb_Exit"
        Me.grb_Exit.Size = New System.Drawing.Size(258, 116)
        Me.grb_Exit.TabStop = False
        Me.Label3.Location = New System.Drawing.Point(6, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(240, 16)
        Me.cmb_Exit_Syori.Location = New System.Drawing.Point(6, 38)
        Me.cmb_Exit_Syori.Name = "cmb_Exit_Syori"
        Me.cmb_Exit_Syori.Size = New System.Drawing.Size(240, 20)
        Me.cmb_Exit_Syori.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lblPGMNo.Location = New System.Drawing.Point(6, 67)
        Me.lblPGMNo.Name = "lblPGMNo"
        Me.lblPGMNo.Size = New System.Drawing.Size(120, 16)
        Me.NUD_PGMNo.Location = New System.Drawing.Point(130, 64)
        Me.NUD_PGMNo.Name = "NUD_PGMNo"
        Me.NUD_PGMNo.Size = New System.Drawing.Size(60, 19)
        Me.NUD_PGMNo.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_PGMNo.Maximum = New Decimal(New Integer() {40, 0, 0, 0})
        Me.NUD_PGMNo.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_PGMNo.Enabled = False
        Me.lblConNo.Location = New System.Drawing.Point(6, 91)
        Me.lblConNo.Name = "lblConNo"
        Me.lblConNo.Size = New System.Drawing.Size(120, 16)
        Me.NUD_ConNo.Location = New System.Drawing.Point(130, 88)
        Me.NUD_ConNo.Name = "NUD_ConNo"
        Me.NUD_ConNo.Size = New System.Drawing.Size(60, 19)
        Me.NUD_ConNo.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_ConNo.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.NUD_ConNo.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_ConNo.Enabled = False
        '
        'grb_Warn
        '
        Me.grb_Warn.Controls.Add(Me.grb_WarnTemp)
        Me.grb_Warn.Controls.Add(Me.grb_WarnHumi)
        Me.grb_Warn.Controls.Add(Me.grb_WarnPress)
        Me.grb_Warn.Controls.Add(Me.grb_WarnWallTemp)
        Me.grb_Warn.Location = New System.Drawing.Point(24, 407)
        Me.grb_Warn.Name = "grb_Warn"
        Me.grb_Warn.Size = New System.Drawing.Size(434, 100)
        Me.grb_Warn.TabStop = False
        '
        'grb_WarnTemp
        '
        Me.grb_WarnTemp.Controls.Add(Me.lblWarnTempMax)
        Me.grb_WarnTemp.Controls.Add(Me.NUD_WarnTempMax)
        Me.grb_WarnTemp.Controls.Add(Me.lblWarnTempMin)
        Me.grb_WarnTemp.Controls.Add(Me.NUD_WarnTempMin)
        Me.grb_WarnTemp.Location = New System.Drawing.Point(6, 18)
        Me.grb_WarnTemp.Name = "grb_WarnTemp"
        Me.grb_WarnTemp.Size = New System.Drawing.Size(102, 74)
        Me.grb_WarnTemp.TabStop = False
        Me.lblWarnTempMax.Location = New System.Drawing.Point(4, 21)
        Me.lblWarnTempMax.Name = "lblWarnTempMax"
        Me.lblWarnTempMax.Size = New System.Drawing.Size(36, 16)
        Me.NUD_WarnTempMax.Location = New System.Drawing.Point(42, 18)
        Me.NUD_WarnTempMax.Name = "NUD_WarnTempMax"
        Me.NUD_WarnTempMax.Size = New System.Drawing.Size(54, 19)
        Me.NUD_WarnTempMax.Minimum = New Decimal(New Integer() {110, 0, 0, -2147483648})
        Me.NUD_WarnTempMax.Maximum = New Decimal(New Integer() {810, 0, 0, 0})
        Me.lblWarnTempMin.Location = New System.Drawing.Point(4, 47)
        Me.lblWarnTempMin.Name = "lblWarnTempMin"
        Me.lblWarnTempMin.Size = New System.Drawing.Size(36, 16)
        Me.NUD_WarnTempMin.Location = New System.Drawing.Point(42, 44)
        Me.NUD_WarnTempMin.Name = "NUD_WarnTempMin"
        Me.NUD_WarnTempMin.Size = New System.Drawing.Size(54, 19)
        Me.NUD_WarnTempMin.Minimum = New Decimal(New Integer() {110, 0, 0, -2147483648})
        Me.NUD_WarnTempMin.Maximum = New Decimal(New Integer() {810, 0, 0, 0})
        '
        'grb_WarnHumi
        '
        Me.grb_WarnHumi.Controls.Add(Me.lblWarnHumiMax)
        Me.grb_WarnHumi.Controls.Add(Me.NUD_WarnHumiMax)
        Me.grb_WarnHumi.Controls.Add(Me.lblWarnHumiMin)
        Me.grb_WarnHumi.Controls.Add(Me.NUD_WarnHumiMin)
        Me.grb_WarnHumi.Location = New System.Drawing.Point(112, 18)
        Me.grb_WarnHumi.Name = "grb_WarnHumi"
        Me.grb_WarnHumi.Size = New System.Drawing.Size(102, 74)
        Me.grb_WarnHumi.TabStop = False
        Me.lblWarnHumiMax.Location = New System.Drawing.Point(4, 21)
        Me.lblWarnHumiMax.Name = "lblWarnHumiMax"
        Me.lblWarnHumiMax.Size = New System.Drawing.Size(36, 16)
        Me.NUD_WarnHumiMax.Location = New System.Drawing.Point(42, 18)
        Me.NUD_WarnHumiMax.Name = "NUD_WarnHumiMax"
        Me.NUD_WarnHumiMax.Size = New System.Drawing.Size(54, 19)
        Me.NUD_WarnHumiMax.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUD_WarnHumiMax.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.lblWarnHumiMin.Location = New System.Drawing.Point(4, 47)
        Me.lblWarnHumiMin.Name = "lblWarnHumiMin"
        Me.lblWarnHumiMin.Size = New System.Drawing.Size(36, 16)
        Me.NUD_WarnHumiMin.Location = New System.Drawing.Point(42, 44)
        Me.NUD_WarnHumiMin.Name = "NUD_WarnHumiMin"
        Me.NUD_WarnHumiMin.Size = New System.Drawing.Size(54, 19)
        Me.NUD_WarnHumiMin.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUD_WarnHumiMin.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'grb_WarnPress
        '
        Me.grb_WarnPress.Controls.Add(Me.lblWarnPressMax)
        Me.grb_WarnPress.Controls.Add(Me.NUD_WarnPressMax)
        Me.grb_WarnPress.Controls.Add(Me.lblWarnPressMin)
        Me.grb_WarnPress.Controls.Add(Me.NUD_WarnPressMin)
        Me.grb_WarnPress.Location = New System.Drawing.Point(218, 18)
        Me.grb_WarnPress.Name = "grb_WarnPress"
        Me.grb_WarnPress.Size = New System.Drawing.Size(102, 74)
        Me.grb_WarnPress.TabStop = False
        Me.lblWarnPressMax.Location = New System.Drawing.Point(4, 21)
        Me.lblWarnPressMax.Name = "lblWarnPressMax"
        Me.lblWarnPressMax.Size = New System.Drawing.Size(36, 16)
        Me.NUD_WarnPressMax.Location = New System.Drawing.Point(42, 18)
        Me.NUD_WarnPressMax.Name = "NUD_WarnPressMax"
        Me.NUD_WarnPressMax.Size = New System.Drawing.Size(54, 19)
        Me.NUD_WarnPressMax.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUD_WarnPressMax.Maximum = New Decimal(New Integer() {110, 0, 0, 0})
        Me.lblWarnPressMin.Location = New System.Drawing.Point(4, 47)
        Me.lblWarnPressMin.Name = "lblWarnPressMin"
        Me.lblWarnPressMin.Size = New System.Drawing.Size(36, 16)
        Me.NUD_WarnPressMin.Location = New System.Drawing.Point(42, 44)
        Me.NUD_WarnPressMin.Name = "NUD_WarnPressMin"
        Me.NUD_WarnPressMin.Size = New System.Drawing.Size(54, 19)
        Me.NUD_WarnPressMin.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUD_WarnPressMin.Maximum = New Decimal(New Integer() {110, 0, 0, 0})
        '
        'grb_WarnWallTemp
        '
        Me.grb_WarnWallTemp.Controls.Add(Me.lblWarnWallTempMax)
        Me.grb_WarnWallTemp.Controls.Add(Me.NUD_WarnWallTempMax)
        Me.grb_WarnWallTemp.Controls.Add(Me.lblWarnWallTempMin)
        Me.grb_WarnWallTemp.Controls.Add(Me.NUD_WarnWallTempMin)
        Me.grb_WarnWallTemp.Location = New System.Drawing.Point(324, 18)
        Me.grb_WarnWallTemp.Name = "grb_WarnWallTemp"
        Me.grb_WarnWallTemp.Size = New System.Drawing.Size(102, 74)
        Me.grb_WarnWallTemp.TabStop = False
        Me.lblWarnWallTempMax.Location = New System.Drawing.Point(4, 21)
        Me.lblWarnWallTempMax.Name = "lblWarnWallTempMax"
        Me.lblWarnWallTempMax.Size = New System.Drawing.Size(36, 16)
        Me.NUD_WarnWallTempMax.Location = New System.Drawing.Point(42, 18)
        Me.NUD_WarnWallTempMax.Name = "NUD_WarnWallTempMax"
        Me.NUD_WarnWallTempMax.Size = New System.Drawing.Size(54, 19)
        Me.NUD_WarnWallTempMax.Minimum = New Decimal(New Integer() {110, 0, 0, -2147483648})
        Me.NUD_WarnWallTempMax.Maximum = New Decimal(New Integer() {810, 0, 0, 0})
        Me.lblWarnWallTempMin.Location = New System.Drawing.Point(4, 47)
        Me.lblWarnWallTempMin.Name = "lblWarnWallTempMin"
        Me.lblWarnWallTempMin.Size = New System.Drawing.Size(36, 16)
        Me.NUD_WarnWallTempMin.Location = New System.Drawing.Point(42, 44)
        Me.NUD_WarnWallTempMin.Name = "NUD_WarnWallTempMin"
        Me.NUD_WarnWallTempMin.Size = New System.Drawing.Size(54, 19)
        Me.NUD_WarnWallTempMin.Minimum = New Decimal(New Integer() {110, 0, 0, -2147483648})
        Me.NUD_WarnWallTempMin.Maximum = New Decimal(New Integer() {810, 0, 0, 0})
        '
        'grb_WarnDev
        '
        Me.grb_WarnDev.Controls.Add(Me.grb_WarnDevTemp)
        Me.grb_WarnDev.Controls.Add(Me.grb_WarnDevHumi)
        Me.grb_WarnDev.Controls.Add(Me.grb_WarnDevPress)
        Me.grb_WarnDev.Controls.Add(Me.grb_WarnDevWallTemp)
        Me.grb_WarnDev.Location = New System.Drawing.Point(494, 407)
        Me.grb_WarnDev.Name = "grb_WarnDev"
        Me.grb_WarnDev.Size = New System.Drawing.Size(434, 100)
        Me.grb_WarnDev.TabStop = False
        '
        'grb_WarnDevTemp
        '
        Me.grb_WarnDevTemp.Controls.Add(Me.lblWarnDevTempMax)
        Me.grb_WarnDevTemp.Controls.Add(Me.NUD_WarnDevTempMax)
        Me.grb_WarnDevTemp.Controls.Add(Me.lblWarnDevTempMin)
        Me.grb_WarnDevTemp.Controls.Add(Me.NUD_WarnDevTempMin)
        Me.grb_WarnDevTemp.Location = New System.Drawing.Point(6, 18)
        Me.grb_WarnDevTemp.Name = "grb_WarnDevTemp"
        Me.grb_WarnDevTemp.Size = New System.Drawing.Size(102, 74)
        Me.grb_WarnDevTemp.TabStop = False
        Me.lblWarnDevTempMax.Location = New System.Drawing.Point(4, 21)
        Me.lblWarnDevTempMax.Name = "lblWarnDevTempMax"
        Me.lblWarnDevTempMax.Size = New System.Drawing.Size(36, 16)
        Me.NUD_WarnDevTempMax.Location = New System.Drawing.Point(42, 18)
        Me.NUD_WarnDevTempMax.Name = "NUD_WarnDevTempMax"
        Me.NUD_WarnDevTempMax.Size = New System.Drawing.Size(54, 19)
        Me.NUD_WarnDevTempMax.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUD_WarnDevTempMax.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.lblWarnDevTempMin.Location = New System.Drawing.Point(4, 47)
        Me.lblWarnDevTempMin.Name = "lblWarnDevTempMin"
        Me.lblWarnDevTempMin.Size = New System.Drawing.Size(36, 16)
        Me.NUD_WarnDevTempMin.Location = New System.Drawing.Point(42, 44)
        Me.NUD_WarnDevTempMin.Name = "NUD_WarnDevTempMin"
        Me.NUD_WarnDevTempMin.Size = New System.Drawing.Size(54, 19)
        Me.NUD_WarnDevTempMin.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUD_WarnDevTempMin.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'grb_WarnDevHumi
        '
        Me.grb_WarnDevHumi.Controls.Add(Me.lblWarnDevHumiMax)
        Me.grb_WarnDevHumi.Controls.Add(Me.NUD_WarnDevHumiMax)
        Me.grb_WarnDevHumi.Controls.Add(Me.lblWarnDevHumiMin)
        Me.grb_WarnDevHumi.Controls.Add(Me.NUD_WarnDevHumiMin)
        Me.grb_WarnDevHumi.Location = New System.Drawing.Point(112, 18)
        Me.grb_WarnDevHumi.Name = "grb_WarnDevHumi"
        Me.grb_WarnDevHumi.Size = New System.Drawing.Size(102, 74)
        Me.grb_WarnDevHumi.TabStop = False
        Me.lblWarnDevHumiMax.Location = New System.Drawing.Point(4, 21)
        Me.lblWarnDevHumiMax.Name = "lblWarnDevHumiMax"
        Me.lblWarnDevHumiMax.Size = New System.Drawing.Size(36, 16)
        Me.NUD_WarnDevHumiMax.Location = New System.Drawing.Point(42, 18)
        Me.NUD_WarnDevHumiMax.Name = "NUD_WarnDevHumiMax"
        Me.NUD_WarnDevHumiMax.Size = New System.Drawing.Size(54, 19)
        Me.NUD_WarnDevHumiMax.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUD_WarnDevHumiMax.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.lblWarnDevHumiMin.Location = New System.Drawing.Point(4, 47)
        Me.lblWarnDevHumiMin.Name = "lblWarnDevHumiMin"
        Me.lblWarnDevHumiMin.Size = New System.Drawing.Size(36, 16)
        Me.NUD_WarnDevHumiMin.Location = New System.Drawing.Point(42, 44)
        Me.NUD_WarnDevHumiMin.Name = "NUD_WarnDevHumiMin"
        Me.NUD_WarnDevHumiMin.Size = New System.Drawing.Size(54, 19)
        Me.NUD_WarnDevHumiMin.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUD_WarnDevHumiMin.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'grb_WarnDevPress
        '
        Me.grb_WarnDevPress.Controls.Add(Me.lblWarnDevPressMax)
        Me.grb_WarnDevPress.Controls.Add(Me.NUD_WarnDevPressMax)
        Me.grb_WarnDevPress.Controls.Add(Me.lblWarnDevPressMin)
        Me.grb_WarnDevPress.Controls.Add(Me.NUD_WarnDevPressMin)
        Me.grb_WarnDevPress.Location = New System.Drawing.Point(218, 18)
        Me.grb_WarnDevPress.Name = "grb_WarnDevPress"
        Me.grb_WarnDevPress.Size = New System.Drawing.Size(102, 74)
        Me.grb_WarnDevPress.TabStop = False
        Me.lblWarnDevPressMax.Location = New System.Drawing.Point(4, 21)
        Me.lblWarnDevPressMax.Name = "lblWarnDevPressMax"
        Me.lblWarnDevPressMax.Size = New System.Drawing.Size(36, 16)
        Me.NUD_WarnDevPressMax.Location = New System.Drawing.Point(42, 18)
        Me.NUD_WarnDevPressMax.Name = "NUD_WarnDevPressMax"
        Me.NUD_WarnDevPressMax.Size = New System.Drawing.Size(54, 19)
        Me.NUD_WarnDevPressMax.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUD_WarnDevPressMax.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.lblWarnDevPressMin.Location = New System.Drawing.Point(4, 47)
        Me.lblWarnDevPressMin.Name = "lblWarnDevPressMin"
        Me.lblWarnDevPressMin.Size = New System.Drawing.Size(36, 16)
        Me.NUD_WarnDevPressMin.Location = New System.Drawing.Point(42, 44)
        Me.NUD_WarnDevPressMin.Name = "NUD_WarnDevPressMin"
        Me.NUD_WarnDevPressMin.Size = New System.Drawing.Size(54, 19)
        Me.NUD_WarnDevPressMin.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUD_WarnDevPressMin.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'grb_WarnDevWallTemp
        '
        Me.grb_WarnDevWallTemp.Controls.Add(Me.lblWarnDevWallTempMax)
        Me.grb_WarnDevWallTemp.Controls.Add(Me.NUD_WarnDevWallTempMax)
        Me.grb_WarnDevWallTemp.Controls.Add(Me.lblWarnDevWallTempMin)
        Me.grb_WarnDevWallTemp.Controls.Add(Me.NUD_WarnDevWallTempMin)
        Me.grb_WarnDevWallTemp.Location = New System.Drawing.Point(324, 18)
        Me.grb_WarnDevWallTemp.Name = "grb_WarnDevWallTemp"
        Me.grb_WarnDevWallTemp.Size = New System.Drawing.Size(102, 74)
        Me.grb_WarnDevWallTemp.TabStop = False
        Me.lblWarnDevWallTempMax.Location = New System.Drawing.Point(4, 21)
        Me.lblWarnDevWallTempMax.Name = "lblWarnDevWallTempMax"
        Me.lblWarnDevWallTempMax.Size = New System.Drawing.Size(36, 16)
        Me.NUD_WarnDevWallTempMax.Location = New System.Drawing.Point(42, 18)
        Me.NUD_WarnDevWallTempMax.Name = "NUD_WarnDevWallTempMax"
        Me.NUD_WarnDevWallTempMax.Size = New System.Drawing.Size(54, 19)
        Me.NUD_WarnDevWallTempMax.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUD_WarnDevWallTempMax.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.lblWarnDevWallTempMin.Location = New System.Drawing.Point(4, 47)
        Me.lblWarnDevWallTempMin.Name = "lblWarnDevWallTempMin"
        Me.lblWarnDevWallTempMin.Size = New System.Drawing.Size(36, 16)
        Me.NUD_WarnDevWallTempMin.Location = New System.Drawing.Point(42, 44)
        Me.NUD_WarnDevWallTempMin.Name = "NUD_WarnDevWallTempMin"
        Me.NUD_WarnDevWallTempMin.Size = New System.Drawing.Size(54, 19)
        Me.NUD_WarnDevWallTempMin.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUD_WarnDevWallTempMin.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'grb_Graph
        '
        Me.grb_Graph.Controls.Add(Me.pic_Graph)
        Me.grb_Graph.Controls.Add(Me.pic_GraphPrint)
        Me.grb_Graph.Controls.Add(Me.cmd_LeftP)
        Me.grb_Graph.Controls.Add(Me.cmd_Left)
        Me.grb_Graph.Controls.Add(Me.cmd_Right)
        Me.grb_Graph.Controls.Add(Me.cmd_RightP)
        Me.grb_Graph.Controls.Add(Me.Label2)
        Me.grb_Graph.Controls.Add(Me.NUD_GTempMin)
        Me.grb_Graph.Controls.Add(Me.Label1)
        Me.grb_Graph.Controls.Add(Me.NUD_GTempMax)
        Me.grb_Graph.Controls.Add(Me.cmd_GOK)
        Me.grb_Graph.Controls.Add(Me.cmd_Graph)
        Me.grb_Graph.Location = New System.Drawing.Point(5, 510)
        Me.grb_Graph.Name = "grb_Graph"
        Me.grb_Graph.Size = New System.Drawing.Size(942, 168)
        Me.grb_Graph.TabStop = False
        '
        'pic_Graph
        '
        Me.pic_Graph.Location = New System.Drawing.Point(6, 15)
        Me.pic_Graph.Name = "pic_Graph"
        Me.pic_Graph.Size = New System.Drawing.Size(930, 126)
        Me.pic_Graph.BackColor = System.Drawing.Color.White
        '
        'pic_GraphPrint
        '
        Me.pic_GraphPrint.Location = New System.Drawing.Point(6, 15)
        Me.pic_GraphPrint.Name = "pic_GraphPrint"
        Me.pic_GraphPrint.Size = New System.Drawing.Size(930, 126)
        Me.pic_GraphPrint.BackColor = System.Drawing.Color.White
        Me.pic_GraphPrint.Visible = False
        '
        'cmd_LeftP
        '
        Me.cmd_LeftP.Location = New System.Drawing.Point(6, 143)
        Me.cmd_LeftP.Name = "cmd_LeftP"
        Me.cmd_LeftP.Size = New System.Drawing.Size(28, 22)
        '
        'cmd_Left
        '
        Me.cmd_Left.Location = New System.Drawing.Point(36, 143)
        Me.cmd_Left.Name = "cmd_Left"
        Me.cmd_Left.Size = New System.Drawing.Size(28, 22)
        '
        'cmd_Right
        '
        Me.cmd_Right.Location = New System.Drawing.Point(66, 143)
        Me.cmd_Right.Name = "cmd_Right"
        Me.cmd_Right.Size = New System.Drawing.Size(28, 22)
        '
        'cmd_RightP
        '
        Me.cmd_RightP.Location = New System.Drawing.Point(96, 143)
        Me.cmd_RightP.Name = "cmd_RightP"
        Me.cmd_RightP.Size = New System.Drawing.Size(28, 22)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(140, 147)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(200, 16)
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NUD_GTempMin
        '
        Me.NUD_GTempMin.Location = New System.Drawing.Point(344, 144)
        Me.NUD_GTempMin.Name = "NUD_GTempMin"
        Me.NUD_GTempMin.Size = New System.Drawing.Size(60, 19)
        Me.NUD_GTempMin.Minimum = New Decimal(New Integer() {110, 0, 0, -2147483648})
        Me.NUD_GTempMin.Maximum = New Decimal(New Integer() {800, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(406, 147)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(30, 16)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'NUD_GTempMax
        '
        Me.NUD_GTempMax.Location = New System.Drawing.Point(438, 144)
        Me.NUD_GTempMax.Name = "NUD_GTempMax"
        Me.NUD_GTempMax.Size = New System.Drawing.Size(60, 19)
        Me.NUD_GTempMax.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NUD_GTempMax.Maximum = New Decimal(New Integer() {810, 0, 0, 0})
        '
        'cmd_GOK
        '
        Me.cmd_GOK.Location = New System.Drawing.Point(502, 142)
        Me.cmd_GOK.Name = "cmd_GOK"
        Me.cmd_GOK.Size = New System.Drawing.Size(50, 22)
        '
        'cmd_Graph
        '
        Me.cmd_Graph.Location = New System.Drawing.Point(806, 142)
        Me.cmd_Graph.Name = "cmd_Graph"
        Me.cmd_Graph.Size = New System.Drawing.Size(130, 24)
        Me.cmd_Graph.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'grb_GraphEdit
        '
        Me.grb_GraphEdit.Controls.Add(Me.Pic_GE)
        Me.grb_GraphEdit.Controls.Add(Me.lblCurInf)
        Me.grb_GraphEdit.Controls.Add(Me.grb_GraphShori)
        Me.grb_GraphEdit.Controls.Add(Me.cmd_Ok)
        Me.grb_GraphEdit.Controls.Add(Me.cmd_GECancel)
        Me.grb_GraphEdit.Controls.Add(Me.cmd_GE_LeftP)
        Me.grb_GraphEdit.Controls.Add(Me.cmd_GE_Left)
        Me.grb_GraphEdit.Controls.Add(Me.cmd_GE_Right)
        Me.grb_GraphEdit.Controls.Add(Me.cmd_GE_RightP)
        Me.grb_GraphEdit.Controls.Add(Me.GroupBox4)
        Me.grb_GraphEdit.Controls.Add(Me.GroupBox5)
        Me.grb_GraphEdit.Location = New System.Drawing.Point(5, 80)
        Me.grb_GraphEdit.Name = "grb_GraphEdit"
        Me.grb_GraphEdit.Size = New System.Drawing.Size(942, 520)
        Me.grb_GraphEdit.Visible = False
        Me.grb_GraphEdit.TabStop = False
        '
        'Pic_GE
        '
        Me.Pic_GE.Location = New System.Drawing.Point(6, 14)
        Me.Pic_GE.Name = "Pic_GE"
        Me.Pic_GE.Size = New System.Drawing.Size(830, 352)
        Me.Pic_GE.BackColor = System.Drawing.Color.White
        '
        'lblCurInf
        '
        Me.lblCurInf.Location = New System.Drawing.Point(60, 40)
        Me.lblCurInf.Name = "lblCurInf"
        Me.lblCurInf.Size = New System.Drawing.Size(10, 12)
        Me.lblCurInf.AutoSize = True
        Me.lblCurInf.BackColor = System.Drawing.SystemColors.Info
        Me.lblCurInf.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCurInf.Visible = False
        '
        'grb_GraphShori
        '
        Me.grb_GraphShori.Controls.Add(Me.GroupBox3)
        Me.grb_GraphShori.Location = New System.Drawing.Point(840, 8)
        Me.grb_GraphShori.Name = "grb_GraphShori"
        Me.grb_GraphShori.Size = New System.Drawing.Size(98, 286)
        Me.grb_GraphShori.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Rab_Temp)
        Me.GroupBox3.Controls.Add(Me.Rab_Humi)
        Me.GroupBox3.Controls.Add(Me.Rab_Press)
        Me.GroupBox3.Controls.Add(Me.Rab_WallTemp)
        Me.GroupBox3.Location = New System.Drawing.Point(2, 14)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(94, 88)
        Me.GroupBox3.TabStop = False
        Me.Rab_Temp.Location = New System.Drawing.Point(6, 12)
        Me.Rab_Temp.Name = "Rab_Temp"
        Me.Rab_Temp.Size = New System.Drawing.Size(84, 18)
        Me.Rab_Humi.Location = New System.Drawing.Point(6, 30)
        Me.Rab_Humi.Name = "Rab_Humi"
        Me.Rab_Humi.Size = New System.Drawing.Size(84, 18)
        Me.Rab_Press.Location = New System.Drawing.Point(6, 48)
        Me.Rab_Press.Name = "Rab_Press"
        Me.Rab_Press.Size = New System.Drawing.Size(84, 18)
        Me.Rab_WallTemp.Location = New System.Drawing.Point(6, 66)
        Me.Rab_WallTemp.Name = "Rab_WallTemp"
        Me.Rab_WallTemp.Size = New System.Drawing.Size(84, 18)
        '
        'cmd_Ok
        '
        Me.cmd_Ok.Location = New System.Drawing.Point(842, 300)
        Me.cmd_Ok.Name = "cmd_Ok"
        Me.cmd_Ok.Size = New System.Drawing.Size(94, 40)
        Me.cmd_Ok.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmd_Ok.Enabled = False
        '
        'cmd_GECancel
        '
        Me.cmd_GECancel.Location = New System.Drawing.Point(842, 344)
        Me.cmd_GECancel.Name = "cmd_GECancel"
        Me.cmd_GECancel.Size = New System.Drawing.Size(94, 40)
        Me.cmd_GECancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmd_GECancel.Enabled = False
        '
        'cmd_GE_LeftP
        '
        Me.cmd_GE_LeftP.Location = New System.Drawing.Point(6, 368)
        Me.cmd_GE_LeftP.Name = "cmd_GE_LeftP"
        Me.cmd_GE_LeftP.Size = New System.Drawing.Size(28, 22)
        '
        'cmd_GE_Left
        '
        Me.cmd_GE_Left.Location = New System.Drawing.Point(36, 368)
        Me.cmd_GE_Left.Name = "cmd_GE_Left"
        Me.cmd_GE_Left.Size = New System.Drawing.Size(28, 22)
        '
        'cmd_GE_Right
        '
        Me.cmd_GE_Right.Location = New System.Drawing.Point(778, 368)
        Me.cmd_GE_Right.Name = "cmd_GE_Right"
        Me.cmd_GE_Right.Size = New System.Drawing.Size(28, 22)
        '
        'cmd_GE_RightP
        '
        Me.cmd_GE_RightP.Location = New System.Drawing.Point(808, 368)
        Me.cmd_GE_RightP.Name = "cmd_GE_RightP"
        Me.cmd_GE_RightP.Size = New System.Drawing.Size(28, 22)
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Lab_GE_TimeT)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Time)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Temp_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Temp)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Humi_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Humi)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Press_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Press)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_WallTemp_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_WallTemp)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Ref_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Ref)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_SOAK_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_SOAK)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_TS_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_TS)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Pause_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Pause)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Wind_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Wind)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Sample_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Sample)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_DevMax_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_DevMax)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_DevMin_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_DevMin)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 392)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(560, 122)
        Me.GroupBox4.TabStop = False
        Me.Lab_GE_TimeT.Location = New System.Drawing.Point(6, 16)
        Me.Lab_GE_TimeT.Name = "Lab_GE_TimeT"
        Me.Lab_GE_TimeT.Size = New System.Drawing.Size(90, 16)
        Me.Lab_GE_Time.Location = New System.Drawing.Point(98, 16)
        Me.Lab_GE_Time.Name = "Lab_GE_Time"
        Me.Lab_GE_Time.Size = New System.Drawing.Size(88, 16)
        Me.Lab_GE_Temp_T.Location = New System.Drawing.Point(6, 36)
        Me.Lab_GE_Temp_T.Name = "Lab_GE_Temp_T"
        Me.Lab_GE_Temp_T.Size = New System.Drawing.Size(90, 16)
        Me.Lab_GE_Temp.Location = New System.Drawing.Point(98, 36)
        Me.Lab_GE_Temp.Name = "Lab_GE_Temp"
        Me.Lab_GE_Temp.Size = New System.Drawing.Size(88, 16)
        Me.Lab_GE_Humi_T.Location = New System.Drawing.Point(6, 56)
        Me.Lab_GE_Humi_T.Name = "Lab_GE_Humi_T"
        Me.Lab_GE_Humi_T.Size = New System.Drawing.Size(90, 16)
        Me.Lab_GE_Humi.Location = New System.Drawing.Point(98, 56)
        Me.Lab_GE_Humi.Name = "Lab_GE_Humi"
        Me.Lab_GE_Humi.Size = New System.Drawing.Size(88, 16)
        Me.Lab_GE_Press_T.Location = New System.Drawing.Point(6, 76)
        Me.Lab_GE_Press_T.Name = "Lab_GE_Press_T"
        Me.Lab_GE_Press_T.Size = New System.Drawing.Size(90, 16)
        Me.Lab_GE_Press.Location = New System.Drawing.Point(98, 76)
        Me.Lab_GE_Press.Name = "Lab_GE_Press"
        Me.Lab_GE_Press.Size = New System.Drawing.Size(88, 16)
        Me.Lab_GE_WallTemp_T.Location = New System.Drawing.Point(6, 96)
        Me.Lab_GE_WallTemp_T.Name = "Lab_GE_WallTemp_T"
        Me.Lab_GE_WallTemp_T.Size = New System.Drawing.Size(90, 16)
        Me.Lab_GE_WallTemp.Location = New System.Drawing.Point(98, 96)
        Me.Lab_GE_WallTemp.Name = "Lab_GE_WallTemp"
        Me.Lab_GE_WallTemp.Size = New System.Drawing.Size(88, 16)
        Me.Lab_GE_Ref_T.Location = New System.Drawing.Point(190, 16)
        Me.Lab_GE_Ref_T.Name = "Lab_GE_Ref_T"
        Me.Lab_GE_Ref_T.Size = New System.Drawing.Size(90, 16)
        Me.Lab_GE_Ref.Location = New System.Drawing.Point(282, 16)
        Me.Lab_GE_Ref.Name = "Lab_GE_Ref"
        Me.Lab_GE_Ref.Size = New System.Drawing.Size(88, 16)
        Me.Lab_GE_SOAK_T.Location = New System.Drawing.Point(190, 36)
        Me.Lab_GE_SOAK_T.Name = "Lab_GE_SOAK_T"
        Me.Lab_GE_SOAK_T.Size = New System.Drawing.Size(90, 16)
        Me.Lab_GE_SOAK.Location = New System.Drawing.Point(282, 36)
        Me.Lab_GE_SOAK.Name = "Lab_GE_SOAK"
        Me.Lab_GE_SOAK.Size = New System.Drawing.Size(88, 16)
        Me.Lab_GE_TS_T.Location = New System.Drawing.Point(190, 56)
        Me.Lab_GE_TS_T.Name = "Lab_GE_TS_T"
        Me.Lab_GE_TS_T.Size = New System.Drawing.Size(90, 16)
        Me.Lab_GE_TS.Location = New System.Drawing.Point(282, 56)
        Me.Lab_GE_TS.Name = "Lab_GE_TS"
        Me.Lab_GE_TS.Size = New System.Drawing.Size(88, 16)
        Me.Lab_GE_Pause_T.Location = New System.Drawing.Point(190, 76)
        Me.Lab_GE_Pause_T.Name = "Lab_GE_Pause_T"
        Me.Lab_GE_Pause_T.Size = New System.Drawing.Size(90, 16)
        Me.Lab_GE_Pause.Location = New System.Drawing.Point(282, 76)
        Me.Lab_GE_Pause.Name = "Lab_GE_Pause"
        Me.Lab_GE_Pause.Size = New System.Drawing.Size(88, 16)
        Me.Lab_GE_Wind_T.Location = New System.Drawing.Point(190, 96)
        Me.Lab_GE_Wind_T.Name = "Lab_GE_Wind_T"
        Me.Lab_GE_Wind_T.Size = New System.Drawing.Size(90, 16)
        Me.Lab_GE_Wind.Location = New System.Drawing.Point(282, 96)
        Me.Lab_GE_Wind.Name = "Lab_GE_Wind"
        Me.Lab_GE_Wind.Size = New System.Drawing.Size(88, 16)
        Me.Lab_GE_Sample_T.Location = New System.Drawing.Point(374, 16)
        Me.Lab_GE_Sample_T.Name = "Lab_GE_Sample_T"
        Me.Lab_GE_Sample_T.Size = New System.Drawing.Size(90, 16)
        Me.Lab_GE_Sample.Location = New System.Drawing.Point(466, 16)
        Me.Lab_GE_Sample.Name = "Lab_GE_Sample"
        Me.Lab_GE_Sample.Size = New System.Drawing.Size(88, 16)
        Me.Lab_GE_DevMax_T.Location = New System.Drawing.Point(374, 36)
        Me.Lab_GE_DevMax_T.Name = "Lab_GE_DevMax_T"
        Me.Lab_GE_DevMax_T.Size = New System.Drawing.Size(90, 16)
        Me.Lab_GE_DevMax.Location = New System.Drawing.Point(466, 36)
        Me.Lab_GE_DevMax.Name = "Lab_GE_DevMax"
        Me.Lab_GE_DevMax.Size = New System.Drawing.Size(88, 16)
        Me.Lab_GE_DevMin_T.Location = New System.Drawing.Point(374, 56)
        Me.Lab_GE_DevMin_T.Name = "Lab_GE_DevMin_T"
        Me.Lab_GE_DevMin_T.Size = New System.Drawing.Size(90, 16)
        Me.Lab_GE_DevMin.Location = New System.Drawing.Point(466, 56)
        Me.Lab_GE_DevMin.Name = "Lab_GE_DevMin"
        Me.Lab_GE_DevMin.Size = New System.Drawing.Size(88, 16)
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Lab_GE_TempH_T)
        Me.GroupBox5.Controls.Add(Me.Lab_GE_TempH)
        Me.GroupBox5.Controls.Add(Me.Lab_GE_HumiH_H)
        Me.GroupBox5.Controls.Add(Me.Lab_GE_HumiH)
        Me.GroupBox5.Controls.Add(Me.Lab_GE_PressH_T)
        Me.GroupBox5.Controls.Add(Me.Lab_GE_PressH)
        Me.GroupBox5.Controls.Add(Me.Lab_GE_ScrTime_T)
        Me.GroupBox5.Controls.Add(Me.Lab_GE_ScrTime)
        Me.GroupBox5.Controls.Add(Me.Lab_GE_TempGrid_T)
        Me.GroupBox5.Controls.Add(Me.Lab_GE_TempGrid)
        Me.GroupBox5.Controls.Add(Me.Lab_GE_HumiGrid_T)
        Me.GroupBox5.Controls.Add(Me.Lab_GE_HumiGrid)
        Me.GroupBox5.Controls.Add(Me.Lab_GE_PressGrid_T)
        Me.GroupBox5.Controls.Add(Me.Lab_GE_PressGrid)
        Me.GroupBox5.Controls.Add(Me.Lab_GE_TimeGrid_T)
        Me.GroupBox5.Controls.Add(Me.Lab_GE_TimeGrid)
        Me.GroupBox5.Controls.Add(Me.cmd_PgmGraphInit)
        Me.GroupBox5.Location = New System.Drawing.Point(572, 392)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(364, 122)
        Me.GroupBox5.TabStop = False
        Me.Lab_GE_TempH_T.Location = New System.Drawing.Point(6, 16)
        Me.Lab_GE_TempH_T.Name = "Lab_GE_TempH_T"
        Me.Lab_GE_TempH_T.Size = New System.Drawing.Size(104, 16)
        Me.Lab_GE_TempH.Location = New System.Drawing.Point(112, 16)
        Me.Lab_GE_TempH.Name = "Lab_GE_TempH"
        Me.Lab_GE_TempH.Size = New System.Drawing.Size(68, 16)
        Me.Lab_GE_HumiH_H.Location = New System.Drawing.Point(6, 36)
        Me.Lab_GE_HumiH_H.Name = "Lab_GE_HumiH_H"
        Me.Lab_GE_HumiH_H.Size = New System.Drawing.Size(104, 16)
        Me.Lab_GE_HumiH.Location = New System.Drawing.Point(112, 36)
        Me.Lab_GE_HumiH.Name = "Lab_GE_HumiH"
        Me.Lab_GE_HumiH.Size = New System.Drawing.Size(68, 16)
        Me.Lab_GE_PressH_T.Location = New System.Drawing.Point(6, 56)
        Me.Lab_GE_PressH_T.Name = "Lab_GE_PressH_T"
        Me.Lab_GE_PressH_T.Size = New System.Drawing.Size(104, 16)
        Me.Lab_GE_PressH.Location = New System.Drawing.Point(112, 56)
        Me.Lab_GE_PressH.Name = "Lab_GE_PressH"
        Me.Lab_GE_PressH.Size = New System.Drawing.Size(68, 16)
        Me.Lab_GE_ScrTime_T.Location = New System.Drawing.Point(6, 76)
        Me.Lab_GE_ScrTime_T.Name = "Lab_GE_ScrTime_T"
        Me.Lab_GE_ScrTime_T.Size = New System.Drawing.Size(104, 16)
        Me.Lab_GE_ScrTime.Location = New System.Drawing.Point(112, 76)
        Me.Lab_GE_ScrTime.Name = "Lab_GE_ScrTime"
        Me.Lab_GE_ScrTime.Size = New System.Drawing.Size(68, 16)
        Me.Lab_GE_TempGrid_T.Location = New System.Drawing.Point(184, 16)
        Me.Lab_GE_TempGrid_T.Name = "Lab_GE_TempGrid_T"
        Me.Lab_GE_TempGrid_T.Size = New System.Drawing.Size(104, 16)
        Me.Lab_GE_TempGrid.Location = New System.Drawing.Point(290, 16)
        Me.Lab_GE_TempGrid.Name = "Lab_GE_TempGrid"
        Me.Lab_GE_TempGrid.Size = New System.Drawing.Size(68, 16)
        Me.Lab_GE_HumiGrid_T.Location = New System.Drawing.Point(184, 36)
        Me.Lab_GE_HumiGrid_T.Name = "Lab_GE_HumiGrid_T"
        Me.Lab_GE_HumiGrid_T.Size = New System.Drawing.Size(104, 16)
        Me.Lab_GE_HumiGrid.Location = New System.Drawing.Point(290, 36)
        Me.Lab_GE_HumiGrid.Name = "Lab_GE_HumiGrid"
        Me.Lab_GE_HumiGrid.Size = New System.Drawing.Size(68, 16)
        Me.Lab_GE_PressGrid_T.Location = New System.Drawing.Point(184, 56)
        Me.Lab_GE_PressGrid_T.Name = "Lab_GE_PressGrid_T"
        Me.Lab_GE_PressGrid_T.Size = New System.Drawing.Size(104, 16)
        Me.Lab_GE_PressGrid.Location = New System.Drawing.Point(290, 56)
        Me.Lab_GE_PressGrid.Name = "Lab_GE_PressGrid"
        Me.Lab_GE_PressGrid.Size = New System.Drawing.Size(68, 16)
        Me.Lab_GE_TimeGrid_T.Location = New System.Drawing.Point(184, 76)
        Me.Lab_GE_TimeGrid_T.Name = "Lab_GE_TimeGrid_T"
        Me.Lab_GE_TimeGrid_T.Size = New System.Drawing.Size(104, 16)
        Me.Lab_GE_TimeGrid.Location = New System.Drawing.Point(290, 76)
        Me.Lab_GE_TimeGrid.Name = "Lab_GE_TimeGrid"
        Me.Lab_GE_TimeGrid.Size = New System.Drawing.Size(68, 16)
        Me.cmd_PgmGraphInit.Location = New System.Drawing.Point(6, 96)
        Me.cmd_PgmGraphInit.Name = "cmd_PgmGraphInit"
        Me.cmd_PgmGraphInit.Size = New System.Drawing.Size(120, 22)
        '
        'FrmEditCustom
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(944, 681)
        Me.Controls.Add(Me.grb_GraphEdit)
        Me.Controls.Add(Me.grb_Graph)
        Me.Controls.Add(Me.grb_WarnDev)
        Me.Controls.Add(Me.grb_Warn)
        Me.Controls.Add(Me.grb_Exit)
        Me.Controls.Add(Me.grb_Count)
        Me.Controls.Add(Me.grb_Start)
        Me.Controls.Add(Me.grb_List)
        Me.Controls.Add(Me.cmd_Save)
        Me.Controls.Add(Me.Cmd_Print)
        Me.Controls.Add(Me.txt_SumTimeG)
        Me.Controls.Add(Me.lbl_SumTimeG)
        Me.Controls.Add(Me.txt_SumTime)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txt_PrgMemo)
        Me.Controls.Add(Me.lab_PrgMemo_T)
        Me.Controls.Add(Me.txt_PrgName)
        Me.Controls.Add(Me.lab_PrgName_T)
        Me.Controls.Add(Me.txt_PrgNo)
        Me.Controls.Add(Me.lab_PrgNo_T)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "FrmEditCustom"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        AddHandler Me.tsmFile_Open.Click, AddressOf Me.tsmFile_Open_Click
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.CMS_List.ResumeLayout(False)
        CType(Me.NUD_StartTemp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_StartHumi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_StartPress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_StartWallTemp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Count1F, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Count1T, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Count1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Count2F, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Count2T, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Count2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_PGMNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_ConNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_WarnTempMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_WarnTempMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_WarnHumiMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_WarnHumiMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_WarnPressMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_WarnPressMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_WarnWallTempMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_WarnWallTempMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_WarnDevTempMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_WarnDevTempMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_WarnDevHumiMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_WarnDevHumiMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_WarnDevPressMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_WarnDevPressMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_WarnDevWallTempMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_WarnDevWallTempMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_Graph, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_GraphPrint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_GTempMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_GTempMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_GE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grb_List.ResumeLayout(False)
        Me.grb_List.PerformLayout()
        Me.grb_Start.ResumeLayout(False)
        Me.grb_Start.PerformLayout()
        Me.grb_Count.ResumeLayout(False)
        Me.grb_Count.PerformLayout()
        Me.grb_Exit.ResumeLayout(False)
        Me.grb_Exit.PerformLayout()
        Me.grb_Warn.ResumeLayout(False)
        Me.grb_Warn.PerformLayout()
        Me.grb_WarnTemp.ResumeLayout(False)
        Me.grb_WarnTemp.PerformLayout()
        Me.grb_WarnHumi.ResumeLayout(False)
        Me.grb_WarnHumi.PerformLayout()
        Me.grb_WarnPress.ResumeLayout(False)
        Me.grb_WarnPress.PerformLayout()
        Me.grb_WarnWallTemp.ResumeLayout(False)
        Me.grb_WarnWallTemp.PerformLayout()
        Me.grb_WarnDev.ResumeLayout(False)
        Me.grb_WarnDev.PerformLayout()
        Me.grb_WarnDevTemp.ResumeLayout(False)
        Me.grb_WarnDevTemp.PerformLayout()
        Me.grb_WarnDevHumi.ResumeLayout(False)
        Me.grb_WarnDevHumi.PerformLayout()
        Me.grb_WarnDevPress.ResumeLayout(False)
        Me.grb_WarnDevPress.PerformLayout()
        Me.grb_WarnDevWallTemp.ResumeLayout(False)
        Me.grb_WarnDevWallTemp.PerformLayout()
        Me.grb_Graph.ResumeLayout(False)
        Me.grb_Graph.PerformLayout()
        Me.grb_GraphEdit.ResumeLayout(False)
        Me.grb_GraphEdit.PerformLayout()
        Me.grb_GraphShori.ResumeLayout(False)
        Me.grb_GraphShori.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
