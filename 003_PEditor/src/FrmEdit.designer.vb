Partial Class FrmEdit
    Inherits System.Windows.Forms.Form

    Public Sub New()

        InitializeComponent()

        ' The step grid's control arrays are sized once: 29 header labels, seven rows of cells, the
        ' graph-edit mode buttons 1 to 8 and the 29-field copy buffer. MakeList and MakeGraph fill
        ' them on every Load and remove the previous controls through these same arrays.
        ReDim Lab_Hd(28), str_CopyData(28), Cmd_GS(8)
        ReDim cmd_Step(6), txt_Temp(6), txt_Humi(6), txt_TimeH(6), txt_TimeM(6), txt_TimeS(6), cmb_Temp(6), cmb_Humi(6), txt_Ref(6)
        ReDim cmb_Soak(6), cmb_Sample(6), txt_DevMax(6), txt_DevMin(6), cmb_Pause(6), cmb_Wind(6), cmb_Heater(6), cmb_Dehu(6), cmb_SubHu(6)
        ReDim cmb_AutoDrain(6), txt_TSON(6), txt_Press(6), cmb_PressCtrl(6), cmb_Vent(6), cmb_Press(6), txt_InertCnt(6), txt_InertMax(6), txt_InertMin(6)

    End Sub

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
        Me.TSM_List_Clera = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_List_Add = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_List_Del = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSM_List_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_List_Pase = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSM_List_CopyIns = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.lab_PrgName_T = New System.Windows.Forms.Label()
        Me.txt_PrgName = New System.Windows.Forms.TextBox()
        Me.lab_PrgNo_T = New System.Windows.Forms.Label()
        Me.txt_PrgNo = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_SumTime = New System.Windows.Forms.TextBox()
        Me.lbl_SumTimeG = New System.Windows.Forms.Label()
        Me.txt_SumTimeG = New System.Windows.Forms.TextBox()
        Me.lab_PrgMemo_T = New System.Windows.Forms.Label()
        Me.txt_PrgMemo = New System.Windows.Forms.TextBox()
        Me.Cmd_Print = New System.Windows.Forms.Button()
        Me.cmd_Save = New System.Windows.Forms.Button()
        Me.cmd_Graph = New System.Windows.Forms.Button()
        Me.cmd_Ok = New System.Windows.Forms.Button()
        Me.cmd_GECancel = New System.Windows.Forms.Button()
        Me.grb_List = New System.Windows.Forms.GroupBox()
        Me.VSB_List = New System.Windows.Forms.VScrollBar()
        Me.grb_GraphEdit = New System.Windows.Forms.GroupBox()
        Me.lblCurInf = New System.Windows.Forms.Label()
        Me.grb_GraphShori = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Rab_Temp = New System.Windows.Forms.RadioButton()
        Me.Rab_Humi = New System.Windows.Forms.RadioButton()
        Me.Rab_Press = New System.Windows.Forms.RadioButton()
        Me.cmd_PgmGraphInit = New System.Windows.Forms.Button()
        Me.cmd_GE_LeftP = New System.Windows.Forms.Button()
        Me.cmd_GE_Left = New System.Windows.Forms.Button()
        Me.cmd_GE_Right = New System.Windows.Forms.Button()
        Me.cmd_GE_RightP = New System.Windows.Forms.Button()
        Me.Pic_GE = New System.Windows.Forms.PictureBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Lab_GE_TimeT = New System.Windows.Forms.Label()
        Me.Lab_GE_Time = New System.Windows.Forms.Label()
        Me.Lab_GE_Temp_T = New System.Windows.Forms.Label()
        Me.Lab_GE_Temp = New System.Windows.Forms.Label()
        Me.Lab_GE_Humi_T = New System.Windows.Forms.Label()
        Me.Lab_GE_Humi = New System.Windows.Forms.Label()
        Me.Lab_GE_Press_T = New System.Windows.Forms.Label()
        Me.Lab_GE_Press = New System.Windows.Forms.Label()
        Me.Lab_GE_Ref_T = New System.Windows.Forms.Label()
        Me.Lab_GE_Ref = New System.Windows.Forms.Label()
        Me.Lab_GE_InertMin_T = New System.Windows.Forms.Label()
        Me.Lab_GE_InertMin = New System.Windows.Forms.Label()
        Me.Lab_GE_SOAK_T = New System.Windows.Forms.Label()
        Me.Lab_GE_SOAK = New System.Windows.Forms.Label()
        Me.Lab_GE_TS_T = New System.Windows.Forms.Label()
        Me.Lab_GE_TS = New System.Windows.Forms.Label()
        Me.Lab_GE_Sample_T = New System.Windows.Forms.Label()
        Me.Lab_GE_Sample = New System.Windows.Forms.Label()
        Me.Lab_GE_PressCtrl_T = New System.Windows.Forms.Label()
        Me.Lab_GE_PressCtrl = New System.Windows.Forms.Label()
        Me.Lab_GE_DevMax_T = New System.Windows.Forms.Label()
        Me.Lab_GE_DevMax = New System.Windows.Forms.Label()
        Me.Lab_GE_Vent_T = New System.Windows.Forms.Label()
        Me.Lab_GE_Vent = New System.Windows.Forms.Label()
        Me.Lab_GE_DevMin_T = New System.Windows.Forms.Label()
        Me.Lab_GE_DevMin = New System.Windows.Forms.Label()
        Me.Lab_GE_InertCnt_T = New System.Windows.Forms.Label()
        Me.Lab_GE_InertCnt = New System.Windows.Forms.Label()
        Me.Lab_GE_Pause_T = New System.Windows.Forms.Label()
        Me.Lab_GE_Pause = New System.Windows.Forms.Label()
        Me.Lab_GE_Wind_T = New System.Windows.Forms.Label()
        Me.Lab_GE_Wind = New System.Windows.Forms.Label()
        Me.Lab_GE_InertMax_T = New System.Windows.Forms.Label()
        Me.Lab_GE_InertMax = New System.Windows.Forms.Label()
        Me.Lab_GE_Heater_T = New System.Windows.Forms.Label()
        Me.Lab_GE_Heater = New System.Windows.Forms.Label()
        Me.Lab_GE_Dehu_T = New System.Windows.Forms.Label()
        Me.Lab_GE_Dehu = New System.Windows.Forms.Label()
        Me.Lab_GE_SubHu_T = New System.Windows.Forms.Label()
        Me.Lab_GE_SubHu = New System.Windows.Forms.Label()
        Me.Lab_GE_AutoDrain_T = New System.Windows.Forms.Label()
        Me.Lab_GE_AutoDrain = New System.Windows.Forms.Label()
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
        Me.grb_Start = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmb_StartTemp = New System.Windows.Forms.ComboBox()
        Me.NUD_StartTemp = New System.Windows.Forms.NumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmb_StartHumi = New System.Windows.Forms.ComboBox()
        Me.NUD_StartHumi = New System.Windows.Forms.NumericUpDown()
        Me.lbl_StartPress = New System.Windows.Forms.Label()
        Me.cmb_StartPress = New System.Windows.Forms.ComboBox()
        Me.NUD_StartPress = New System.Windows.Forms.NumericUpDown()
        Me.grb_Exit = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_Exit_Syori = New System.Windows.Forms.ComboBox()
        Me.lblPGMNo = New System.Windows.Forms.Label()
        Me.NUD_PGMNo = New System.Windows.Forms.NumericUpDown()
        Me.lblConNo = New System.Windows.Forms.Label()
        Me.NUD_ConNo = New System.Windows.Forms.NumericUpDown()
        Me.grb_Count = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmb_Count1 = New System.Windows.Forms.ComboBox()
        Me.NUD_Count1F = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.NUD_Count1T = New System.Windows.Forms.NumericUpDown()
        Me.NUD_Count1 = New System.Windows.Forms.NumericUpDown()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmb_Count2 = New System.Windows.Forms.ComboBox()
        Me.NUD_Count2F = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.NUD_Count2T = New System.Windows.Forms.NumericUpDown()
        Me.NUD_Count2 = New System.Windows.Forms.NumericUpDown()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.grb_Warn = New System.Windows.Forms.GroupBox()
        Me.grb_WarnDev = New System.Windows.Forms.GroupBox()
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
        Me.grb_Graph = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.NUD_GTempMin = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NUD_GTempMax = New System.Windows.Forms.NumericUpDown()
        Me.Lab_GPress = New System.Windows.Forms.Label()
        Me.NUD_GPressMin = New System.Windows.Forms.NumericUpDown()
        Me.Lab_GPress_Kara = New System.Windows.Forms.Label()
        Me.NUD_GPressMax = New System.Windows.Forms.NumericUpDown()
        Me.cmd_GOK = New System.Windows.Forms.Button()
        Me.cmd_LeftP = New System.Windows.Forms.Button()
        Me.cmd_Left = New System.Windows.Forms.Button()
        Me.cmd_Right = New System.Windows.Forms.Button()
        Me.cmd_RightP = New System.Windows.Forms.Button()
        Me.pic_Graph = New System.Windows.Forms.PictureBox()
        Me.pic_GraphPrint = New System.Windows.Forms.PictureBox()
        Me.SuspendLayout()
        'MenuStrip1
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFile, Me.tsmEdit, Me.TSM_HELP, Me.TSM_LANGUAGE})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Size = New System.Drawing.Size(944, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Name = "MenuStrip1"
        'tsmFile
        Me.tsmFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFile_Open, Me.tsmFile_Update, Me.tsmFile_Save, Me.ToolStripSeparator1, Me.tsmFile_End})
        Me.tsmFile.Name = "tsmFile"
        'tsmFile_Open
        Me.tsmFile_Open.Name = "tsmFile_Open"
        'tsmFile_Update
        Me.tsmFile_Update.Name = "tsmFile_Update"
        'tsmFile_Save
        Me.tsmFile_Save.Name = "tsmFile_Save"
        'ToolStripSeparator1
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        'tsmFile_End
        Me.tsmFile_End.Name = "tsmFile_End"
        'tsmEdit
        Me.tsmEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_Edit_Chang})
        Me.tsmEdit.Name = "tsmEdit"
        'TSM_Edit_Chang
        Me.TSM_Edit_Chang.Name = "TSM_Edit_Chang"
        'TSM_HELP
        Me.TSM_HELP.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_Help_Ver})
        Me.TSM_HELP.Name = "TSM_HELP"
        'TSM_Help_Ver
        Me.TSM_Help_Ver.Name = "TSM_Help_Ver"
        'TSM_LANGUAGE
        Me.TSM_LANGUAGE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_Language_J, Me.TSM_Language_E})
        Me.TSM_LANGUAGE.Name = "TSM_LANGUAGE"
        'TSM_Language_J
        Me.TSM_Language_J.Name = "TSM_Language_J"
        'TSM_Language_E
        Me.TSM_Language_E.Name = "TSM_Language_E"
        'LanguageLToolStripMenuItem
        Me.LanguageLToolStripMenuItem.Name = "LanguageLToolStripMenuItem"
        'CMS_List
        Me.CMS_List.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_List_Clera, Me.TSM_List_Add, Me.TSM_List_Del, Me.ToolStripSeparator2, Me.TSM_List_Copy, Me.TSM_List_Pase, Me.ToolStripSeparator3, Me.TSM_List_CopyIns})
        Me.CMS_List.Name = "CMS_List"
        'TSM_List_Clera
        Me.TSM_List_Clera.Name = "TSM_List_Clera"
        'TSM_List_Add
        Me.TSM_List_Add.Name = "TSM_List_Add"
        'TSM_List_Del
        Me.TSM_List_Del.Name = "TSM_List_Del"
        'ToolStripSeparator2
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        'TSM_List_Copy
        Me.TSM_List_Copy.Name = "TSM_List_Copy"
        'TSM_List_Pase
        Me.TSM_List_Pase.Name = "TSM_List_Pase"
        'ToolStripSeparator3
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        'TSM_List_CopyIns
        Me.TSM_List_CopyIns.Name = "TSM_List_CopyIns"
        'SaveFileDialog
        'OpenFileDialog
        'PrintDialog1
        Me.PrintDialog1.UseEXDialog = True
        'PrintDocument1
        'lab_PrgName_T
        Me.lab_PrgName_T.Location = New System.Drawing.Point(8, 32)
        Me.lab_PrgName_T.Name = "lab_PrgName_T"
        Me.lab_PrgName_T.Size = New System.Drawing.Size(70, 16)
        'txt_PrgName
        Me.txt_PrgName.Location = New System.Drawing.Point(80, 29)
        Me.txt_PrgName.Name = "txt_PrgName"
        Me.txt_PrgName.Size = New System.Drawing.Size(130, 19)
        Me.txt_PrgName.TabIndex = 1
        'lab_PrgNo_T
        Me.lab_PrgNo_T.Location = New System.Drawing.Point(218, 32)
        Me.lab_PrgNo_T.Name = "lab_PrgNo_T"
        Me.lab_PrgNo_T.Size = New System.Drawing.Size(50, 16)
        'txt_PrgNo
        Me.txt_PrgNo.Location = New System.Drawing.Point(270, 29)
        Me.txt_PrgNo.Name = "txt_PrgNo"
        Me.txt_PrgNo.Size = New System.Drawing.Size(40, 19)
        Me.txt_PrgNo.ReadOnly = True
        Me.txt_PrgNo.TabStop = False
        'Label11
        Me.Label11.Location = New System.Drawing.Point(320, 32)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 16)
        'txt_SumTime
        Me.txt_SumTime.Location = New System.Drawing.Point(402, 29)
        Me.txt_SumTime.Name = "txt_SumTime"
        Me.txt_SumTime.Size = New System.Drawing.Size(170, 19)
        Me.txt_SumTime.ReadOnly = True
        Me.txt_SumTime.TabStop = False
        'lbl_SumTimeG
        Me.lbl_SumTimeG.Location = New System.Drawing.Point(320, 32)
        Me.lbl_SumTimeG.Name = "lbl_SumTimeG"
        Me.lbl_SumTimeG.Size = New System.Drawing.Size(80, 16)
        Me.lbl_SumTimeG.Visible = False
        'txt_SumTimeG
        Me.txt_SumTimeG.Location = New System.Drawing.Point(402, 29)
        Me.txt_SumTimeG.Name = "txt_SumTimeG"
        Me.txt_SumTimeG.Size = New System.Drawing.Size(170, 19)
        Me.txt_SumTimeG.ReadOnly = True
        Me.txt_SumTimeG.TabStop = False
        Me.txt_SumTimeG.Visible = False
        'lab_PrgMemo_T
        Me.lab_PrgMemo_T.Location = New System.Drawing.Point(8, 58)
        Me.lab_PrgMemo_T.Name = "lab_PrgMemo_T"
        Me.lab_PrgMemo_T.Size = New System.Drawing.Size(70, 16)
        'txt_PrgMemo
        Me.txt_PrgMemo.Location = New System.Drawing.Point(80, 55)
        Me.txt_PrgMemo.Name = "txt_PrgMemo"
        Me.txt_PrgMemo.Size = New System.Drawing.Size(492, 19)
        Me.txt_PrgMemo.TabIndex = 2
        'Cmd_Print
        Me.Cmd_Print.Location = New System.Drawing.Point(798, 27)
        Me.Cmd_Print.Name = "Cmd_Print"
        Me.Cmd_Print.Size = New System.Drawing.Size(70, 52)
        Me.Cmd_Print.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Cmd_Print.TabIndex = 3
        'cmd_Save
        Me.cmd_Save.Location = New System.Drawing.Point(869, 27)
        Me.cmd_Save.Name = "cmd_Save"
        Me.cmd_Save.Size = New System.Drawing.Size(70, 52)
        Me.cmd_Save.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmd_Save.TabIndex = 4
        'cmd_Graph
        Me.cmd_Graph.Location = New System.Drawing.Point(585, 27)
        Me.cmd_Graph.Name = "cmd_Graph"
        Me.cmd_Graph.Size = New System.Drawing.Size(70, 52)
        Me.cmd_Graph.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmd_Graph.TabIndex = 5
        'cmd_Ok
        Me.cmd_Ok.Location = New System.Drawing.Point(656, 27)
        Me.cmd_Ok.Name = "cmd_Ok"
        Me.cmd_Ok.Size = New System.Drawing.Size(70, 52)
        Me.cmd_Ok.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmd_Ok.Enabled = False
        Me.cmd_Ok.TabIndex = 6
        'cmd_GECancel
        Me.cmd_GECancel.Location = New System.Drawing.Point(727, 27)
        Me.cmd_GECancel.Name = "cmd_GECancel"
        Me.cmd_GECancel.Size = New System.Drawing.Size(70, 52)
        Me.cmd_GECancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmd_GECancel.Enabled = False
        Me.cmd_GECancel.TabIndex = 7
        'grb_List
        Me.grb_List.Controls.Add(Me.VSB_List)
        Me.grb_List.Location = New System.Drawing.Point(5, 82)
        Me.grb_List.Name = "grb_List"
        Me.grb_List.Size = New System.Drawing.Size(942, 200)
        Me.grb_List.TabIndex = 8
        Me.grb_List.TabStop = False
        'VSB_List
        Me.VSB_List.Location = New System.Drawing.Point(923, 55)
        Me.VSB_List.Name = "VSB_List"
        Me.VSB_List.Size = New System.Drawing.Size(17, 140)
        Me.VSB_List.TabIndex = 0
        'grb_GraphEdit
        Me.grb_GraphEdit.Controls.Add(Me.lblCurInf)
        Me.grb_GraphEdit.Controls.Add(Me.grb_GraphShori)
        Me.grb_GraphEdit.Controls.Add(Me.cmd_PgmGraphInit)
        Me.grb_GraphEdit.Controls.Add(Me.cmd_GE_LeftP)
        Me.grb_GraphEdit.Controls.Add(Me.cmd_GE_Left)
        Me.grb_GraphEdit.Controls.Add(Me.cmd_GE_Right)
        Me.grb_GraphEdit.Controls.Add(Me.cmd_GE_RightP)
        Me.grb_GraphEdit.Controls.Add(Me.Pic_GE)
        Me.grb_GraphEdit.Controls.Add(Me.GroupBox4)
        Me.grb_GraphEdit.Controls.Add(Me.GroupBox5)
        Me.grb_GraphEdit.Location = New System.Drawing.Point(5, 82)
        Me.grb_GraphEdit.Name = "grb_GraphEdit"
        Me.grb_GraphEdit.Size = New System.Drawing.Size(942, 512)
        Me.grb_GraphEdit.Visible = False
        Me.grb_GraphEdit.TabIndex = 9
        Me.grb_GraphEdit.TabStop = False
        'lblCurInf
        Me.lblCurInf.Location = New System.Drawing.Point(100, 40)
        Me.lblCurInf.Name = "lblCurInf"
        Me.lblCurInf.AutoSize = True
        Me.lblCurInf.BackColor = System.Drawing.SystemColors.Info
        Me.lblCurInf.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCurInf.Visible = False
        'grb_GraphShori
        Me.grb_GraphShori.Controls.Add(Me.GroupBox3)
        Me.grb_GraphShori.Location = New System.Drawing.Point(6, 12)
        Me.grb_GraphShori.Name = "grb_GraphShori"
        Me.grb_GraphShori.Size = New System.Drawing.Size(80, 290)
        Me.grb_GraphShori.TabStop = False
        'GroupBox3
        Me.GroupBox3.Controls.Add(Me.Rab_Temp)
        Me.GroupBox3.Controls.Add(Me.Rab_Humi)
        Me.GroupBox3.Controls.Add(Me.Rab_Press)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 10)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(74, 52)
        Me.GroupBox3.TabStop = False
        'Rab_Temp
        Me.Rab_Temp.Location = New System.Drawing.Point(6, 12)
        Me.Rab_Temp.Name = "Rab_Temp"
        Me.Rab_Temp.Size = New System.Drawing.Size(64, 18)
        Me.Rab_Temp.UseVisualStyleBackColor = True
        'Rab_Humi
        Me.Rab_Humi.Location = New System.Drawing.Point(6, 30)
        Me.Rab_Humi.Name = "Rab_Humi"
        Me.Rab_Humi.Size = New System.Drawing.Size(64, 18)
        Me.Rab_Humi.UseVisualStyleBackColor = True
        'Rab_Press
        Me.Rab_Press.Location = New System.Drawing.Point(6, 30)
        Me.Rab_Press.Name = "Rab_Press"
        Me.Rab_Press.Size = New System.Drawing.Size(64, 18)
        Me.Rab_Press.UseVisualStyleBackColor = True
        Me.Rab_Press.Visible = False
        'cmd_PgmGraphInit
        Me.cmd_PgmGraphInit.Location = New System.Drawing.Point(6, 308)
        Me.cmd_PgmGraphInit.Name = "cmd_PgmGraphInit"
        Me.cmd_PgmGraphInit.Size = New System.Drawing.Size(80, 36)
        'cmd_GE_LeftP
        Me.cmd_GE_LeftP.Location = New System.Drawing.Point(6, 350)
        Me.cmd_GE_LeftP.Name = "cmd_GE_LeftP"
        Me.cmd_GE_LeftP.Size = New System.Drawing.Size(20, 24)
        'cmd_GE_Left
        Me.cmd_GE_Left.Location = New System.Drawing.Point(26, 350)
        Me.cmd_GE_Left.Name = "cmd_GE_Left"
        Me.cmd_GE_Left.Size = New System.Drawing.Size(20, 24)
        'cmd_GE_Right
        Me.cmd_GE_Right.Location = New System.Drawing.Point(46, 350)
        Me.cmd_GE_Right.Name = "cmd_GE_Right"
        Me.cmd_GE_Right.Size = New System.Drawing.Size(20, 24)
        'cmd_GE_RightP
        Me.cmd_GE_RightP.Location = New System.Drawing.Point(66, 350)
        Me.cmd_GE_RightP.Name = "cmd_GE_RightP"
        Me.cmd_GE_RightP.Size = New System.Drawing.Size(20, 24)
        'Pic_GE
        Me.Pic_GE.Location = New System.Drawing.Point(92, 12)
        Me.Pic_GE.Name = "Pic_GE"
        Me.Pic_GE.Size = New System.Drawing.Size(845, 392)
        Me.Pic_GE.BackColor = System.Drawing.Color.White
        Me.Pic_GE.TabStop = False
        'GroupBox4
        Me.GroupBox4.Controls.Add(Me.Lab_GE_TimeT)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Time)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Temp_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Temp)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Humi_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Humi)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Press_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Press)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Ref_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Ref)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_InertMin_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_InertMin)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_SOAK_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_SOAK)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_TS_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_TS)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Sample_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Sample)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_PressCtrl_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_PressCtrl)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_DevMax_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_DevMax)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Vent_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Vent)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_DevMin_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_DevMin)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_InertCnt_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_InertCnt)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Pause_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Pause)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Wind_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Wind)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_InertMax_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_InertMax)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Heater_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Heater)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Dehu_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_Dehu)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_SubHu_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_SubHu)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_AutoDrain_T)
        Me.GroupBox4.Controls.Add(Me.Lab_GE_AutoDrain)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 406)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(634, 100)
        Me.GroupBox4.TabStop = False
        'GroupBox5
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
        Me.GroupBox5.Location = New System.Drawing.Point(646, 406)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(291, 100)
        Me.GroupBox5.TabStop = False
        'Lab_GE_TimeT
        Me.Lab_GE_TimeT.Location = New System.Drawing.Point(6, 18)
        Me.Lab_GE_TimeT.Name = "Lab_GE_TimeT"
        Me.Lab_GE_TimeT.Size = New System.Drawing.Size(62, 20)
        Me.Lab_GE_TimeT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_Time
        Me.Lab_GE_Time.Location = New System.Drawing.Point(69, 18)
        Me.Lab_GE_Time.Name = "Lab_GE_Time"
        Me.Lab_GE_Time.Size = New System.Drawing.Size(60, 20)
        Me.Lab_GE_Time.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_GE_Time.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_Temp_T
        Me.Lab_GE_Temp_T.Location = New System.Drawing.Point(6, 44)
        Me.Lab_GE_Temp_T.Name = "Lab_GE_Temp_T"
        Me.Lab_GE_Temp_T.Size = New System.Drawing.Size(62, 20)
        Me.Lab_GE_Temp_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_Temp
        Me.Lab_GE_Temp.Location = New System.Drawing.Point(69, 44)
        Me.Lab_GE_Temp.Name = "Lab_GE_Temp"
        Me.Lab_GE_Temp.Size = New System.Drawing.Size(60, 20)
        Me.Lab_GE_Temp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_GE_Temp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_Humi_T
        Me.Lab_GE_Humi_T.Location = New System.Drawing.Point(6, 70)
        Me.Lab_GE_Humi_T.Name = "Lab_GE_Humi_T"
        Me.Lab_GE_Humi_T.Size = New System.Drawing.Size(62, 20)
        Me.Lab_GE_Humi_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_Humi
        Me.Lab_GE_Humi.Location = New System.Drawing.Point(69, 70)
        Me.Lab_GE_Humi.Name = "Lab_GE_Humi"
        Me.Lab_GE_Humi.Size = New System.Drawing.Size(60, 20)
        Me.Lab_GE_Humi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_GE_Humi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_Press_T
        Me.Lab_GE_Press_T.Location = New System.Drawing.Point(6, 70)
        Me.Lab_GE_Press_T.Name = "Lab_GE_Press_T"
        Me.Lab_GE_Press_T.Size = New System.Drawing.Size(62, 20)
        Me.Lab_GE_Press_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Lab_GE_Press_T.Visible = False
        'Lab_GE_Press
        Me.Lab_GE_Press.Location = New System.Drawing.Point(69, 70)
        Me.Lab_GE_Press.Name = "Lab_GE_Press"
        Me.Lab_GE_Press.Size = New System.Drawing.Size(60, 20)
        Me.Lab_GE_Press.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_GE_Press.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Lab_GE_Press.Visible = False
        'Lab_GE_Ref_T
        Me.Lab_GE_Ref_T.Location = New System.Drawing.Point(130, 18)
        Me.Lab_GE_Ref_T.Name = "Lab_GE_Ref_T"
        Me.Lab_GE_Ref_T.Size = New System.Drawing.Size(62, 20)
        Me.Lab_GE_Ref_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_Ref
        Me.Lab_GE_Ref.Location = New System.Drawing.Point(193, 18)
        Me.Lab_GE_Ref.Name = "Lab_GE_Ref"
        Me.Lab_GE_Ref.Size = New System.Drawing.Size(60, 20)
        Me.Lab_GE_Ref.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_GE_Ref.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_InertMin_T
        Me.Lab_GE_InertMin_T.Location = New System.Drawing.Point(130, 18)
        Me.Lab_GE_InertMin_T.Name = "Lab_GE_InertMin_T"
        Me.Lab_GE_InertMin_T.Size = New System.Drawing.Size(62, 20)
        Me.Lab_GE_InertMin_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Lab_GE_InertMin_T.Visible = False
        'Lab_GE_InertMin
        Me.Lab_GE_InertMin.Location = New System.Drawing.Point(193, 18)
        Me.Lab_GE_InertMin.Name = "Lab_GE_InertMin"
        Me.Lab_GE_InertMin.Size = New System.Drawing.Size(60, 20)
        Me.Lab_GE_InertMin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_GE_InertMin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Lab_GE_InertMin.Visible = False
        'Lab_GE_SOAK_T
        Me.Lab_GE_SOAK_T.Location = New System.Drawing.Point(130, 44)
        Me.Lab_GE_SOAK_T.Name = "Lab_GE_SOAK_T"
        Me.Lab_GE_SOAK_T.Size = New System.Drawing.Size(62, 20)
        Me.Lab_GE_SOAK_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_SOAK
        Me.Lab_GE_SOAK.Location = New System.Drawing.Point(193, 44)
        Me.Lab_GE_SOAK.Name = "Lab_GE_SOAK"
        Me.Lab_GE_SOAK.Size = New System.Drawing.Size(60, 20)
        Me.Lab_GE_SOAK.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_GE_SOAK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_TS_T
        Me.Lab_GE_TS_T.Location = New System.Drawing.Point(130, 70)
        Me.Lab_GE_TS_T.Name = "Lab_GE_TS_T"
        Me.Lab_GE_TS_T.Size = New System.Drawing.Size(62, 20)
        Me.Lab_GE_TS_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_TS
        Me.Lab_GE_TS.Location = New System.Drawing.Point(193, 70)
        Me.Lab_GE_TS.Name = "Lab_GE_TS"
        Me.Lab_GE_TS.Size = New System.Drawing.Size(60, 20)
        Me.Lab_GE_TS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_GE_TS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_Sample_T
        Me.Lab_GE_Sample_T.Location = New System.Drawing.Point(254, 18)
        Me.Lab_GE_Sample_T.Name = "Lab_GE_Sample_T"
        Me.Lab_GE_Sample_T.Size = New System.Drawing.Size(62, 20)
        Me.Lab_GE_Sample_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_Sample
        Me.Lab_GE_Sample.Location = New System.Drawing.Point(317, 18)
        Me.Lab_GE_Sample.Name = "Lab_GE_Sample"
        Me.Lab_GE_Sample.Size = New System.Drawing.Size(60, 20)
        Me.Lab_GE_Sample.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_GE_Sample.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_PressCtrl_T
        Me.Lab_GE_PressCtrl_T.Location = New System.Drawing.Point(254, 18)
        Me.Lab_GE_PressCtrl_T.Name = "Lab_GE_PressCtrl_T"
        Me.Lab_GE_PressCtrl_T.Size = New System.Drawing.Size(62, 20)
        Me.Lab_GE_PressCtrl_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Lab_GE_PressCtrl_T.Visible = False
        'Lab_GE_PressCtrl
        Me.Lab_GE_PressCtrl.Location = New System.Drawing.Point(317, 18)
        Me.Lab_GE_PressCtrl.Name = "Lab_GE_PressCtrl"
        Me.Lab_GE_PressCtrl.Size = New System.Drawing.Size(60, 20)
        Me.Lab_GE_PressCtrl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_GE_PressCtrl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Lab_GE_PressCtrl.Visible = False
        'Lab_GE_DevMax_T
        Me.Lab_GE_DevMax_T.Location = New System.Drawing.Point(254, 44)
        Me.Lab_GE_DevMax_T.Name = "Lab_GE_DevMax_T"
        Me.Lab_GE_DevMax_T.Size = New System.Drawing.Size(62, 20)
        Me.Lab_GE_DevMax_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_DevMax
        Me.Lab_GE_DevMax.Location = New System.Drawing.Point(317, 44)
        Me.Lab_GE_DevMax.Name = "Lab_GE_DevMax"
        Me.Lab_GE_DevMax.Size = New System.Drawing.Size(60, 20)
        Me.Lab_GE_DevMax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_GE_DevMax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_Vent_T
        Me.Lab_GE_Vent_T.Location = New System.Drawing.Point(254, 44)
        Me.Lab_GE_Vent_T.Name = "Lab_GE_Vent_T"
        Me.Lab_GE_Vent_T.Size = New System.Drawing.Size(62, 20)
        Me.Lab_GE_Vent_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Lab_GE_Vent_T.Visible = False
        'Lab_GE_Vent
        Me.Lab_GE_Vent.Location = New System.Drawing.Point(317, 44)
        Me.Lab_GE_Vent.Name = "Lab_GE_Vent"
        Me.Lab_GE_Vent.Size = New System.Drawing.Size(60, 20)
        Me.Lab_GE_Vent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_GE_Vent.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Lab_GE_Vent.Visible = False
        'Lab_GE_DevMin_T
        Me.Lab_GE_DevMin_T.Location = New System.Drawing.Point(254, 70)
        Me.Lab_GE_DevMin_T.Name = "Lab_GE_DevMin_T"
        Me.Lab_GE_DevMin_T.Size = New System.Drawing.Size(62, 20)
        Me.Lab_GE_DevMin_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_DevMin
        Me.Lab_GE_DevMin.Location = New System.Drawing.Point(317, 70)
        Me.Lab_GE_DevMin.Name = "Lab_GE_DevMin"
        Me.Lab_GE_DevMin.Size = New System.Drawing.Size(60, 20)
        Me.Lab_GE_DevMin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_GE_DevMin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_InertCnt_T
        Me.Lab_GE_InertCnt_T.Location = New System.Drawing.Point(254, 70)
        Me.Lab_GE_InertCnt_T.Name = "Lab_GE_InertCnt_T"
        Me.Lab_GE_InertCnt_T.Size = New System.Drawing.Size(62, 20)
        Me.Lab_GE_InertCnt_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Lab_GE_InertCnt_T.Visible = False
        'Lab_GE_InertCnt
        Me.Lab_GE_InertCnt.Location = New System.Drawing.Point(317, 70)
        Me.Lab_GE_InertCnt.Name = "Lab_GE_InertCnt"
        Me.Lab_GE_InertCnt.Size = New System.Drawing.Size(60, 20)
        Me.Lab_GE_InertCnt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_GE_InertCnt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Lab_GE_InertCnt.Visible = False
        'Lab_GE_Pause_T
        Me.Lab_GE_Pause_T.Location = New System.Drawing.Point(378, 18)
        Me.Lab_GE_Pause_T.Name = "Lab_GE_Pause_T"
        Me.Lab_GE_Pause_T.Size = New System.Drawing.Size(62, 20)
        Me.Lab_GE_Pause_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_Pause
        Me.Lab_GE_Pause.Location = New System.Drawing.Point(441, 18)
        Me.Lab_GE_Pause.Name = "Lab_GE_Pause"
        Me.Lab_GE_Pause.Size = New System.Drawing.Size(60, 20)
        Me.Lab_GE_Pause.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_GE_Pause.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_Wind_T
        Me.Lab_GE_Wind_T.Location = New System.Drawing.Point(378, 44)
        Me.Lab_GE_Wind_T.Name = "Lab_GE_Wind_T"
        Me.Lab_GE_Wind_T.Size = New System.Drawing.Size(62, 20)
        Me.Lab_GE_Wind_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_Wind
        Me.Lab_GE_Wind.Location = New System.Drawing.Point(441, 44)
        Me.Lab_GE_Wind.Name = "Lab_GE_Wind"
        Me.Lab_GE_Wind.Size = New System.Drawing.Size(60, 20)
        Me.Lab_GE_Wind.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_GE_Wind.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_InertMax_T
        Me.Lab_GE_InertMax_T.Location = New System.Drawing.Point(378, 44)
        Me.Lab_GE_InertMax_T.Name = "Lab_GE_InertMax_T"
        Me.Lab_GE_InertMax_T.Size = New System.Drawing.Size(62, 20)
        Me.Lab_GE_InertMax_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Lab_GE_InertMax_T.Visible = False
        'Lab_GE_InertMax
        Me.Lab_GE_InertMax.Location = New System.Drawing.Point(441, 44)
        Me.Lab_GE_InertMax.Name = "Lab_GE_InertMax"
        Me.Lab_GE_InertMax.Size = New System.Drawing.Size(60, 20)
        Me.Lab_GE_InertMax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_GE_InertMax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Lab_GE_InertMax.Visible = False
        'Lab_GE_Heater_T
        Me.Lab_GE_Heater_T.Location = New System.Drawing.Point(378, 70)
        Me.Lab_GE_Heater_T.Name = "Lab_GE_Heater_T"
        Me.Lab_GE_Heater_T.Size = New System.Drawing.Size(62, 20)
        Me.Lab_GE_Heater_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_Heater
        Me.Lab_GE_Heater.Location = New System.Drawing.Point(441, 70)
        Me.Lab_GE_Heater.Name = "Lab_GE_Heater"
        Me.Lab_GE_Heater.Size = New System.Drawing.Size(60, 20)
        Me.Lab_GE_Heater.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_GE_Heater.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_Dehu_T
        Me.Lab_GE_Dehu_T.Location = New System.Drawing.Point(502, 18)
        Me.Lab_GE_Dehu_T.Name = "Lab_GE_Dehu_T"
        Me.Lab_GE_Dehu_T.Size = New System.Drawing.Size(62, 20)
        Me.Lab_GE_Dehu_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_Dehu
        Me.Lab_GE_Dehu.Location = New System.Drawing.Point(565, 18)
        Me.Lab_GE_Dehu.Name = "Lab_GE_Dehu"
        Me.Lab_GE_Dehu.Size = New System.Drawing.Size(60, 20)
        Me.Lab_GE_Dehu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_GE_Dehu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_SubHu_T
        Me.Lab_GE_SubHu_T.Location = New System.Drawing.Point(502, 44)
        Me.Lab_GE_SubHu_T.Name = "Lab_GE_SubHu_T"
        Me.Lab_GE_SubHu_T.Size = New System.Drawing.Size(62, 20)
        Me.Lab_GE_SubHu_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_SubHu
        Me.Lab_GE_SubHu.Location = New System.Drawing.Point(565, 44)
        Me.Lab_GE_SubHu.Name = "Lab_GE_SubHu"
        Me.Lab_GE_SubHu.Size = New System.Drawing.Size(60, 20)
        Me.Lab_GE_SubHu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_GE_SubHu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_AutoDrain_T
        Me.Lab_GE_AutoDrain_T.Location = New System.Drawing.Point(502, 70)
        Me.Lab_GE_AutoDrain_T.Name = "Lab_GE_AutoDrain_T"
        Me.Lab_GE_AutoDrain_T.Size = New System.Drawing.Size(62, 20)
        Me.Lab_GE_AutoDrain_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_AutoDrain
        Me.Lab_GE_AutoDrain.Location = New System.Drawing.Point(565, 70)
        Me.Lab_GE_AutoDrain.Name = "Lab_GE_AutoDrain"
        Me.Lab_GE_AutoDrain.Size = New System.Drawing.Size(60, 20)
        Me.Lab_GE_AutoDrain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_GE_AutoDrain.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_TempH_T
        Me.Lab_GE_TempH_T.Location = New System.Drawing.Point(6, 18)
        Me.Lab_GE_TempH_T.Name = "Lab_GE_TempH_T"
        Me.Lab_GE_TempH_T.Size = New System.Drawing.Size(72, 20)
        Me.Lab_GE_TempH_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_TempH
        Me.Lab_GE_TempH.Location = New System.Drawing.Point(79, 18)
        Me.Lab_GE_TempH.Name = "Lab_GE_TempH"
        Me.Lab_GE_TempH.Size = New System.Drawing.Size(66, 20)
        Me.Lab_GE_TempH.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_GE_TempH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_HumiH_H
        Me.Lab_GE_HumiH_H.Location = New System.Drawing.Point(6, 44)
        Me.Lab_GE_HumiH_H.Name = "Lab_GE_HumiH_H"
        Me.Lab_GE_HumiH_H.Size = New System.Drawing.Size(72, 20)
        Me.Lab_GE_HumiH_H.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_HumiH
        Me.Lab_GE_HumiH.Location = New System.Drawing.Point(79, 44)
        Me.Lab_GE_HumiH.Name = "Lab_GE_HumiH"
        Me.Lab_GE_HumiH.Size = New System.Drawing.Size(66, 20)
        Me.Lab_GE_HumiH.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_GE_HumiH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_PressH_T
        Me.Lab_GE_PressH_T.Location = New System.Drawing.Point(6, 44)
        Me.Lab_GE_PressH_T.Name = "Lab_GE_PressH_T"
        Me.Lab_GE_PressH_T.Size = New System.Drawing.Size(72, 20)
        Me.Lab_GE_PressH_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Lab_GE_PressH_T.Visible = False
        'Lab_GE_PressH
        Me.Lab_GE_PressH.Location = New System.Drawing.Point(79, 44)
        Me.Lab_GE_PressH.Name = "Lab_GE_PressH"
        Me.Lab_GE_PressH.Size = New System.Drawing.Size(66, 20)
        Me.Lab_GE_PressH.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_GE_PressH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Lab_GE_PressH.Visible = False
        'Lab_GE_ScrTime_T
        Me.Lab_GE_ScrTime_T.Location = New System.Drawing.Point(6, 70)
        Me.Lab_GE_ScrTime_T.Name = "Lab_GE_ScrTime_T"
        Me.Lab_GE_ScrTime_T.Size = New System.Drawing.Size(72, 20)
        Me.Lab_GE_ScrTime_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_ScrTime
        Me.Lab_GE_ScrTime.Location = New System.Drawing.Point(79, 70)
        Me.Lab_GE_ScrTime.Name = "Lab_GE_ScrTime"
        Me.Lab_GE_ScrTime.Size = New System.Drawing.Size(66, 20)
        Me.Lab_GE_ScrTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_GE_ScrTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_TempGrid_T
        Me.Lab_GE_TempGrid_T.Location = New System.Drawing.Point(148, 18)
        Me.Lab_GE_TempGrid_T.Name = "Lab_GE_TempGrid_T"
        Me.Lab_GE_TempGrid_T.Size = New System.Drawing.Size(72, 20)
        Me.Lab_GE_TempGrid_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_TempGrid
        Me.Lab_GE_TempGrid.Location = New System.Drawing.Point(221, 18)
        Me.Lab_GE_TempGrid.Name = "Lab_GE_TempGrid"
        Me.Lab_GE_TempGrid.Size = New System.Drawing.Size(66, 20)
        Me.Lab_GE_TempGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_GE_TempGrid.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_HumiGrid_T
        Me.Lab_GE_HumiGrid_T.Location = New System.Drawing.Point(148, 44)
        Me.Lab_GE_HumiGrid_T.Name = "Lab_GE_HumiGrid_T"
        Me.Lab_GE_HumiGrid_T.Size = New System.Drawing.Size(72, 20)
        Me.Lab_GE_HumiGrid_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_HumiGrid
        Me.Lab_GE_HumiGrid.Location = New System.Drawing.Point(221, 44)
        Me.Lab_GE_HumiGrid.Name = "Lab_GE_HumiGrid"
        Me.Lab_GE_HumiGrid.Size = New System.Drawing.Size(66, 20)
        Me.Lab_GE_HumiGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_GE_HumiGrid.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_PressGrid_T
        Me.Lab_GE_PressGrid_T.Location = New System.Drawing.Point(148, 44)
        Me.Lab_GE_PressGrid_T.Name = "Lab_GE_PressGrid_T"
        Me.Lab_GE_PressGrid_T.Size = New System.Drawing.Size(72, 20)
        Me.Lab_GE_PressGrid_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Lab_GE_PressGrid_T.Visible = False
        'Lab_GE_PressGrid
        Me.Lab_GE_PressGrid.Location = New System.Drawing.Point(221, 44)
        Me.Lab_GE_PressGrid.Name = "Lab_GE_PressGrid"
        Me.Lab_GE_PressGrid.Size = New System.Drawing.Size(66, 20)
        Me.Lab_GE_PressGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_GE_PressGrid.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Lab_GE_PressGrid.Visible = False
        'Lab_GE_TimeGrid_T
        Me.Lab_GE_TimeGrid_T.Location = New System.Drawing.Point(148, 70)
        Me.Lab_GE_TimeGrid_T.Name = "Lab_GE_TimeGrid_T"
        Me.Lab_GE_TimeGrid_T.Size = New System.Drawing.Size(72, 20)
        Me.Lab_GE_TimeGrid_T.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Lab_GE_TimeGrid
        Me.Lab_GE_TimeGrid.Location = New System.Drawing.Point(221, 70)
        Me.Lab_GE_TimeGrid.Name = "Lab_GE_TimeGrid"
        Me.Lab_GE_TimeGrid.Size = New System.Drawing.Size(66, 20)
        Me.Lab_GE_TimeGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lab_GE_TimeGrid.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'grb_Start
        Me.grb_Start.Controls.Add(Me.Label5)
        Me.grb_Start.Controls.Add(Me.cmb_StartTemp)
        Me.grb_Start.Controls.Add(Me.NUD_StartTemp)
        Me.grb_Start.Controls.Add(Me.Label10)
        Me.grb_Start.Controls.Add(Me.cmb_StartHumi)
        Me.grb_Start.Controls.Add(Me.NUD_StartHumi)
        Me.grb_Start.Controls.Add(Me.lbl_StartPress)
        Me.grb_Start.Controls.Add(Me.cmb_StartPress)
        Me.grb_Start.Controls.Add(Me.NUD_StartPress)
        Me.grb_Start.Location = New System.Drawing.Point(661, 285)
        Me.grb_Start.Name = "grb_Start"
        Me.grb_Start.Size = New System.Drawing.Size(280, 116)
        Me.grb_Start.TabIndex = 10
        'Label5
        Me.Label5.Location = New System.Drawing.Point(8, 31)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 16)
        'cmb_StartTemp
        Me.cmb_StartTemp.Location = New System.Drawing.Point(94, 28)
        Me.cmb_StartTemp.Name = "cmb_StartTemp"
        Me.cmb_StartTemp.Size = New System.Drawing.Size(100, 20)
        Me.cmb_StartTemp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_StartTemp.TabIndex = 0
        'NUD_StartTemp
        Me.NUD_StartTemp.Location = New System.Drawing.Point(200, 28)
        Me.NUD_StartTemp.Name = "NUD_StartTemp"
        Me.NUD_StartTemp.Size = New System.Drawing.Size(72, 19)
        Me.NUD_StartTemp.TabIndex = 1
        'Label10
        Me.Label10.Location = New System.Drawing.Point(8, 71)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(84, 16)
        'cmb_StartHumi
        Me.cmb_StartHumi.Location = New System.Drawing.Point(94, 68)
        Me.cmb_StartHumi.Name = "cmb_StartHumi"
        Me.cmb_StartHumi.Size = New System.Drawing.Size(100, 20)
        Me.cmb_StartHumi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_StartHumi.TabIndex = 2
        'NUD_StartHumi
        Me.NUD_StartHumi.Location = New System.Drawing.Point(200, 68)
        Me.NUD_StartHumi.Name = "NUD_StartHumi"
        Me.NUD_StartHumi.Size = New System.Drawing.Size(72, 19)
        Me.NUD_StartHumi.TabIndex = 3
        'lbl_StartPress
        Me.lbl_StartPress.Location = New System.Drawing.Point(8, 71)
        Me.lbl_StartPress.Name = "lbl_StartPress"
        Me.lbl_StartPress.Size = New System.Drawing.Size(84, 16)
        Me.lbl_StartPress.Visible = False
        'cmb_StartPress
        Me.cmb_StartPress.Location = New System.Drawing.Point(94, 68)
        Me.cmb_StartPress.Name = "cmb_StartPress"
        Me.cmb_StartPress.Size = New System.Drawing.Size(100, 20)
        Me.cmb_StartPress.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_StartPress.TabIndex = 4
        Me.cmb_StartPress.Visible = False
        'NUD_StartPress
        Me.NUD_StartPress.Location = New System.Drawing.Point(200, 68)
        Me.NUD_StartPress.Name = "NUD_StartPress"
        Me.NUD_StartPress.Size = New System.Drawing.Size(72, 19)
        Me.NUD_StartPress.TabIndex = 5
        Me.NUD_StartPress.Visible = False
        'grb_Exit
        Me.grb_Exit.Controls.Add(Me.Label3)
        Me.grb_Exit.Controls.Add(Me.cmb_Exit_Syori)
        Me.grb_Exit.Controls.Add(Me.lblPGMNo)
        Me.grb_Exit.Controls.Add(Me.NUD_PGMNo)
        Me.grb_Exit.Controls.Add(Me.lblConNo)
        Me.grb_Exit.Controls.Add(Me.NUD_ConNo)
        Me.grb_Exit.Location = New System.Drawing.Point(5, 285)
        Me.grb_Exit.Name = "grb_Exit"
        Me.grb_Exit.Size = New System.Drawing.Size(250, 116)
        Me.grb_Exit.TabIndex = 11
        'Label3
        Me.Label3.Location = New System.Drawing.Point(8, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(234, 16)
        'cmb_Exit_Syori
        Me.cmb_Exit_Syori.Location = New System.Drawing.Point(8, 36)
        Me.cmb_Exit_Syori.Name = "cmb_Exit_Syori"
        Me.cmb_Exit_Syori.Size = New System.Drawing.Size(234, 20)
        Me.cmb_Exit_Syori.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exit_Syori.TabIndex = 0
        'lblPGMNo
        Me.lblPGMNo.Location = New System.Drawing.Point(8, 65)
        Me.lblPGMNo.Name = "lblPGMNo"
        Me.lblPGMNo.Size = New System.Drawing.Size(150, 16)
        'NUD_PGMNo
        Me.NUD_PGMNo.Location = New System.Drawing.Point(170, 62)
        Me.NUD_PGMNo.Name = "NUD_PGMNo"
        Me.NUD_PGMNo.Size = New System.Drawing.Size(72, 19)
        Me.NUD_PGMNo.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_PGMNo.Enabled = False
        Me.NUD_PGMNo.TabIndex = 1
        'lblConNo
        Me.lblConNo.Location = New System.Drawing.Point(8, 90)
        Me.lblConNo.Name = "lblConNo"
        Me.lblConNo.Size = New System.Drawing.Size(150, 16)
        'NUD_ConNo
        Me.NUD_ConNo.Location = New System.Drawing.Point(170, 87)
        Me.NUD_ConNo.Name = "NUD_ConNo"
        Me.NUD_ConNo.Size = New System.Drawing.Size(72, 19)
        Me.NUD_ConNo.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.NUD_ConNo.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_ConNo.Enabled = False
        Me.NUD_ConNo.TabIndex = 2
        'grb_Count
        Me.grb_Count.Controls.Add(Me.Label6)
        Me.grb_Count.Controls.Add(Me.cmb_Count1)
        Me.grb_Count.Controls.Add(Me.NUD_Count1F)
        Me.grb_Count.Controls.Add(Me.Label8)
        Me.grb_Count.Controls.Add(Me.NUD_Count1T)
        Me.grb_Count.Controls.Add(Me.NUD_Count1)
        Me.grb_Count.Controls.Add(Me.Label12)
        Me.grb_Count.Controls.Add(Me.Label7)
        Me.grb_Count.Controls.Add(Me.cmb_Count2)
        Me.grb_Count.Controls.Add(Me.NUD_Count2F)
        Me.grb_Count.Controls.Add(Me.Label9)
        Me.grb_Count.Controls.Add(Me.NUD_Count2T)
        Me.grb_Count.Controls.Add(Me.NUD_Count2)
        Me.grb_Count.Controls.Add(Me.Label13)
        Me.grb_Count.Location = New System.Drawing.Point(258, 285)
        Me.grb_Count.Name = "grb_Count"
        Me.grb_Count.Size = New System.Drawing.Size(400, 116)
        Me.grb_Count.TabIndex = 12
        'Label6
        Me.Label6.Location = New System.Drawing.Point(8, 31)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 16)
        'cmb_Count1
        Me.cmb_Count1.Location = New System.Drawing.Point(110, 28)
        Me.cmb_Count1.Name = "cmb_Count1"
        Me.cmb_Count1.Size = New System.Drawing.Size(60, 20)
        Me.cmb_Count1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Count1.TabIndex = 0
        'NUD_Count1F
        Me.NUD_Count1F.Location = New System.Drawing.Point(178, 28)
        Me.NUD_Count1F.Name = "NUD_Count1F"
        Me.NUD_Count1F.Size = New System.Drawing.Size(50, 19)
        Me.NUD_Count1F.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.NUD_Count1F.TabIndex = 1
        'Label8
        Me.Label8.Location = New System.Drawing.Point(230, 31)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(20, 16)
        'NUD_Count1T
        Me.NUD_Count1T.Location = New System.Drawing.Point(252, 28)
        Me.NUD_Count1T.Name = "NUD_Count1T"
        Me.NUD_Count1T.Size = New System.Drawing.Size(50, 19)
        Me.NUD_Count1T.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.NUD_Count1T.TabIndex = 2
        'NUD_Count1
        Me.NUD_Count1.Location = New System.Drawing.Point(310, 28)
        Me.NUD_Count1.Name = "NUD_Count1"
        Me.NUD_Count1.Size = New System.Drawing.Size(50, 19)
        Me.NUD_Count1.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NUD_Count1.TabIndex = 3
        'Label12
        Me.Label12.Location = New System.Drawing.Point(362, 31)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(34, 16)
        'Label7
        Me.Label7.Location = New System.Drawing.Point(8, 71)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 16)
        'cmb_Count2
        Me.cmb_Count2.Location = New System.Drawing.Point(110, 68)
        Me.cmb_Count2.Name = "cmb_Count2"
        Me.cmb_Count2.Size = New System.Drawing.Size(60, 20)
        Me.cmb_Count2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Count2.TabIndex = 4
        'NUD_Count2F
        Me.NUD_Count2F.Location = New System.Drawing.Point(178, 68)
        Me.NUD_Count2F.Name = "NUD_Count2F"
        Me.NUD_Count2F.Size = New System.Drawing.Size(50, 19)
        Me.NUD_Count2F.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.NUD_Count2F.TabIndex = 5
        'Label9
        Me.Label9.Location = New System.Drawing.Point(230, 71)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(20, 16)
        'NUD_Count2T
        Me.NUD_Count2T.Location = New System.Drawing.Point(252, 68)
        Me.NUD_Count2T.Name = "NUD_Count2T"
        Me.NUD_Count2T.Size = New System.Drawing.Size(50, 19)
        Me.NUD_Count2T.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.NUD_Count2T.TabIndex = 6
        'NUD_Count2
        Me.NUD_Count2.Location = New System.Drawing.Point(310, 68)
        Me.NUD_Count2.Name = "NUD_Count2"
        Me.NUD_Count2.Size = New System.Drawing.Size(50, 19)
        Me.NUD_Count2.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NUD_Count2.TabIndex = 7
        'Label13
        Me.Label13.Location = New System.Drawing.Point(362, 71)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(34, 16)
        'grb_Warn
        Me.grb_Warn.Controls.Add(Me.grb_WarnTemp)
        Me.grb_Warn.Controls.Add(Me.grb_WarnHumi)
        Me.grb_Warn.Controls.Add(Me.grb_WarnPress)
        Me.grb_Warn.Location = New System.Drawing.Point(5, 404)
        Me.grb_Warn.Name = "grb_Warn"
        Me.grb_Warn.Size = New System.Drawing.Size(466, 100)
        Me.grb_Warn.TabIndex = 13
        'grb_WarnDev
        Me.grb_WarnDev.Controls.Add(Me.grb_WarnDevTemp)
        Me.grb_WarnDev.Controls.Add(Me.grb_WarnDevHumi)
        Me.grb_WarnDev.Controls.Add(Me.grb_WarnDevPress)
        Me.grb_WarnDev.Location = New System.Drawing.Point(476, 404)
        Me.grb_WarnDev.Name = "grb_WarnDev"
        Me.grb_WarnDev.Size = New System.Drawing.Size(466, 100)
        Me.grb_WarnDev.TabIndex = 14
        'grb_WarnTemp
        Me.grb_WarnTemp.Controls.Add(Me.lblWarnTempMax)
        Me.grb_WarnTemp.Controls.Add(Me.NUD_WarnTempMax)
        Me.grb_WarnTemp.Controls.Add(Me.lblWarnTempMin)
        Me.grb_WarnTemp.Controls.Add(Me.NUD_WarnTempMin)
        Me.grb_WarnTemp.Location = New System.Drawing.Point(8, 16)
        Me.grb_WarnTemp.Name = "grb_WarnTemp"
        Me.grb_WarnTemp.Size = New System.Drawing.Size(222, 78)
        'lblWarnTempMax
        Me.lblWarnTempMax.Location = New System.Drawing.Point(8, 24)
        Me.lblWarnTempMax.Name = "lblWarnTempMax"
        Me.lblWarnTempMax.Size = New System.Drawing.Size(70, 16)
        'NUD_WarnTempMax
        Me.NUD_WarnTempMax.Location = New System.Drawing.Point(84, 21)
        Me.NUD_WarnTempMax.Name = "NUD_WarnTempMax"
        Me.NUD_WarnTempMax.Minimum = New Decimal(New Integer() {110, 0, 0, -2147483648})
        Me.NUD_WarnTempMax.Maximum = New Decimal(New Integer() {810, 0, 0, 0})
        Me.NUD_WarnTempMax.Size = New System.Drawing.Size(80, 19)
        Me.NUD_WarnTempMax.TabIndex = 0
        'lblWarnTempMin
        Me.lblWarnTempMin.Location = New System.Drawing.Point(8, 52)
        Me.lblWarnTempMin.Name = "lblWarnTempMin"
        Me.lblWarnTempMin.Size = New System.Drawing.Size(70, 16)
        'NUD_WarnTempMin
        Me.NUD_WarnTempMin.Location = New System.Drawing.Point(84, 49)
        Me.NUD_WarnTempMin.Name = "NUD_WarnTempMin"
        Me.NUD_WarnTempMin.Minimum = New Decimal(New Integer() {110, 0, 0, -2147483648})
        Me.NUD_WarnTempMin.Maximum = New Decimal(New Integer() {810, 0, 0, 0})
        Me.NUD_WarnTempMin.Size = New System.Drawing.Size(80, 19)
        Me.NUD_WarnTempMin.TabIndex = 1
        'grb_WarnHumi
        Me.grb_WarnHumi.Controls.Add(Me.lblWarnHumiMax)
        Me.grb_WarnHumi.Controls.Add(Me.NUD_WarnHumiMax)
        Me.grb_WarnHumi.Controls.Add(Me.lblWarnHumiMin)
        Me.grb_WarnHumi.Controls.Add(Me.NUD_WarnHumiMin)
        Me.grb_WarnHumi.Location = New System.Drawing.Point(236, 16)
        Me.grb_WarnHumi.Name = "grb_WarnHumi"
        Me.grb_WarnHumi.Size = New System.Drawing.Size(222, 78)
        'lblWarnHumiMax
        Me.lblWarnHumiMax.Location = New System.Drawing.Point(8, 24)
        Me.lblWarnHumiMax.Name = "lblWarnHumiMax"
        Me.lblWarnHumiMax.Size = New System.Drawing.Size(70, 16)
        'NUD_WarnHumiMax
        Me.NUD_WarnHumiMax.Location = New System.Drawing.Point(84, 21)
        Me.NUD_WarnHumiMax.Name = "NUD_WarnHumiMax"
        Me.NUD_WarnHumiMax.Size = New System.Drawing.Size(80, 19)
        Me.NUD_WarnHumiMax.TabIndex = 0
        'lblWarnHumiMin
        Me.lblWarnHumiMin.Location = New System.Drawing.Point(8, 52)
        Me.lblWarnHumiMin.Name = "lblWarnHumiMin"
        Me.lblWarnHumiMin.Size = New System.Drawing.Size(70, 16)
        'NUD_WarnHumiMin
        Me.NUD_WarnHumiMin.Location = New System.Drawing.Point(84, 49)
        Me.NUD_WarnHumiMin.Name = "NUD_WarnHumiMin"
        Me.NUD_WarnHumiMin.Size = New System.Drawing.Size(80, 19)
        Me.NUD_WarnHumiMin.TabIndex = 1
        'grb_WarnPress
        Me.grb_WarnPress.Controls.Add(Me.lblWarnPressMax)
        Me.grb_WarnPress.Controls.Add(Me.NUD_WarnPressMax)
        Me.grb_WarnPress.Controls.Add(Me.lblWarnPressMin)
        Me.grb_WarnPress.Controls.Add(Me.NUD_WarnPressMin)
        Me.grb_WarnPress.Location = New System.Drawing.Point(236, 16)
        Me.grb_WarnPress.Name = "grb_WarnPress"
        Me.grb_WarnPress.Size = New System.Drawing.Size(222, 78)
        Me.grb_WarnPress.Visible = False
        'lblWarnPressMax
        Me.lblWarnPressMax.Location = New System.Drawing.Point(8, 24)
        Me.lblWarnPressMax.Name = "lblWarnPressMax"
        Me.lblWarnPressMax.Size = New System.Drawing.Size(70, 16)
        'NUD_WarnPressMax
        Me.NUD_WarnPressMax.Location = New System.Drawing.Point(84, 21)
        Me.NUD_WarnPressMax.Name = "NUD_WarnPressMax"
        Me.NUD_WarnPressMax.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUD_WarnPressMax.Maximum = New Decimal(New Integer() {2026, 0, 0, 0})
        Me.NUD_WarnPressMax.Size = New System.Drawing.Size(80, 19)
        Me.NUD_WarnPressMax.TabIndex = 0
        'lblWarnPressMin
        Me.lblWarnPressMin.Location = New System.Drawing.Point(8, 52)
        Me.lblWarnPressMin.Name = "lblWarnPressMin"
        Me.lblWarnPressMin.Size = New System.Drawing.Size(70, 16)
        'NUD_WarnPressMin
        Me.NUD_WarnPressMin.Location = New System.Drawing.Point(84, 49)
        Me.NUD_WarnPressMin.Name = "NUD_WarnPressMin"
        Me.NUD_WarnPressMin.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NUD_WarnPressMin.Maximum = New Decimal(New Integer() {2026, 0, 0, 0})
        Me.NUD_WarnPressMin.Size = New System.Drawing.Size(80, 19)
        Me.NUD_WarnPressMin.TabIndex = 1
        'grb_WarnDevTemp
        Me.grb_WarnDevTemp.Controls.Add(Me.lblWarnDevTempMax)
        Me.grb_WarnDevTemp.Controls.Add(Me.NUD_WarnDevTempMax)
        Me.grb_WarnDevTemp.Controls.Add(Me.lblWarnDevTempMin)
        Me.grb_WarnDevTemp.Controls.Add(Me.NUD_WarnDevTempMin)
        Me.grb_WarnDevTemp.Location = New System.Drawing.Point(8, 16)
        Me.grb_WarnDevTemp.Name = "grb_WarnDevTemp"
        Me.grb_WarnDevTemp.Size = New System.Drawing.Size(222, 78)
        'lblWarnDevTempMax
        Me.lblWarnDevTempMax.Location = New System.Drawing.Point(8, 24)
        Me.lblWarnDevTempMax.Name = "lblWarnDevTempMax"
        Me.lblWarnDevTempMax.Size = New System.Drawing.Size(70, 16)
        'NUD_WarnDevTempMax
        Me.NUD_WarnDevTempMax.Location = New System.Drawing.Point(84, 21)
        Me.NUD_WarnDevTempMax.Name = "NUD_WarnDevTempMax"
        Me.NUD_WarnDevTempMax.Size = New System.Drawing.Size(80, 19)
        Me.NUD_WarnDevTempMax.TabIndex = 0
        'lblWarnDevTempMin
        Me.lblWarnDevTempMin.Location = New System.Drawing.Point(8, 52)
        Me.lblWarnDevTempMin.Name = "lblWarnDevTempMin"
        Me.lblWarnDevTempMin.Size = New System.Drawing.Size(70, 16)
        'NUD_WarnDevTempMin
        Me.NUD_WarnDevTempMin.Location = New System.Drawing.Point(84, 49)
        Me.NUD_WarnDevTempMin.Name = "NUD_WarnDevTempMin"
        Me.NUD_WarnDevTempMin.Size = New System.Drawing.Size(80, 19)
        Me.NUD_WarnDevTempMin.TabIndex = 1
        'grb_WarnDevHumi
        Me.grb_WarnDevHumi.Controls.Add(Me.lblWarnDevHumiMax)
        Me.grb_WarnDevHumi.Controls.Add(Me.NUD_WarnDevHumiMax)
        Me.grb_WarnDevHumi.Controls.Add(Me.lblWarnDevHumiMin)
        Me.grb_WarnDevHumi.Controls.Add(Me.NUD_WarnDevHumiMin)
        Me.grb_WarnDevHumi.Location = New System.Drawing.Point(236, 16)
        Me.grb_WarnDevHumi.Name = "grb_WarnDevHumi"
        Me.grb_WarnDevHumi.Size = New System.Drawing.Size(222, 78)
        'lblWarnDevHumiMax
        Me.lblWarnDevHumiMax.Location = New System.Drawing.Point(8, 24)
        Me.lblWarnDevHumiMax.Name = "lblWarnDevHumiMax"
        Me.lblWarnDevHumiMax.Size = New System.Drawing.Size(70, 16)
        'NUD_WarnDevHumiMax
        Me.NUD_WarnDevHumiMax.Location = New System.Drawing.Point(84, 21)
        Me.NUD_WarnDevHumiMax.Name = "NUD_WarnDevHumiMax"
        Me.NUD_WarnDevHumiMax.Size = New System.Drawing.Size(80, 19)
        Me.NUD_WarnDevHumiMax.TabIndex = 0
        'lblWarnDevHumiMin
        Me.lblWarnDevHumiMin.Location = New System.Drawing.Point(8, 52)
        Me.lblWarnDevHumiMin.Name = "lblWarnDevHumiMin"
        Me.lblWarnDevHumiMin.Size = New System.Drawing.Size(70, 16)
        'NUD_WarnDevHumiMin
        Me.NUD_WarnDevHumiMin.Location = New System.Drawing.Point(84, 49)
        Me.NUD_WarnDevHumiMin.Name = "NUD_WarnDevHumiMin"
        Me.NUD_WarnDevHumiMin.Size = New System.Drawing.Size(80, 19)
        Me.NUD_WarnDevHumiMin.TabIndex = 1
        'grb_WarnDevPress
        Me.grb_WarnDevPress.Controls.Add(Me.lblWarnDevPressMax)
        Me.grb_WarnDevPress.Controls.Add(Me.NUD_WarnDevPressMax)
        Me.grb_WarnDevPress.Controls.Add(Me.lblWarnDevPressMin)
        Me.grb_WarnDevPress.Controls.Add(Me.NUD_WarnDevPressMin)
        Me.grb_WarnDevPress.Location = New System.Drawing.Point(236, 16)
        Me.grb_WarnDevPress.Name = "grb_WarnDevPress"
        Me.grb_WarnDevPress.Size = New System.Drawing.Size(222, 78)
        Me.grb_WarnDevPress.Visible = False
        'lblWarnDevPressMax
        Me.lblWarnDevPressMax.Location = New System.Drawing.Point(8, 24)
        Me.lblWarnDevPressMax.Name = "lblWarnDevPressMax"
        Me.lblWarnDevPressMax.Size = New System.Drawing.Size(70, 16)
        'NUD_WarnDevPressMax
        Me.NUD_WarnDevPressMax.Location = New System.Drawing.Point(84, 21)
        Me.NUD_WarnDevPressMax.Name = "NUD_WarnDevPressMax"
        Me.NUD_WarnDevPressMax.Size = New System.Drawing.Size(80, 19)
        Me.NUD_WarnDevPressMax.TabIndex = 0
        'lblWarnDevPressMin
        Me.lblWarnDevPressMin.Location = New System.Drawing.Point(8, 52)
        Me.lblWarnDevPressMin.Name = "lblWarnDevPressMin"
        Me.lblWarnDevPressMin.Size = New System.Drawing.Size(70, 16)
        'NUD_WarnDevPressMin
        Me.NUD_WarnDevPressMin.Location = New System.Drawing.Point(84, 49)
        Me.NUD_WarnDevPressMin.Name = "NUD_WarnDevPressMin"
        Me.NUD_WarnDevPressMin.Size = New System.Drawing.Size(80, 19)
        Me.NUD_WarnDevPressMin.TabIndex = 1
        'grb_Graph
        Me.grb_Graph.Controls.Add(Me.Label2)
        Me.grb_Graph.Controls.Add(Me.NUD_GTempMin)
        Me.grb_Graph.Controls.Add(Me.Label1)
        Me.grb_Graph.Controls.Add(Me.NUD_GTempMax)
        Me.grb_Graph.Controls.Add(Me.Lab_GPress)
        Me.grb_Graph.Controls.Add(Me.NUD_GPressMin)
        Me.grb_Graph.Controls.Add(Me.Lab_GPress_Kara)
        Me.grb_Graph.Controls.Add(Me.NUD_GPressMax)
        Me.grb_Graph.Controls.Add(Me.cmd_GOK)
        Me.grb_Graph.Controls.Add(Me.cmd_LeftP)
        Me.grb_Graph.Controls.Add(Me.cmd_Left)
        Me.grb_Graph.Controls.Add(Me.cmd_Right)
        Me.grb_Graph.Controls.Add(Me.cmd_RightP)
        Me.grb_Graph.Controls.Add(Me.pic_Graph)
        Me.grb_Graph.Controls.Add(Me.pic_GraphPrint)
        Me.grb_Graph.Location = New System.Drawing.Point(5, 506)
        Me.grb_Graph.Name = "grb_Graph"
        Me.grb_Graph.Size = New System.Drawing.Size(939, 172)
        Me.grb_Graph.TabIndex = 15
        'Label2
        Me.Label2.Location = New System.Drawing.Point(8, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 16)
        'NUD_GTempMin
        Me.NUD_GTempMin.Location = New System.Drawing.Point(90, 17)
        Me.NUD_GTempMin.Name = "NUD_GTempMin"
        Me.NUD_GTempMin.Size = New System.Drawing.Size(60, 19)
        Me.NUD_GTempMin.TabIndex = 0
        'Label1
        Me.Label1.Location = New System.Drawing.Point(152, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(20, 16)
        'NUD_GTempMax
        Me.NUD_GTempMax.Location = New System.Drawing.Point(174, 17)
        Me.NUD_GTempMax.Name = "NUD_GTempMax"
        Me.NUD_GTempMax.Size = New System.Drawing.Size(60, 19)
        Me.NUD_GTempMax.TabIndex = 1
        'Lab_GPress
        Me.Lab_GPress.Location = New System.Drawing.Point(250, 20)
        Me.Lab_GPress.Name = "Lab_GPress"
        Me.Lab_GPress.Visible = False
        Me.Lab_GPress.Size = New System.Drawing.Size(90, 16)
        'NUD_GPressMin
        Me.NUD_GPressMin.Location = New System.Drawing.Point(342, 17)
        Me.NUD_GPressMin.Name = "NUD_GPressMin"
        Me.NUD_GPressMin.Visible = False
        Me.NUD_GPressMin.Size = New System.Drawing.Size(70, 19)
        Me.NUD_GPressMin.TabIndex = 2
        'Lab_GPress_Kara
        Me.Lab_GPress_Kara.Location = New System.Drawing.Point(414, 20)
        Me.Lab_GPress_Kara.Name = "Lab_GPress_Kara"
        Me.Lab_GPress_Kara.Visible = False
        Me.Lab_GPress_Kara.Size = New System.Drawing.Size(20, 16)
        'NUD_GPressMax
        Me.NUD_GPressMax.Location = New System.Drawing.Point(436, 17)
        Me.NUD_GPressMax.Name = "NUD_GPressMax"
        Me.NUD_GPressMax.Visible = False
        Me.NUD_GPressMax.Size = New System.Drawing.Size(70, 19)
        Me.NUD_GPressMax.TabIndex = 3
        'cmd_GOK
        Me.cmd_GOK.Location = New System.Drawing.Point(253, 16)
        Me.cmd_GOK.Name = "cmd_GOK"
        Me.cmd_GOK.Size = New System.Drawing.Size(60, 22)
        Me.cmd_GOK.TabIndex = 4
        'cmd_LeftP
        Me.cmd_LeftP.Location = New System.Drawing.Point(775, 14)
        Me.cmd_LeftP.Name = "cmd_LeftP"
        Me.cmd_LeftP.Size = New System.Drawing.Size(38, 24)
        'cmd_Left
        Me.cmd_Left.Location = New System.Drawing.Point(815, 14)
        Me.cmd_Left.Name = "cmd_Left"
        Me.cmd_Left.Size = New System.Drawing.Size(38, 24)
        'cmd_Right
        Me.cmd_Right.Location = New System.Drawing.Point(855, 14)
        Me.cmd_Right.Name = "cmd_Right"
        Me.cmd_Right.Size = New System.Drawing.Size(38, 24)
        'cmd_RightP
        Me.cmd_RightP.Location = New System.Drawing.Point(895, 14)
        Me.cmd_RightP.Name = "cmd_RightP"
        Me.cmd_RightP.Size = New System.Drawing.Size(38, 24)
        'pic_Graph
        Me.pic_Graph.Location = New System.Drawing.Point(8, 42)
        Me.pic_Graph.Name = "pic_Graph"
        Me.pic_Graph.Size = New System.Drawing.Size(923, 126)
        Me.pic_Graph.BackColor = System.Drawing.Color.White
        Me.pic_Graph.TabStop = False
        'pic_GraphPrint
        Me.pic_GraphPrint.Location = New System.Drawing.Point(8, 42)
        Me.pic_GraphPrint.Name = "pic_GraphPrint"
        Me.pic_GraphPrint.Size = New System.Drawing.Size(923, 126)
        Me.pic_GraphPrint.BackColor = System.Drawing.Color.White
        Me.pic_GraphPrint.TabStop = False
        Me.pic_GraphPrint.Visible = False
        'FrmEdit
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(944, 681)
        Me.Controls.Add(Me.grb_GraphEdit)
        Me.Controls.Add(Me.lab_PrgName_T)
        Me.Controls.Add(Me.txt_PrgName)
        Me.Controls.Add(Me.lab_PrgNo_T)
        Me.Controls.Add(Me.txt_PrgNo)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txt_SumTime)
        Me.Controls.Add(Me.lbl_SumTimeG)
        Me.Controls.Add(Me.txt_SumTimeG)
        Me.Controls.Add(Me.lab_PrgMemo_T)
        Me.Controls.Add(Me.txt_PrgMemo)
        Me.Controls.Add(Me.Cmd_Print)
        Me.Controls.Add(Me.cmd_Save)
        Me.Controls.Add(Me.cmd_Graph)
        Me.Controls.Add(Me.cmd_Ok)
        Me.Controls.Add(Me.cmd_GECancel)
        Me.Controls.Add(Me.grb_List)
        Me.Controls.Add(Me.grb_Start)
        Me.Controls.Add(Me.grb_Exit)
        Me.Controls.Add(Me.grb_Count)
        Me.Controls.Add(Me.grb_Warn)
        Me.Controls.Add(Me.grb_WarnDev)
        Me.Controls.Add(Me.grb_Graph)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "FrmEdit"
        AddHandler Me.tsmFile_Open.Click, AddressOf Me.tsmFile_Open_Click
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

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
End Class
