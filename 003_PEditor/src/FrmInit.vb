' Designer-side part of a settings form that declares its controls: warning labels and check boxes
' for temperature, humidity, pressure and wall temperature, pressure set and warning spin boxes,
' and a change-type combo box. It also holds the private state behind them: limit values, warning
' flags, layout constants, quantity codes and a program data record. Dispose releases the
' designer's component container before handing off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmInit
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only when disposing is True, meaning an explicit Dispose call
        ' rather than finalization. It may be Nothing when no designer component needed one.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose runs on every path, even when no container exists, so the form's own
        ' resources are always released.
        MyBase.Dispose(disposing)
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each quantity has Min and Max check boxes, plus Dev-prefixed Min and Max variants, grouped
    ''' under the Min, Max, DevMin and DevMax labels.
    ''' </summary>
    Friend WithEvents lblWarnPress As System.Windows.Forms.Label
    Friend WithEvents lblWarnWallTemp As System.Windows.Forms.Label
    Friend WithEvents lblWarnAbs As System.Windows.Forms.Label
    Friend WithEvents lblWarnDev As System.Windows.Forms.Label
    Friend WithEvents chk_WarnTempMin As System.Windows.Forms.CheckBox
    Friend WithEvents chk_WarnHumiMin As System.Windows.Forms.CheckBox
    Friend WithEvents chk_WarnPressMin As System.Windows.Forms.CheckBox
    Friend WithEvents chk_WarnWallTempMin As System.Windows.Forms.CheckBox
    Friend WithEvents chk_WarnTempMax As System.Windows.Forms.CheckBox
    Friend WithEvents chk_WarnHumiMax As System.Windows.Forms.CheckBox
    Friend WithEvents chk_WarnPressMax As System.Windows.Forms.CheckBox
    Friend WithEvents chk_WarnWallTempMax As System.Windows.Forms.CheckBox
    Friend WithEvents chk_WarnDevHumiMin As System.Windows.Forms.CheckBox
    Friend WithEvents chk_WarnDevTempMin As System.Windows.Forms.CheckBox
    Friend WithEvents chk_WarnDevPressMin As System.Windows.Forms.CheckBox
    Friend WithEvents chk_WarnDevWallTempMin As System.Windows.Forms.CheckBox
    Friend WithEvents chk_WarnDevHumiMax As System.Windows.Forms.CheckBox
    Friend WithEvents chk_WarnDevPressMax As System.Windows.Forms.CheckBox
    Friend WithEvents chk_WarnDevWallTempMax As System.Windows.Forms.CheckBox
    Friend WithEvents lblWarnMin As System.Windows.Forms.Label
    Friend WithEvents lblWarnMax As System.Windows.Forms.Label
    Friend WithEvents lblWarnDevMin As System.Windows.Forms.Label
    Friend WithEvents lblWarnDevMax As System.Windows.Forms.Label
    ''' <summary>
    ''' WithEvents means any handler declared with Handles on these fields is reattached whenever a
    ''' new control is assigned to the field.
    ''' </summary>
    Friend WithEvents chk_FuncCheck As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txt_Chamber As System.Windows.Forms.TextBox
    Friend WithEvents chk_HumiPressCtrl As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Pressure has two NumericUpDown pairs: one for the set range and one for the warning range.
    ''' </summary>
    Friend WithEvents grb_SetPress As System.Windows.Forms.GroupBox
    Friend WithEvents NUD_PressMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_PressMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblSetPressMax As System.Windows.Forms.Label
    Friend WithEvents lblSetPressMin As System.Windows.Forms.Label
    Friend WithEvents grb_WarnPress As System.Windows.Forms.GroupBox
    Friend WithEvents NUD_PressWarnMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_PressWarnMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblWarnPressMax As System.Windows.Forms.Label
    Friend WithEvents lblWarnPressMin As System.Windows.Forms.Label
    Friend WithEvents Grb_Press As System.Windows.Forms.GroupBox
    Friend WithEvents cmd_ChangeType As System.Windows.Forms.ComboBox
    Friend WithEvents chk_ChangeRate As System.Windows.Forms.CheckBox

    Private Const MOUSEEVENTF_LEFTUP As Integer = &H4

    ''' <summary>
    ''' Temperature and pressure limits are Single, so they can be fractional; humidity and wall
    ''' temperature limits are Long, so they hold whole numbers only.
    ''' </summary>
    Private g_sngTempMax As Single
    Private g_sngTempMin As Single
    Private g_lngHumiMax As Long
    Private g_lngHumiMin As Long
    Private g_sngPressMax As Single
    Private g_sngPressMin As Single
    Private g_lngWallTempMax As Long
    Private g_lngWallTempMin As Long

    Private FuncCheck As Boolean

    ''' <summary>
    ''' There are sixteen warning flags: four quantities, each with Min and Max, in plain and Dev
    ''' form, matching the check box naming.
    ''' </summary>
    Private WarnTempMin As Boolean
    Private WarnTempMax As Boolean
    Private WarnDevTempMin As Boolean
    Private WarnDevTempMax As Boolean
    Private WarnHumiMin As Boolean
    Private WarnHumiMax As Boolean
    Private WarnDevHumiMin As Boolean
    Private WarnDevHumiMax As Boolean
    Private WarnPressMin As Boolean
    Private WarnPressMax As Boolean
    Private WarnDevPressMin As Boolean
    Private WarnDevPressMax As Boolean
    Private WarnWallTempMin As Boolean
    Private WarnWallTempMax As Boolean
    Private WarnDevWallTempMin As Boolean
    Private WarnDevWallTempMax As Boolean
    Private ChangePrgDataTypeCancel As Boolean

    ''' <summary>
    ''' The constants come in pairs with _Humi and _Press suffixes, giving different Top values (70
    ''' vs 10, 240 vs 70) for the two layouts, plus one height for the pressure layout.
    ''' </summary>
    Private Const gc_intPrgDataKindTop_Humi As Integer = 70
    Private Const gc_intPrgDataKindTop_Press As Integer = 10
    Private Const gc_intTempTop_Humi As Integer = 240
    Private Const gc_intTempTop_Press As Integer = 70
    Private Const gc_intHeight_Press As Integer = 348

    ''' <summary>
    ''' Distinct codes 1 to 4 identify the four quantities in the same order the limit fields are
    ''' declared.
    ''' </summary>
    Private Const c_Temp As Integer = 1
    Private Const c_Humi As Integer = 2
    Private Const c_Press As Integer = 3
    Private Const c_WallTemp As Integer = 4
    ''' <summary>
    ''' Holds one record of the structure type declared in Module1.
    ''' </summary>
    Private PgmData As Module1.g_StruPgmData
End Class
