' Declares the controls, fields and constants of the Windows Forms editor form FrmEditCustom in
' namespace EditCustom. The form's controls are menus, group boxes, numeric up-downs, combo boxes,
' picture boxes, file and print dialogs, and a list context menu. Each control field is declared
' WithEvents, so Handles clauses on the form can bind to its events. The remaining private members
' hold shared state: bitmaps typed as Object, a list-move cancel flag, and fixed layout constants
' used by the form's drawing and positioning code.
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.ComponentModel


Namespace EditCustom
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmEditCustom
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because every control field is WithEvents, assigning a new instance moves any Handles-bound
    ''' handlers to it, and setting the field to Nothing unhooks them.
    ''' </summary>
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmFile As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The Open, End, Save and Update menu items raise Click events, and those events drive the
    ''' file workflow through the open and save dialogs declared below.
    ''' </summary>
    Friend WithEvents tsmFile_Open As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmFile_End As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFile_Save As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' These group boxes act as parent containers, so hiding or disabling a group box also hides or
    ''' disables every control placed inside it.
    ''' </summary>
    Friend WithEvents grb_Graph As System.Windows.Forms.GroupBox
    Friend WithEvents grb_Exit As System.Windows.Forms.GroupBox
    Friend WithEvents grb_Count As System.Windows.Forms.GroupBox
    Friend WithEvents grb_Start As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A PictureBox shows whatever Image is assigned to it or drawn in its Paint event, and
    ''' repainting happens only after Invalidate or Refresh.
    ''' </summary>
    Friend WithEvents pic_Graph As System.Windows.Forms.PictureBox
    Friend WithEvents cmd_Graph As System.Windows.Forms.Button
    Friend WithEvents cmd_Left As System.Windows.Forms.Button
    Friend WithEvents cmd_Right As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblPGMNo As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' SelectedIndex is -1 while no item is chosen, so code that reads this combo as an index must
    ''' allow for that value.
    ''' </summary>
    Friend WithEvents cmb_Exit_Syori As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lab_PrgMemo_T As System.Windows.Forms.Label
    Friend WithEvents lab_PrgName_T As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    ''' <summary>
    ''' Text is a String, so any numeric total read from or written to this box needs an explicit
    ''' conversion.
    ''' </summary>
    Friend WithEvents txt_SumTime As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A ContextMenuStrip appears only when a control's ContextMenuStrip property references it or
    ''' when Show is called on it.
    ''' </summary>
    Friend WithEvents CMS_List As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSM_List_Clear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_List_Add As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_List_Del As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSM_List_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_List_Past As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' ShowDialog returns a DialogResult, and FileName holds the chosen path only when that result
    ''' is OK.
    ''' </summary>
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' The Value of a NumericUpDown is a Decimal kept between Minimum and Maximum, and assigning a
    ''' value outside that range throws ArgumentOutOfRangeException. Setting Minimum or Maximum
    ''' before Value when loading data avoids that exception.
    ''' </summary>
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
    ''' <summary>
    ''' PrintDialog shows settings for a document only after its Document property is set.
    ''' PrintDocument.Print raises PrintPage once per page and keeps calling it while HasMorePages
    ''' is set to True.
    ''' </summary>
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' The start humidity and temperature values are edited here, alongside cmb_StartTemp, which
    ''' selects among options held in its item list.
    ''' </summary>
    Friend WithEvents NUD_StartTemp As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_StartHumi As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbl_StartHumi As System.Windows.Forms.Label
    Friend WithEvents lbl_StartTemp As System.Windows.Forms.Label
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
    ''' <summary>
    ''' Radio buttons with the same parent are mutually exclusive. CheckedChanged fires for the
    ''' button being cleared as well as the one being checked, so handlers should test Checked.
    ''' </summary>
    Friend WithEvents Rab_Humi As System.Windows.Forms.RadioButton
    Friend WithEvents Rab_Temp As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' This second picture box is separate from pic_Graph, so each graph surface keeps its own
    ''' Image and paint handling.
    ''' </summary>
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
    ''' <summary>
    ''' Both up-downs store Decimal values, so using them as integer numbers requires a conversion
    ''' such as CInt.
    ''' </summary>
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
    ''' <summary>
    ''' The two count combos pair with the NUD_Count1 and NUD_Count2 groups above, and each has its
    ''' own SelectedIndex that may be -1.
    ''' </summary>
    Friend WithEvents cmb_Count1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmb_Count2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblWarnDevPressMax As System.Windows.Forms.Label
    Friend WithEvents lblWarnDevPressMin As System.Windows.Forms.Label
    ''' <summary>
    ''' The pressure warning limits are two independent up-downs, and no relation between minimum
    ''' and maximum is enforced by the controls themselves.
    ''' </summary>
    Friend WithEvents NUD_WarnDevPressMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_WarnDevPressMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbl_StartWallTemp As System.Windows.Forms.Label
    Friend WithEvents cmb_StartWallTemp As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Start pressure and start wall temperature each pair an up-down value with a combo box, in
    ''' the same way as cmb_StartTemp.
    ''' </summary>
    Friend WithEvents NUD_StartPress As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_StartWallTemp As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmb_StartPress As System.Windows.Forms.ComboBox
    Friend WithEvents grb_WarnWallTemp As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The wall-temperature warning limits sit inside grb_WarnWallTemp, so disabling that group box
    ''' disables both limits together.
    ''' </summary>
    Friend WithEvents NUD_WarnWallTempMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_WarnWallTempMax As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' These two buttons are mutually exclusive only with buttons that share their parent
    ''' container.
    ''' </summary>
    Friend WithEvents Rab_WallTemp As System.Windows.Forms.RadioButton
    Friend WithEvents Rab_Press As System.Windows.Forms.RadioButton
    Friend WithEvents Lab_GE_PressGrid As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_PressGrid_T As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_PressH As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_PressH_T As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_Press As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_Press_T As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_WallTemp_T As System.Windows.Forms.Label
    Friend WithEvents Lab_GE_WallTemp As System.Windows.Forms.Label

    'Step in upper left of program edit graph
    'Last step of comment second line of program edit graph
    'Step at upper left of program simulation graph
    'Step (one choice of six + two in one operation) to be printed

    Private Const cint_LsitRow As Integer = 6                                                       'リストの項目数
    'Number of items in list


    'プログラムリストコントロール [PGList]

    'Item label

    'Step number

    'Set temperature
    'Set humidity

    'Temperature control method
    'Humidity control method

    'Number of steps
    'Soak mode
    'Sample temperature control
    'Deviation upper limit
    'Deviation lower limit
    'Program suspension
    'Work relay

    'GS label

    'Disable up / down button event during load (prevent flickering)
    Private m_blnInitFlg As Boolean

    ''' <summary>
    ''' As a Public Const, this value is readable as FrmEditCustom.gc_lngPRGNameMax without an
    ''' instance, and it is substituted into each use at compile time.
    ''' </summary>
    Public Const gc_lngPRGNameMax As Long = 15                                                      'プログラム名最大文字数
    'Program name maximum number of characters
    Public Const gc_lngPRGMemoMax As Long = 63                                                      'プログラムメモ最大文字数
    'Program memo maximum number of characters


    'List select color erase (GIF without)
    Private bmpList As Object
    ''' <summary>
    ''' These bitmap fields are typed Object, so member calls on them are late-bound, and a wrong
    ''' member name fails only at run time.
    ''' </summary>
    Private bmpListSelect As Object
    Private bmpGraph As Object                                                                      'グラフ編集の背景
    Private bmpGraphSelect As Object
    ''' <summary>
    ''' This constant is a fixed pixel offset, and because it is a Const it cannot change at run
    ''' time.
    ''' </summary>
    Private Const gc_intStepTop As Integer = 55                                                     '最初のステップのＴＯＰ

    ''' <summary>
    ''' The two Left positions for cmd_GOK differ by 257 pixels (510 minus 253), so switching
    ''' between them shifts the button horizontally by that amount.
    ''' </summary>
    Private Const gc_intGOKLeft_Humi As Integer = 253                                                     'GOKのLeft
    Private Const gc_intGOKLeft_Press As Integer = 510                                                     'GOKのLeft


    'Number of pages at print time
    'Print

    Private Const c_StepNo As Integer = 0
    ''' <summary>
    ''' This is an Integer constant of 1024, inlined at compile time wherever it is used.
    ''' </summary>
    Private Const c_MaxPixel As Integer = 1024
    ''' <summary>
    ''' Boolean fields start as False, so this flag has no effect until code sets it to True.
    ''' </summary>
    Private ListMoveCancel As Boolean
End Class
End Namespace
