' Holds the field state of the editing form FrmEdit. It has counters for the graph and simulation
' views and unbounded arrays of labels, buttons, text boxes and combo boxes. Their comments
' describe per-step settings such as temperature, humidity, time, slope and pressure. There are
' also Boolean mode flags, print-page counters, image-list slots, and Friend WithEvents references
' to the form's controls. Nothing here fixes a call order: the arrays stay Nothing, the flags
' False and the numbers 0 until some code assigns them. Option Explicit On makes every variable in
' the file need a declaration before use.
Option Explicit On   '''''''2013/09/09追加

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmEdit
    Inherits System.Windows.Forms.Form

    '////////////////////////////////////////////////////////////////////////////////////////////
    '   定数宣言(FrmEdit)
    '　機能：FrmEditで使用する定数の宣言を行う
    '//////////////////////////////////////////////////////////////////////////////////////////// 
    Private intGraphTopStep As Integer      'Gridのトップステップ位置
    ''' <summary>
    ''' Like intGraphTopStep, this starts at 0 until assigned. The graph pair and the simulation
    ''' pair below are separate fields, so changing one view's position does not move the other.
    ''' </summary>
    Private intGraphStepCount As Integer    'Gridステップカウンタ
    Private intSimTopStep As Integer        'シミュレーションのトップステップ位置
    Private intSimStepCount As Integer      'シミュレーションステップカウンタ
    ''' <summary>
    ''' This is separate from intSimStepCount, so a print pass can advance its own count without
    ''' changing the on-screen simulation step count.
    ''' </summary>
    Private intSimPrintCount As Integer     'シミュレーション印刷カウンタ

    ''' <summary>
    ''' A Const with no access modifier inside a class is Private, and its value is fixed at compile
    ''' time, so changing it affects every use after a rebuild. The name is used exactly as spelled.
    ''' </summary>
    Const cint_LsitRow As Integer = 6                'ステップ行列用(リスト)
    ''' <summary>
    ''' This array and those below it are declared without bounds. Each is Nothing until an array is
    ''' assigned or ReDim'd, and indexing it before then throws NullReferenceException.
    ''' </summary>
    Private Lab_Hd() As Label                        '行列名称用
    Private cmd_Step() As Button                     'ステップ移動用
    ''' <summary>
    ''' Temperature and humidity set values are held in TextBox controls, so the content is free
    ''' text. Any numeric use needs parsing, and parsing fails on empty or non-numeric input.
    ''' </summary>
    Private txt_Temp() As TextBox                    '温度設定値
    Private txt_Humi() As TextBox                    '湿度設定値
    ''' <summary>
    ''' A step's time is split across three parallel boxes (hours, minutes, seconds). As plain
    ''' arithmetic, 1 h 30 min 15 s is 3600 + 1800 + 15 = 5415 seconds.
    ''' </summary>
    Private txt_TimeH() As TextBox                   '制御時間[h]
    Private txt_TimeM() As TextBox                   '制御時間[min]
    Private txt_TimeS() As TextBox                   '制御時間[sec]
    ''' <summary>
    ''' Slopes are chosen through ComboBoxes rather than typed, unlike the set values above.
    ''' </summary>
    Private cmb_Temp() As ComboBox                   '温度スロープ
    Private cmb_Humi() As ComboBox                   '湿度スロープ
    Private txt_Ref() As TextBox                     '基準設定値
    Private cmb_Soak() As ComboBox                   'Soak表示フラグ
    Private cmb_Sample() As ComboBox                 'サンプル
    Private txt_DevMax() As TextBox                  '偏差MAX
    Private txt_DevMin() As TextBox                  '偏差MIN
    Private cmb_Pause() As ComboBox                  '制御一時停止
    Private cmb_Wind() As ComboBox                   '風向板
    Private cmb_Heater() As ComboBox                 'ヒーター
    Private cmb_Dehu() As ComboBox                   '除湿(OU)
    Private cmb_SubHu() As ComboBox                  '減湿
    Private cmb_AutoDrain() As ComboBox              '自走ドレン
    Private txt_TSON() As TextBox                    '給加湿Ton
    ''' <summary>
    ''' txt_Press (TextBox) and cmb_Press (ComboBox, declared below) are different fields of
    ''' different types despite the similar names, so take care not to swap them when editing.
    ''' </summary>
    Private txt_Press() As TextBox                   '気圧条件
    Private cmb_PressCtrl() As ComboBox                  '気圧制御
    Private cmb_Vent() As ComboBox                   'ベント
    Private cmb_Press() As ComboBox              '昇降気圧
    Private txt_InertCnt() As TextBox                'インエルト比較
    Private txt_InertMax() As TextBox                'インエルト条件上限
    Private txt_InertMin() As TextBox                'インエルト条件下限
    ''' <summary>
    ''' A plain String array, so anything copied through it is held as text and must be parsed again
    ''' when pasted back into controls.
    ''' </summary>
    Private str_CopyData() As String                 'コピーデータ保存用

    ''' <summary>
    ''' This is a second Button array with the same comment as cmd_Step, but it is a separate field.
    ''' Filling one does not fill the other.
    ''' </summary>
    Private Cmd_GS() As Button                       'ステップ移動用
    ''' <summary>
    ''' The Boolean flags below all start False.
    ''' </summary>
    Private bleListSelect As Boolean                 'ラベル選択中
    Private BleNUDChanged As Boolean                 'フォーカスが数値変更中
    ''' <summary>
    ''' This flag is separate from BleNUDChanged, so each condition has to be set and cleared on its
    ''' own.
    ''' </summary>
    Private BleLoadChanged As Boolean                'データロード中
    Private BleGraph As Boolean                      'グラフ移動ボタン選択
    Private BleChagePrg As Boolean                   '記憶域プログラムを選択移動した
    ''' <summary>
    ''' This is a separate flag from m_blnInitFlg below. The two can hold different values at the
    ''' same time.
    ''' </summary>
    Private BleInit As Boolean                       '初期化
    ''' <summary>
    ''' Like every Boolean field here, this stays False until code sets it.
    ''' </summary>
    Private bleListEndTab As Boolean                 'スクロールバー最終TAB

    ''' <summary>
    ''' A Private Boolean with no comment of its own. It starts False.
    ''' </summary>
    Private m_blnInitFlg As Boolean

    '20160808追加
    Public Const gc_lngPRGNameMax As Long = 15          'プログラム名最大値
    ''' <summary>
    ''' Both limits are Public Long constants, reachable from outside as FrmEdit.gc_lngPRGNameMax
    ''' and FrmEdit.gc_lngPRGMemoMax. Comparing them with a String's Integer Length widens that
    ''' length to Long.
    ''' </summary>
    Public Const gc_lngPRGMemoMax As Long = 63          'プログラムメモ最大値

    ''' <summary>
    ''' This is an Integer, so any colour kept here is a packed numeric value, not a Color
    ''' structure. It has to be converted before use with GDI+ calls that take Color.
    ''' </summary>
    Private intTransparentRGB As Integer     '透過色
    ''' <summary>
    ''' These four slots are typed Object, so any value can be stored in them. Members reached
    ''' through them are resolved at run time, or need a cast when Option Strict is on for the
    ''' project.
    ''' </summary>
    Private bmpList As Object                            'イメージリスト
    Private bmpListSelect As Object                      'イメージリスト(選択)
    Private bmpGraph As Object                           'イメージリスト
    Private bmpGraphSelect As Object                     'イメージリスト(選択)

    ''' <summary>
    ''' Private by default, like cint_LsitRow, and fixed at compile time.
    ''' </summary>
    Const gc_intStepTop As Integer = 55

    '*************************************************************************************************
    '選択されたコメントのプリントを行います。
    '　＜機能説明＞プリンタに対して印刷要求を行う。
    '*************************************************************************************************
    Dim PrintPageCnt As Single      '現在印刷中のページ番号
    ''' <summary>
    ''' Dim at class level makes these Private fields. Because they are Single, a value produced by
    ''' division keeps its fraction unless it is rounded explicitly.
    ''' </summary>
    Dim PrintPageMax As Single      '印刷対象の最大ページ数
    Dim PrintPageNum As Single      '1ページ内の行数
    ''' <summary>
    ''' An enum field starts at the enum's zero value until assigned.
    ''' </summary>
    Dim PrintMode As enmPrintMode   '印刷する内容


