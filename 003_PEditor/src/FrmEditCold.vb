' Declares the controls and form-level state of an editing form as a designer-generated partial
' class. Its controls fall into two sets, suffixed _TSA and _TSD. Each set has a trigger function,
' a trigger condition, a sensor and a forced-time entry box. Alongside them sit panels for test
' interruption, reference sensor and sensor position, plus string fields, a file name and a
' Boolean flag.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmEditCold
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets Handles clauses in other parts of this partial class bind to these
    ''' controls, and assigning a new control to a field moves those bindings to it.
    ''' </summary>
    Friend WithEvents lab_試験中断サイクル数_回 As System.Windows.Forms.Label
    Friend WithEvents lab_試験中断サイクル数 As System.Windows.Forms.Label
    Friend WithEvents Pnl_試験中断 As System.Windows.Forms.Panel
    Friend WithEvents Ecmb_試験中断 As P_Editor.ExComboBox
    Friend WithEvents lab_試験中断 As System.Windows.Forms.Label
    ''' <summary>
    ''' Its controls carry the _TSD suffix and mostly parallel the _TSA set in grb_試料温度モニター, though
    ''' only the _TSA set declares a trigger function label.
    ''' </summary>
    Friend WithEvents grb_試料温度トリガー As System.Windows.Forms.GroupBox
    Friend WithEvents lab_分_TSD As System.Windows.Forms.Label
    Friend WithEvents lab_強制さらし移行時間_TSD As System.Windows.Forms.Label
    Friend WithEvents lab_センサー_TSD As System.Windows.Forms.Label
    Friend WithEvents Ecmb_センサー_TSD As P_Editor.ExComboBox
    Friend WithEvents lab_トリガー条件_TSD As System.Windows.Forms.Label
    Friend WithEvents Ecmb_トリガー条件_TSD As P_Editor.ExComboBox
    Friend WithEvents grb_試料温度モニター As System.Windows.Forms.GroupBox
    Friend WithEvents lab_分_TSA As System.Windows.Forms.Label
    Friend WithEvents lab_強制さらし移行時間_TSA As System.Windows.Forms.Label
    Friend WithEvents lab_トリガー機能 As System.Windows.Forms.Label
    Friend WithEvents Ecmb_トリガー機能_TSA As P_Editor.ExComboBox
    Friend WithEvents lab_センサー_TSA As System.Windows.Forms.Label
    Friend WithEvents Ecmb_センサー_TSA As P_Editor.ExComboBox
    Friend WithEvents lab_トリガー条件_TSA As System.Windows.Forms.Label
    Friend WithEvents Ecmb_トリガー条件_TSA As P_Editor.ExComboBox
    Friend WithEvents Pnl_参照センサー As System.Windows.Forms.Panel
    Friend WithEvents lab_参照センサー As System.Windows.Forms.Label
    Friend WithEvents Ecmb_参照センサー As P_Editor.ExComboBox
    Friend WithEvents Ecmb_トリガー機能_TSD As P_Editor.ExComboBox
    Friend WithEvents Pnl_センサー位置 As System.Windows.Forms.Panel
    Friend WithEvents Ecmb_センサー位置 As P_Editor.ExComboBox
    Friend WithEvents lab_センサー位置 As System.Windows.Forms.Label
    Friend WithEvents btnDummy As System.Windows.Forms.Button
    Friend WithEvents Ttxt_強制さらし移行時間_TSA As P_Editor.NumminTextBox
    Friend WithEvents Ttxt_強制さらし移行時間_TSD As P_Editor.NumminTextBox

#Region "変数宣言部"
    Private Old_タイムシグナル As String 'フォーム起動時のタイムシグナル
    Private Old_テストエリア制御 As String 'フォーム起動時のテストエリア制御

    Private Old_常温さらし時間 As String
    Private _fileName As String 'ファイル名

    Private init_pgm_index As UpgmFile.DB_PGM_INDEX ' UPGM自動取り込み用
#End Region

#Region " ダミー宣言部 "
    ''' <summary>
    ''' These fields reuse the base names of the _TSA/_TSD controls without a suffix; being Private
    ''' and not WithEvents, no Handles clause can attach to them, and they remain Nothing until
    ''' assigned.
    ''' </summary>
    Private grb_試料温度モニタ As Windows.Forms.GroupBox
    Private Ecmb_トリガー機能 As ExComboBox
    Private lab_トリガー条件 As Windows.Forms.Label
    Private Ecmb_トリガー条件 As ExComboBox
    Private lab_センサー As Windows.Forms.Label
    Private Ecmb_センサー As ExComboBox
    Private lab_強制さらし移行時間 As Windows.Forms.Label
    Private Ttxt_強制さらし移行時間 As NumminTextBox
    Private lab_分 As Windows.Forms.Label
#End Region

#Region "条件項目セットフラグ"
    ''' <summary>
    ''' As a Boolean field it starts False when the form is created.
    ''' </summary>
    Private IsSetFrmInitCold As Boolean 'フォームセット中か？

#End Region


End Class
