' Builds the initial-settings form: the constructor stores the passed program data, loading sets
' the font, fills display text and controls from g_PrgInit.PrgInit and then applies its data type,
' and closing disposes check boxes 1 to 16.
Partial Public Class FrmInit
    Inherits System.Windows.Forms.Form

    Sub New(ByVal g_PgmData1 As g_StruPgmData)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        PgmData = g_PgmData1
    End Sub
    Private g_BleNUDChanged As Boolean = False

    ''' <summary>
    ''' Indices run 0 to 16, and the close handler leaves slot 0 alone.
    ''' </summary>
    Dim Chk_TS(16) As CheckBox
    Private g_bleTSSetData As Boolean = False

    Private Sub Frm_Init_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed


        Dim Index As Integer
        For Index = 1 To 16
            Chk_TS(Index).Dispose()

        Next

    End Sub


    Private WarnStr As String = ""
    Private changeType As Boolean = False   'ポップアップメニューの変更禁止フラグ

    Private Sub Frm_Init_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The font family comes from the "FONT_DEF" resource string, at 9 points.
        Me.Font = New Font(rm.getString("FONT_DEF").ToString, 9)

        DispTextSet()

        DispInit(g_PrgInit.PrgInit)

        '2011/02/21 -->

        ChangePrgDataType(g_PrgInit.PrgInit.lngPrgDataType, g_PrgInit.PrgInit.lngType, 0)

        '<--

    End Sub

End Class