#Region "グラフ処理"
    '////////////////////////////////////////////////////////////////////////////////////////////
    '   定数宣言
    '　機能：印刷要求の内容
    '////////////////////////////////////////////////////////////////////////////////////////////

    '////////////////////////////////////////////////////////////////////////////////////////////
    '   定数宣言
    '  機能：グラフ、シミュレーション画面上の座標
    '////////////////////////////////////////////////////////////////////////////////////////////
    Const c_StepNo As Integer = 0                       'ステップNoの座標


    '************************************************************************************
    '   変数定義（グラフ処理）
    '   機能：グラフ処理で使用する変数を定義する。
    '************************************************************************************

    Public PGDataType As enmPGDATA_TYPE     '登録領域　1:ユーザー　2:サンプル　3:オリジナリティー

    '************************************************************************************
    '   変数定義（リスト）
    '   機能：リストで使用する変数を定義する
    Private ListMoveCancel As Boolean
    ''' <summary>Top step of the list after the last completed ListMove.</summary>
    Private m As Integer


#End Region

    ''' <summary>
    ''' This is the designer's IContainer field. Disposing it disposes whatever components were
    ''' added to it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes these references visible across the assembly. WithEvents lets methods attach to
    ''' their events with Handles clauses, and reassigning one of these fields moves those handlers
    ''' to the new object.
    ''' </summary>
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
    ''' <summary>
    ''' cmd_Graph is a single Button, while cmd_Step and Cmd_GS are arrays. Handles clauses can bind
    ''' to this field but not to array elements.
    ''' </summary>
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
    ''' <summary>
    ''' A context menu whose item fields follow directly below. The names TSM_List_Clera and
    ''' TSM_List_Pase are used as they stand.
    ''' </summary>
    Friend WithEvents CMS_List As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSM_List_Clera As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_List_Add As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_List_Del As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSM_List_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_List_Pase As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The file dialogs return DialogResult.OK only when the user confirms. FileName is meaningful
    ''' only in that case.
    ''' </summary>
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' A NumericUpDown holds a Decimal Value kept within Minimum..Maximum. Setting Value outside
    ''' that range throws ArgumentOutOfRangeException.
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
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    ''' <summary>
    ''' PrintDocument raises PrintPage once per page for as long as the handler sets HasMorePages to
    ''' True.
    ''' </summary>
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
    ''' <summary>
    ''' RadioButtons that share a container are mutually exclusive automatically, so checking one
    ''' clears the other.
    ''' </summary>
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
    ''' <summary>
    ''' Like the other NumericUpDown fields, values here are Decimal and need conversion before
    ''' being used as Integer indexes.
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
    Friend WithEvents cmb_Count1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmb_Count2 As System.Windows.Forms.ComboBox
    Friend WithEvents LanguageLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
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
    ''' <summary>
    ''' The pressure warning limits are two independent controls, so nothing in these declarations
    ''' keeps Max above Min.
    ''' </summary>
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
    ''' <summary>
    ''' A second PictureBox alongside pic_Graph. Drawing on one does not change the other's image.
    ''' </summary>
    Friend WithEvents pic_GraphPrint As System.Windows.Forms.PictureBox

End Class
