' Rebuilds the choices of the cold-mode editor's combo boxes and enables or disables its inputs,
' based on the current selections and on radio buttons in _FrmInitCold (zone count,
' TSA/TSB/TSD/TSE, profile only). Most ItemSet routines share one pattern: save the selected text,
' clear the list, add the items that apply, then restore the saved text or fall back to a default.
' The time-signal routines depend on each other in order: Ecmb_タイムシグナル_ItemSet fills the signal
' combos, Ecmb_タイムシグナルOn_ItemSet reads them, and Ntxt_タイムシグナルOntime_EnabledSet reads the On
' combos. Enter handlers store the previous texts in Old_ fields so a change can be reverted.
' ConvSec turns time strings into seconds.
Imports System.Drawing.Printing

Partial Public Class FrmEditCold
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Nothing happens while grb_試料温度モニタ is disabled, so the list keeps its old contents. Otherwise
    ''' the list is cleared, and refilled only when Ecmb_トリガー機能 shows C_ON_0; in any other case the
    ''' combo ends up empty and disabled.
    ''' </summary>
    Private Sub Ecmb_センサー_ItemSet()
        If Me.grb_試料温度モニタ.Enabled = True Then
            With _UpgmFile.r
                With Me.Ecmb_センサー
                    Dim sItem As String = ""
                    ' The text is saved before Clear, because Clear drops the selection and
                    ' SetSelectedItem needs the text to re-select the same entry.
                    If -1 < .SelectedIndex Then
                        sItem = .SelectedItem.ToString()
                    End If
                    .Items.Clear()
                    If False = IsNothing(Me.Ecmb_トリガー機能.SelectedItem) AndAlso _
                       Me.Ecmb_トリガー機能.SelectedItem.ToString = rm.getString("C_ON_0") Then
                        .Enabled = True
                        .Items.Add(New ComboItem(rm.getString("C_ALWAYS"), 2))
                        .Items.Add(New ComboItem(rm.getString("C_FOR_5_CYCLES"), 1))
                        .SetSelectedItem(sItem)
                    Else
                        .Enabled = False
                    End If
                End With
            End With
        End If
    End Sub
    ''' <summary>
    ''' Uses the same C_ON_0 test as Ecmb_センサー_ItemSet, so the transition-time box and the sensor
    ''' combo are enabled together.
    ''' </summary>
    Private Sub Ntxt_強制さらし移行時間_EnabledSet()
        If Me.grb_試料温度モニタ.Enabled = True Then
            With _UpgmFile.r
                With Me.Ttxt_強制さらし移行時間
                    If (Not IsNothing(Me.Ecmb_トリガー機能.SelectedItem)) AndAlso _
                       Me.Ecmb_トリガー機能.SelectedItem.ToString = rm.getString("C_ON_0") Then
                        .Enabled = True
                    Else
                        .Enabled = False
                    End If
                End With
            End With
        End If ' Me.grb_試料温度モニタ.Enabled = Trueのかっこ
    End Sub

    Private Sub Ecmb_テストエリア制御_ItemSet()
        With _UpgmFile.r.pgm_index

            With Me.Ecmb_テストエリア制御
                ' &H300 is &H100 Or &H200, so the mask covers the bits of both the ON and OFF_AMB
                ' items, while the OFF item (0) sets neither.
                .ValidBit = {&H300}
                .DisabledValue = {init_pgm_index.para.def_status}
                .Items.Clear()
                ' A 3-zone setup offers only C_OFF_AMB; otherwise the choice is C_OFF_1 or C_ON_1.
                If _FrmInitCold.rdb_3ゾーン.Checked Then
                    .Items.Add(New ComboItem(rm.getString("C_OFF_AMB"), &H200))
                Else
                    .Items.Add(New ComboItem(rm.getString("C_OFF_1"), 0))
                    .Items.Add(New ComboItem(rm.getString("C_ON_1"), &H100))
                End If
                ' In VB And binds tighter than Or, so this reads (TSD And profile only) Or (TSE
                ' And profile only); both operands are always evaluated.
                If _FrmInitCold.rdb_TSD.Checked And _FrmInitCold.rdb_プロファイルのみ.Checked Or _
                   _FrmInitCold.rdb_TSE.Checked And _FrmInitCold.rdb_プロファイルのみ.Checked Then
                    .Enabled = False
                    Me.lab_テストエリア制御.Enabled = False
                Else
                    .Enabled = True
                    Me.lab_テストエリア制御.Enabled = True
                    ' Even when not profile only, TSB still disables the combo and its label.
                    If _FrmInitCold.rdb_TSB.Checked Then
                        .Enabled = False
                        Me.lab_テストエリア制御.Enabled = False
                    Else
                        .Enabled = True
                    End If
                End If

                .SetSelectedIndex({_UpgmFile.r.pgm_index.para.def_status})
                ' If def_status matches no item, index 0 is chosen: C_OFF_AMB in 3-zone, otherwise
                ' C_OFF_1.
                If -1 = Me.Ecmb_テストエリア制御.SelectedIndex Then
                    Me.Ecmb_テストエリア制御.SelectedIndex = 0
                End If
            End With
        End With
    End Sub
    Private Sub Ecmb_終了条件_ItemSet()
        Dim sValue As String = ""
        With Me.Ecmb_終了条件
            If -1 < .SelectedIndex Then
                sValue = .SelectedItem.ToString
            End If
            .Items.Clear()
            ' When Pnl_終了条件 is disabled, the list stays empty after Clear and no default is
            ' selected.
            If (Me.Pnl_終了条件.Enabled = True) Then
                .Items.Add(New ComboItem(rm.getString("C_STOP"), 2, 0))
                ' TSB gets no defrost-and-stop item; its only extra choice is added in the TSB
                ' branch below.
                If Not _FrmInitCold.rdb_TSB.Checked Then
                    .Items.Add(New ComboItem(rm.getString("C_DEFROST_AND_STOP"), 2, 2))
                End If
                .Items.Add(New ComboItem(rm.getString("C_READY"), 4, 0))

                'レディへ
                If _FrmInitCold.rdb_TSA.Checked Then
                    .Items.Add(New ComboItem(rm.getString("C_DRY_AND_STOP"), 2, 1))
                    If _FrmInitCold.rdb_3ゾーン.Checked Then
                        .Items.Add(New ComboItem(rm.getString("C_AMB_STOP"), 2, 4))
                    End If
                    .Items.Add(New ComboItem(rm.getString("C_DEFROST_DRY_AND_STOP"), 2, 3))

                    '強制さらしへ
                ElseIf _FrmInitCold.rdb_TSD.Checked Then
                    .Items.Add(New ComboItem(rm.getString("C_AMB_TEMP_STOP"), 2, &H40))
                    .Items.Add(New ComboItem(rm.getString("C_AMB_DEF_STOP"), 2, 8))

                    '恒温へ
                ElseIf _FrmInitCold.rdb_TSB.Checked Then
                    .Items.Add(New ComboItem(rm.getString("C_FTR_STOP"), 2, &H20))
                End If


                .SetSelectedItem(sValue)
                ' Falls back to C_STOP when the saved text is not in the rebuilt list, for example
                ' after switching from TSA to TSB.
                If -1 = .SelectedIndex Then
                    .SetSelectedItem(rm.getString("C_STOP"))
                End If
            End If
        End With
    End Sub
    Private Sub Ecmb_タイムシグナル_ItemSet()
        If Me.grb_出力.Enabled = True Then
            With _UpgmFile.r
                ' The two output combos Ecmb_タイムシグナル1 and 2 are looked up by name inside grb_出力
                ' and get identical lists.
                For num As Integer = 1 To 2
                    With DirectCast(Me.grb_出力.Controls("Ecmb_タイムシグナル" & num), ExComboBox)

                        Dim sValue As String = ""
                        If -1 < .SelectedIndex Then
                            sValue = .SelectedItem.ToString
                        End If
                        .Items.Clear()
                        If Me.grb_出力.Enabled = True Then
                            ' Each item value is a single bit: &H1, &H2, &H4 for the basic states,
                            ' and &H100, &H200, &H400 for the high, ambient and low exposure
                            ' signals.
                            .Items.Add(New ComboItem(rm.getString("C_OFF_2"), &H1))
                            .Items.Add(New ComboItem(rm.getString("C_ON_IN_TEST"), &H2))
                            .Items.Add(New ComboItem(rm.getString("C_ON_IN_PAUSE"), &H4))
                            .Items.Add(New ComboItem(rm.getString("C_HI_TEMP_EXP"), &H100))
                            If _FrmInitCold.rdb_3ゾーン.Checked Then
                                .Items.Add(New ComboItem(rm.getString("C_AMB_EXP"), &H200))
                            End If
                            .Items.Add(New ComboItem(rm.getString("C_LOW_TEMP_EXP"), &H400))
                            .SetSelectedItem(sValue)
                            If -1 = .SelectedIndex Then
                                .SetSelectedItem(rm.getString("C_OFF_2"))
                            End If
                        End If
                    End With
                Next
            End With ' Me.r ～ の分

        End If
    End Sub


    Private Sub Ecmb_タイムシグナルOn_ItemSet()
        If Me.grb_出力.Enabled = True Then
            For num As Integer = 1 To 2
                With DirectCast(Me.grb_出力.Controls("Ecmb_タイムシグナルOn" & num), ExComboBox)

                    Dim sValue As String = ""
                    If -1 < .SelectedIndex Then
                        sValue = .SelectedItem.ToString
                    End If
                    .Items.Clear()

                    Dim Ecmb_IO_NO As String
                    ' Reads the matching signal combo's selection, so Ecmb_タイムシグナル_ItemSet must
                    ' run first; its C_OFF_2 fallback normally ensures a selection, and with none
                    ' this call would throw.
                    Ecmb_IO_NO = CType(Me.grb_出力.Controls("Ecmb_タイムシグナル" & num), ExComboBox).SelectedItem.ToString
                    Dim Ecmb_IO_NO_Str As String = Ecmb_IO_NO

                    Select Case True
                        ' On timing applies only to the three exposure signals; for any other
                        ' signal the cleared combo stays empty and is disabled.
                        Case Ecmb_IO_NO_Str = rm.getString("C_HI_TEMP_EXP") OrElse Ecmb_IO_NO_Str = rm.getString("C_AMB_EXP") OrElse Ecmb_IO_NO_Str = rm.getString("C_LOW_TEMP_EXP")

                            .Items.Add(New ComboItem(rm.getString("C_ON_IN_EXP"), &H8))
                            .Items.Add(New ComboItem(rm.getString("C_ON_AFTER_EXP"), &H10))
                            ' The ambient exposure signal gets no "on after attain" choice, so its
                            ' list holds two items instead of three.
                            If rm.getString("C_AMB_EXP") <> Ecmb_IO_NO Then
                                .Items.Add(New ComboItem(rm.getString("C_ON_AFTER_ATTAIN"), &H20))
                            End If
                            .SetSelectedItem(sValue)
                            If -1 = .SelectedIndex Then
                                .SetSelectedItem(rm.getString("C_ON_IN_EXP"))
                            End If
                            .Enabled = True

                        Case Else
                            .Enabled = False
                    End Select ' Select Case True
                End With ' With DirectCast ～
            Next

        End If
    End Sub

    Private Sub Ntxt_タイムシグナルOntime_EnabledSet()
        If Me.grb_出力.Enabled = True Then

            ' A combo that is empty or has no selection leaves sValue as "", which disables the
            ' matching time box.
            For num As Integer = 1 To 2
                Dim sValue As String = ""
                With DirectCast(Me.grb_出力.Controls("Ecmb_タイムシグナルOn" & num), ExComboBox)
                    If -1 < .SelectedIndex Then
                        sValue = .SelectedItem.ToString
                    End If
                End With

                With DirectCast(Me.grb_出力.Controls("Ntxt_タイムシグナルOntime" & num), NumTextBox)
                    ' Only "on after exposure" uses a time value, so only that choice enables the
                    ' box.
                    If sValue = rm.getString("C_ON_AFTER_EXP") Then
                        .Enabled = True
                    Else
                        .Enabled = False
                    End If
                End With
            Next ' Ecmb_タイムシグナル1, 2  でまわす

        End If

    End Sub
    Private Sub Ttxt_常温さらし時間_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Ttxt_常温さらし時間.KeyPress

        ' Allows digits, Backspace and ':' as typed characters; every other key is swallowed by
        ' setting Handled.
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) _
        AndAlso (e.KeyChar <> ControlChars.Back) AndAlso (e.KeyChar <> ":"c) Then
            e.Handled = True
        End If
    End Sub
    Private Sub _FormMask()

        Dim bEnabled As Boolean = True
        Try

            ' Profile-only mode disables every detail group and panel below; any other mode
            ' enables them all.
            If Me._FrmInitCold.rdb_プロファイルのみ.Checked = True Then
                bEnabled = False
            Else
                bEnabled = True
            End If
            Me.grb_試料温度トリガー.Enabled = bEnabled
            Me.grb_試料温度モニター.Enabled = bEnabled
            Me.grb_詳細条件.Enabled = bEnabled
            Me.grb_出力.Enabled = bEnabled
            Me.Pnl_前処理.Enabled = bEnabled
            Me.Pnl_後処理.Enabled = bEnabled
            Me.Pnl_終了条件.Enabled = bEnabled
            Me.grb_オプション.Enabled = bEnabled
            Me.Pnl_補助冷却.Enabled = bEnabled
            Me.Pnl_センサー位置.Enabled = bEnabled
            Me.Pnl_エコ運転.Enabled = bEnabled
            Me.Pnl_節約運転.Enabled = bEnabled
            Me.lab_さらし制御.Enabled = bEnabled
            Me.Ecmb_さらし制御.Enabled = bEnabled
            Me.Pnl_参照センサー.Enabled = bEnabled
            Me.Pnl_試験中断.Enabled = bEnabled
            Me.Pnl_試験中断サイクル数.Enabled = bEnabled
            Me.Pnl_試験中断時の常温戻し.Enabled = bEnabled

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Splits value on ':' and weights the parts by sFormat, e.g. "01:02:03" as hh:mm:ss gives 3600
    ''' + 120 + 3 = 3723, and "5:07" as m:ss gives 307. Extra parts are ignored. Too few parts or a
    ''' non-number throws, is caught, and returns False with sec unchanged. A format not listed
    ''' leaves all parts 0, so sec becomes 0 and the function returns True.
    ''' </summary>
    Private Function ConvSec(ByVal value As String, ByVal sFormat As String, ByRef sec As Long) As Boolean

        Dim h_sec As Long = 0
        Dim min_sec As Long = 0
        Dim s_sec As Long = 0
        Try

            Dim str_ary As String() = value.Split(":"c)
            Select Case sFormat
                Case "hh:mm:ss"
                    h_sec = (Long.Parse(str_ary(0)) * 3600)
                    min_sec = (Long.Parse(str_ary(1)) * 60)
                    s_sec = Long.Parse(str_ary(2))

                Case "hh:mm"
                    h_sec = (Long.Parse(str_ary(0)) * 3600)
                    min_sec = (Long.Parse(str_ary(1)) * 60)
                    s_sec = 0

                Case "m:ss", "mm:ss"
                    min_sec = (Long.Parse(str_ary(0)) * 60)
                    s_sec = Long.Parse(str_ary(1))

            End Select

            sec = 0 'オーバーフローが どこで発生するか 不明なため
            sec = h_sec + min_sec + s_sec
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Keeps font, format, line counters and the page event args together as one value; as a
    ''' Structure, assigning it copies the fields, so a change made to a copy does not reach the
    ''' original.
    ''' </summary>
    Private Structure PRINT_SETTING
        Public objFont As System.Drawing.Font
        Public strFmt As StringFormat
        Public line As Integer
        Public lineOffset As Integer
        Public columnOffset As Integer
        Public e As PrintPageEventArgs
    End Structure
    Private Sub Ecmb_タイムシグナル1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ecmb_タイムシグナル1.Enter
        ' Both signal combos share Old_タイムシグナル, so it holds the text of whichever combo was
        ' entered last.
        Old_タイムシグナル = Me.Ecmb_タイムシグナル1.Text
    End Sub

    Private Sub Ecmb_タイムシグナル2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ecmb_タイムシグナル2.Enter
        Old_タイムシグナル = Me.Ecmb_タイムシグナル2.Text
    End Sub
    Private Sub Ecmb_テストエリア制御_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ecmb_テストエリア制御.Enter
        Old_テストエリア制御 = Me.Ecmb_テストエリア制御.Text
    End Sub
    ''' <summary>
    ''' Relies on Old_テストエリア制御 from the Enter handler to undo the choice; And evaluates both sides.
    ''' </summary>
    Private Sub Ecmb_テストエリア制御_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ecmb_テストエリア制御.SelectedIndexChanged
        With Me.Ecmb_テストエリア制御
            If .SelectedIndex <> -1 Then
                '2ゾーンのとき、常温モードへ移行できない
                If .Text = rm.getString("C_OFF_AMB") _
                    And Me._FrmInitCold.rdb_2ゾーン.Checked Then
                    Me.Ecmb_テストエリア制御.Text = Me.Old_テストエリア制御

                End If
            End If
        End With

    End Sub
    Private Sub Ttxt_常温さらし時間_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ttxt_常温さらし時間.Enter
        ' Saves the text on entry, so the value held before editing is kept in Old_常温さらし時間.
        Old_常温さらし時間 = Me.Ttxt_常温さらし時間.Text
    End Sub
End Class
