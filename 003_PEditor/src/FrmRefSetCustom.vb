' Dialog for choosing either automatic mode or a manual value for each of up to four numbered
' slots, exchanging the setting with its caller through the form's Tag. Tag holds either the
' AUTO_F resource string or a comma-separated list with one entry per active slot. On load,
' DispInfSet must run before DispRefData, because it fills the Ref and Ref_H arrays and the combo
' lists that DispRefData indexes into. OK rebuilds Tag through GetRefData. Cancel leaves Tag as it
' came in.
Option Explicit On
Public Class FrmRefSetCustom

    'ラベル
    Private Ref_H(3) As Label
    'refコンボ
    Private Ref(3) As ComboBox

    ''' <summary>
    ''' ロード
    ''' </summary>
    Private Sub FrmRefSet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '表示
        Call DispInfSet()

        'データセット
        Call DispRefData()

        '標準フォントを設定
        Me.Font = New Font(rm.getString("FONT_DEF").ToString, 9)

    End Sub

    ''' <summary>
    ''' OKボタン
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' If GetRefData throws, the message is shown and the dialog stays open without setting a
        ' result.
        Try
            'データ取得
            Call GetRefData()

            'オーケー
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' キャンセルボタン
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        '中止
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        ' Tag is not touched here, so the caller keeps the value it passed in.
        Me.Close()
    End Sub

    ''' <summary>
    ''' 画面表示
    ''' </summary>
    Private Sub DispInfSet()
        Dim i As Integer, j As Integer

        '言語設定
        grb_RefSet.Text = rm.getString("REF_SET")
        opt_RefSet_Auto.Text = rm.getString("REF_AUTO")
        opt_RefSet_Manu.Text = rm.getString("REF_MANU")
        grb_RefManu.Text = rm.getString("REF_MANUSET")
        For i = 0 To 3
            ' Array index i maps to the controls named with suffix i+1, so slots 0–3 are
            ' Lab_Ref1–4 and cmb_Ref1–4.
            Ref_H(i) = GetControl(Me, "Lab_Ref" & (i + 1).ToString)
            Ref(i) = GetControl(Me, "cmb_Ref" & (i + 1).ToString)
        Next
        For i = 0 To 3
            Ref_H(i).Text = rm.getString("REF") & (i + 1).ToString
        Next
        For i = 0 To 3
            Ref(i).Items.Add("") '選択無し追加
            ' Item 0 is the blank choice, and item k holds value lngRefMin+k-1. For example, with
            ' a range of 0 to 5 the items are blank, the OFF text, then 1 to 5, so value 3 sits at
            ' index 4.
            For j = g_PgmData2.HedDBInf.lngRefMin To g_PgmData2.HedDBInf.lngRefMax
                If j = 0 Then
                    'OFF表示
                    Ref(i).Items.Add(rm.getString("OFF_F"))
                Else
                    Ref(i).Items.Add(j.ToString)
                End If
            Next
            Ref(i).SelectedIndex = 0
            ' All four slots start disabled, and the next loop re-enables only the first lngRefCnt
            ' of them.
            Ref_H(i).Enabled = False
            Ref(i).Enabled = False
        Next
        '冷凍機の数だけ表示
        For i = 0 To g_PrgInit.PrgInit.lngRefCnt - 1
            Ref_H(i).Enabled = True
            Ref(i).Enabled = True
        Next

        'ハンドラ追加
        AddHandler opt_RefSet_Auto.CheckedChanged, AddressOf RefSet_CheckedChanged
        ' The handlers are attached before DispRefData runs, so its Checked assignments also fire
        ' RefSet_CheckedChanged.
        AddHandler opt_RefSet_Manu.CheckedChanged, AddressOf RefSet_CheckedChanged

        OK_Button.Text = rm.getString("OK_F")
        Cancel_Button.Text = rm.getString("CANCEL")

    End Sub

    ''' <summary>
    ''' データセット
    ''' </summary>
    Private Sub DispRefData()
        Dim i As Integer
        Dim Dat() As String

        '名前が設定されていて冷凍自動でない場合
        If Me.Tag <> "" AndAlso Me.Tag <> rm.getString("AUTO_F") Then
            opt_RefSet_Manu.Checked = True
            grb_RefManu.Enabled = True
            ' Entries beyond lngRefCnt are ignored. Each kept entry is mapped back to a combo
            ' index with the same min/max range that built the lists.
            Dat = Me.Tag.Split(",")
            For i = 0 To Dat.Length - 1
                '現在のPGの個数を超えなければ
                If i < g_PrgInit.PrgInit.lngRefCnt Then
                    Ref(i).SelectedIndex = GetRefSetIndex(Dat(i), g_PgmData2.HedDBInf.lngRefMin, g_PgmData2.HedDBInf.lngRefMax)
                Else
                    Exit For
                End If
            Next
        Else     '自動なら
            opt_RefSet_Auto.Checked = True
            grb_RefManu.Enabled = False
            ' Slots beyond lngRefCnt already sit at index 0 from DispInfSet.
            For i = 0 To g_PrgInit.PrgInit.lngRefCnt - 1
                Ref(i).SelectedIndex = 0
            Next
        End If

    End Sub

    ''' <summary>
    ''' データ取得
    ''' </summary>
    Private Sub GetRefData()
        Dim i As Integer
        Dim DatStr As String
        Dim ComboStr As String

        ' The result replaces Tag, either as the AUTO_F string or as a comma list of the combos'
        ' displayed texts.
        If opt_RefSet_Auto.Checked Then
            DatStr = rm.getString("AUTO_F")
        Else
            '手動設定
            DatStr = ""
            For i = 0 To g_PrgInit.PrgInit.lngRefCnt - 1
                ComboStr = Ref(i).Items(Ref(i).SelectedIndex)
                If ComboStr = "" Then
                    ' A blank choice is stored as item 1, the lowest value (the OFF text when
                    ' lngRefMin is 0). For example, two slots showing blank and 3 with min 0 give
                    ' "OFF text,3".
                    ComboStr = Ref(i).Items(1)
                End If
                DatStr = DatStr + ComboStr + ","
            Next

            '後ろの","をカットする
            DatStr = Strings.Left(DatStr, DatStr.Length - 1)
        End If
        '設定データ
        Me.Tag = DatStr
    End Sub

    ''' <summary>
    ''' ラジオボタン変更
    ''' </summary>
    Private Sub RefSet_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim i As Integer
        Dim Dat() As String

        Try
            '自動なら
            If opt_RefSet_Auto.Checked Then
                ' Auto mode clears every active slot back to blank.
                grb_RefManu.Enabled = False
                For i = 0 To g_PrgInit.PrgInit.lngRefCnt - 1
                    Ref(i).SelectedIndex = 0
                Next
            Else
                ' Tag changes only on OK, so switching back to manual restores the values the
                ' dialog opened with. Any manual picks made before switching to auto are lost.
                grb_RefManu.Enabled = True
                '名前が設定されていれば
                If Me.Tag <> "" Then
                    '自動でない場合
                    If Me.Tag <> rm.getString("AUTO_F") Then
                        Dat = Me.Tag.Split(",")
                        For i = 0 To Dat.Length - 1
                            If i < g_PrgInit.PrgInit.lngRefCnt Then
                                Ref(i).SelectedIndex = GetRefSetIndex(Dat(i), g_PgmData2.HedDBInf.lngRefMin, g_PgmData2.HedDBInf.lngRefMax)
                            Else
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

End Class
