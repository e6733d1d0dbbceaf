' Holds the state of a step-editing form: arrays of per-row controls, paging offsets for the graph
' and simulator views, mode flags and print counters. Each per-row control array has upper bound
' 6, so it has seven slots, which matches the graph page size of seven steps. The constructor
' builds the designer controls. Dispose releases the component container before the base form is
' torn down.
Namespace EditTri
Partial Public Class FrmEditTri
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。

    Dim intGraphTopStep As Integer = 0          'グラフ用トップステップ変数
    ''' <summary>
    ''' Seven rows per graph page. The per-row arrays below use upper bound 6, so their indices run
    ''' from 0 to 6.
    ''' </summary>
    Dim intGraphStepCount As Integer = 7        'グラフステップカウント変数

    Dim intSimTopStep As Integer = 0            'シミュレータ用最初のステップ番号
    ''' <summary>
    ''' Ten steps are used when the simulator view is refreshed, which the existing comment
    ''' describes as two pages' worth.
    ''' </summary>
    Dim intSimStepCount As Integer = 10         'シミュレータ２ページ分表示用(ValueChangeExecute用)

    Private intSimPrintCount As Integer = 4        'シミュレータ１ページ表示
    '--------------------------------------------------------------------------------------

    'Declare Label Object-----------------------------------------
    Private Lab_Hd(29) As Label                  'グラフ用のヘッダーインスタンス

    'Declare Button Object----------------------------------------
    Private cmd_Step(6) As Button                       'グラフ用のステップインスタンス

    'Declare TextBox Object---------------------------------------
    Private txt_Temp(6) As TextBox                      'グラフ用の温度インスタンス
    ''' <summary>
    ''' Like the arrays around it, this array's elements start as Nothing until controls are
    ''' assigned to them.
    ''' </summary>
    Private txt_Humi(6) As TextBox                      'グラフ用の湿度インスタンス
    Private txt_TimeH(6) As TextBox                     'グラフ用の時間ー時インスタンス
    Private txt_TimeM(6) As TextBox                     'グラフ用の時間ー分インスタンス
    Private txt_TimeS(6) As TextBox                     'グラフ用の時間ー秒インスタンス
    Private txt_ChangeRate(6) As TextBox                'グラフ用の変化率インスタンス
    Private cmb_Temp(6) As ComboBox                     'グラフ用の温度単位用コンボボックスインスタンス
    Private cmb_Humi(6) As ComboBox                     'グラフ用の湿度単位用コンボボックスインスタンス
    Private txt_Ref(6) As TextBox                       'グラフ用のRefインスタンス
    Private cmb_Soak(6) As ComboBox                     'グラフ用のソークインスタンス
    Private cmb_Sample(6) As ComboBox                   'グラフ用のサンプルインスタンス
    Private txt_DevMax(6) As TextBox                    'グラフ用の偏差上限インスタンス
    Private txt_DevMin(6) As TextBox                    'グラフ用の偏差下限インスタンス
    Private cmb_Pause(6) As ComboBox                    'グラフ用のパウンスコンボボックスインスタンス
    Private cmb_Wind(6) As ComboBox                     'グラフ用のWindコンボボックスインスタンス
    Private cmb_Heater(6) As ComboBox                   'グラフ用のHeaterコンボボックスインスタンス
    Private cmb_Dehu(6) As ComboBox                     'グラフ用の減湿コンボボックスインスタンス
    Private cmb_SubHu(6) As ComboBox                    'グラフ用の補湿コンボボックスインスタンス
    Private cmb_AutoDrain(6) As ComboBox                'グラフ用のオートドレンコンボボックスインスタンス
    Private txt_TSON(6) As TextBox
    Private txt_Press(6) As TextBox
    Private cmb_PressCtrl(6) As ComboBox
    Private cmb_Vent(6) As ComboBox
    Private cmb_Press(6) As ComboBox
    Private txt_InertCnt(6) As TextBox
    Private txt_InertMax(6) As TextBox
    Private txt_InertMin(6) As TextBox

    ''' <summary>
    ''' Upper bound 28 gives 29 string slots.
    ''' </summary>
    Private str_CopyData(28) As String

    ''' <summary>
    ''' Upper bound 10 gives eleven buttons, indices 0 to 10.
    ''' </summary>
    Private Cmd_GS(10) As Button '編集中データコピー
    '--------------------------------------------------------------------------------------

    'Declare Variable---------------------------------------------
    Dim bleListSelect As Boolean = False        'ブール型：リストビュー選択用
    ''' <summary>
    ''' Every flag in this group starts False.
    ''' </summary>
    Dim BleNUDChanged As Boolean = False        'ブール型：各種セットAllなら
    Dim BleLoadChanged As Boolean = False       'ブール型：プログラム読み込み判定
    Dim BleGraph As Boolean = False             'ブール型：グラフ表示の判定
    Dim BleChagePrg As Boolean = False          'ブール型：プログラム切り替え判定
    Dim BleInit As Boolean = False              'ブール型：初期処理判定
    Dim bleListEndTab As Boolean = False        'ブール型：EndTabの編集状態判定

    ''' <summary>
    ''' RGB puts red in the low byte, so this holds 255 + 255*256 + 153*65536 = 10092543. That
    ''' packing is not the ARGB layout used by System.Drawing.Color.
    ''' </summary>
    Dim intTransparentRGB As Integer = RGB(255, 255, 153)

    '印刷用グローバル変数
    Private PrintPageCnt As Single = 0          'ページカウント用
    ''' <summary>
    ''' The page counters are Single and start at zero.
    ''' </summary>
    Private PrintPageMax As Single = 0          '最終ページ出力用
    Private PrintPageNum As Single = 0          'ページ進数用

    ''' <summary>
    ''' Printing starts in list mode.
    ''' </summary>
    Private PrintMode As enmPrintMode = enmPrintMode.PRINT_LIST
    '--------------------------------------------------------------------------------------
    Public PGDataType As enmPGDATA_TYPE = enmPGDATA_TYPE.Max

    ''' <summary>
    ''' InitializeComponent must run first so that the designer controls exist before any other code
    ''' uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Disposal is skipped when the call comes from a finalizer (disposing is False) or when no
        ' component container was created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base disposal runs in every case.
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
