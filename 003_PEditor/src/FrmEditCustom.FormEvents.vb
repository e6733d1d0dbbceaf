Imports System.Math

Namespace EditCustom
Partial Public Class FrmEditCustom
    Inherits Form

    '表示項目制限
    Dim intGraphTopStep As Integer = 0 'グラフ表示先頭
    ''' <summary>
    ''' Seven matches the seven slots in the step control arrays below.
    ''' </summary>
    Dim intGraphStepCount As Integer = 7 'グラフ表示項目数
    Dim intSimTopStep As Integer = 0 'SIM表示先頭
    Dim intSimStepCount As Integer = 10 'SIM表示項目数
    Dim intSimPrintCount As Integer = 4 '印刷数

    'SIMコントロール配列
    Dim Lab_Hd(20) As Label

    '遷移コントロール配列
    Dim cmd_Step(6) As Button
    ''' <summary>
    ''' Each (6) bound is an upper index, so these arrays hold 7 controls (0 to 6), one per visible
    ''' step.
    ''' </summary>
    Dim txt_Temp(6) As TextBox
    Dim txt_Humi(6) As TextBox
    Dim txt_Press(6) As TextBox
    Dim txt_WallTemp(6) As TextBox
    Dim txt_TimeH(6) As TextBox
    Dim txt_TimeM(6) As TextBox
    Dim cmb_Temp(6) As ComboBox
    Dim cmb_Humi(6) As ComboBox
    Dim cmb_Press(6) As ComboBox
    Dim cmb_WallTemp(6) As ComboBox
    Dim txt_Ref(6) As TextBox
    Dim cmb_Soak(6) As ComboBox
    Dim cmb_Sample(6) As ComboBox
    Dim txt_DevMax(6) As TextBox
    Dim txt_DevMin(6) As TextBox
    Dim cmb_Pause(6) As ComboBox
    Dim cmb_Wind(6) As ComboBox
    Dim txt_TSON(6) As TextBox
    ''' <summary>
    ''' Upper bound 28 gives 29 slots, indices 0 to 28.
    ''' </summary>
    Dim str_CopyData(28) As String

    Dim Cmd_GS(8) As Button

    Dim bleListSelect As Boolean = False
    Dim BleNUDChanged As Boolean = False
    Dim BleLoadChanged As Boolean = False
    Dim BleGraph As Boolean = False
    Dim BleChagePrg As Boolean = False
    Dim BleInit As Boolean = False
    Dim bleListEndTab As Boolean = False

    ''' <summary>
    ''' RGB puts red in the low byte, so this equals &amp;H99FFFF.
    ''' </summary>
    Dim intTransparentRGB As Integer = RGB(&HFF, &HFF, &H99)

    '印刷
    Dim PrintPageCnt As Single = 0                      '改変 09/11/11
    Dim PrintPageMax As Single = 0                      '改変 09/11/11
    Dim PrintPageNum As Single = 0                      '改変 09/11/11
    Dim PrintMode As enmPrintMode = enmPrintMode.PRINT_LIST '改変 09/11/11

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Shows the editor owned by owner, then leaves it visible only when blnVisible is True, as
    ''' Load_PRGDATA's blnVisible does for the program it loads.
    ''' </summary>
    Public Overloads Sub Show(ByVal owner As System.Windows.Forms.IWin32Window, ByVal blnVisible As Boolean)
        ' Shown already (FrmInit shows it on a change of type): it stays as it is.
        If Not Me.Visible Then MyBase.Show(owner)
        Me.Visible = blnVisible
    End Sub

    ''' <summary>
    ''' Builds the list rows and the graph-edit buttons in the current language. SetLanguage calls
    ''' it again after a language switch, so everything here can run more than once.
    ''' </summary>
    Public Sub FrmEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Font = New Font(rm.getString("FONT_DEF").ToString, 9)

            '言語の状況に応じて画面上の変換メニューをEnableにする
            If g_PrgInit.PrgInit.lngLang = enmLANG.Japanese Then
                TSM_Language_J.Enabled = False
                TSM_Language_E.Enabled = True
            ElseIf g_PrgInit.PrgInit.lngLang = enmLANG.English Then
                TSM_Language_J.Enabled = True
                TSM_Language_E.Enabled = False
            End If

            Call MakeList()
            Call MakeGraph()

            ' The first graph build after a load sets the time axis and runs the initial setting.
            m_blnInitFlg = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' As FrmEditCold does: with the file navigator hidden, closing the editor closes FrmStart and
    ''' ends the program.
    ''' </summary>
    Private Sub FrmEditCustom_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If frm_FileNavi.Visible = False Then
            FrmStart.Close()
            Application.[Exit]()
        End If
    End Sub

    ''' <summary>
    ''' The graph pictures keep the bitmap size of their first drawing, so the window keeps the size
    ''' SwitchDisplay gives each view: 960x720 for the list, 960x643 for the graph edit.
    ''' </summary>
    Private Sub FrmEditCustom_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Me.WindowState = FormWindowState.Normal Then
            Me.Size = New Drawing.Size(960, CInt(IIf(grb_GraphEdit.Visible, 643, 720)))
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, not during finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
