' Event handlers for a scrolling grid of per-step edit controls on the custom program editor form.
' Each control's Tag holds its visible row offset, and adding VSB_List.Value turns that offset
' into a step index into g_PgmData2.str_Data. Each control type writes to its own fixed column of
' that array. Clicking a control, or opening the reference or time-signal dialog, sets
' bleListSelect and paints the control LemonChiffon; Leave clears both again. After each write,
' ListMove redraws the rows from the scroll position and BleChagePrg marks the program as changed.
Option Explicit On


Namespace EditCustom
Partial Public Class FrmEditCustom
    Inherits System.Windows.Forms.Form

#Region "定義"

#End Region
    ''' <summary>
    ''' Copies the combo text into the step column chosen by the control name. Humidity, sample,
    ''' wind, pressure and wall-temperature columns are written only when their PrgInit flag equals
    ''' 1; otherwise the pick is ignored, but the list is still redrawn and flagged as changed.
    ''' Example: Tag 2 with scroll value 10 gives step 12, so cmb_Temp writes str_Data(12, 11).
    ''' </summary>
    Private Sub ComBoBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim lngSttNum As Integer

            '選択IndexNo取得
            lngSttNum = CType(sender.Tag + VSB_List.Value, Integer)
            ' sender is typed Object, so Name, Text and Tag are resolved late-bound at run time.
            Select Case sender.Name
                Case "cmb_Temp"
                    g_PgmData2.str_Data(lngSttNum, 11) = sender.Text
                Case "cmb_Humi"
                    If g_PrgInit.PrgInit.lngHumi = 1 Then
                        g_PgmData2.str_Data(lngSttNum, 13) = sender.Text
                    End If
                Case "cmb_Soak"
                    g_PgmData2.str_Data(lngSttNum, 19) = sender.Text
                Case "cmb_Sample"
                    If g_PrgInit.PrgInit.lngSample = 1 Then
                        g_PgmData2.str_Data(lngSttNum, 8) = sender.Text
                    End If
                Case "cmb_Pause"
                    g_PgmData2.str_Data(lngSttNum, 20) = sender.Text
                Case "cmb_Wind"
                    If g_PrgInit.PrgInit.lngWind = 1 Then
                        g_PgmData2.str_Data(lngSttNum, 21) = sender.Text
                    End If
                Case "cmb_Press"
                    If g_PrgInit.PrgInit.lngPress = 1 Then
                        g_PgmData2.str_Data(lngSttNum, 14) = sender.Text
                    End If
                Case "cmb_WallTemp"
                    If g_PrgInit.PrgInit.lngWallTemp = 1 Then
                        g_PgmData2.str_Data(lngSttNum, 15) = sender.Text
                    End If
            End Select

            ' Reloads the visible rows from str_Data at the current scroll position so the grid
            ' shows the stored value.
            ListMove(VSB_List.Value)

            'データ変更有
            BleChagePrg = True

        Catch ex As Exception
            ' Any failure, such as a Tag that cannot be converted or a step index outside the
            ' array, is reported here and the edit is dropped.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Ends list-select mode. If the combo is left empty while still LemonChiffon (set by Click), a
    ''' default is stored. Most columns get the OFF_F resource text, while wind gets
    ''' HedDBInf.lngWindMax as text. Unlike SelectedIndexChanged, no PrgInit flags are checked here.
    ''' </summary>
    Private Sub ComBoBox_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim lngSttNum As Integer

            '選択IndexNo取得
            lngSttNum = CType(sender.Tag + VSB_List.Value, Integer)

            bleListSelect = False
            If sender.text = "" Then
                Select Case CType(sender.BackColor, Color)
                    Case Color.LemonChiffon
                        Select Case sender.Name
                            Case "cmb_Temp"
                                g_PgmData2.str_Data(lngSttNum, 11) = rm.getString("OFF_F")
                            Case "cmb_Humi"
                                g_PgmData2.str_Data(lngSttNum, 13) = rm.getString("OFF_F")
                            Case "cmb_Soak"
                                g_PgmData2.str_Data(lngSttNum, 19) = rm.getString("OFF_F")
                            Case "cmb_Sample"
                                g_PgmData2.str_Data(lngSttNum, 8) = rm.getString("OFF_F")
                            Case "cmb_Pause"
                                g_PgmData2.str_Data(lngSttNum, 20) = rm.getString("OFF_F")
                            Case "cmb_Wind"
                                g_PgmData2.str_Data(lngSttNum, 21) = g_PgmData2.HedDBInf.lngWindMax.ToString()
                            Case "cmb_Press"
                                g_PgmData2.str_Data(lngSttNum, 14) = rm.getString("OFF_F")
                            Case "cmb_WallTemp"
                                g_PgmData2.str_Data(lngSttNum, 15) = rm.getString("OFF_F")
                        End Select
                        ' Redraw and the change flag happen only in the empty-and-highlighted
                        ' case; any other Leave stores nothing.
                        ListMove(VSB_List.Value)
                        BleChagePrg = True
                End Select
            End If
            ' Resetting to white means a second Leave without a new Click will not apply the
            ' default again.
            sender.BackColor = Color.White
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' The LemonChiffon colour set here is the marker Leave checks before writing a default, and
    ''' bleListSelect makes Enter in the text boxes move focus instead of opening a dialog.
    ''' </summary>
    Private Sub ComBoBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            bleListSelect = True
            sender.BackColor = Color.LemonChiffon
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the soak item list every time it opens, using one of two item sets chosen by the
    ''' PrgInit flags.
    ''' </summary>
    Private Sub ComBoBox_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim lngSttNum As Integer

        Try

            '選択IndexNo取得
            lngSttNum = CType(sender.Tag, Integer)

            Select Case sender.Name
                Case "cmb_Soak"
                    cmb_Soak(lngSttNum).Items.Clear()
                    ' With data type 1 or product temperature monitoring 0, the list is blank,
                    ' ON_F, OFF_F. A stored ON_AIR or ON_SAMPLE is shown as ON_F (index 1). A
                    ' stored value matching none of the cases leaves no selection.
                    If g_PrgInit.PrgInit.lngPrgDataType = 1 OrElse g_PrgInit.PrgInit.lngProdTempMon = 0 Then         'Soak Sampleの場合
                        cmb_Soak(lngSttNum).Items.Add("")
                        cmb_Soak(lngSttNum).Items.Add(rm.getString("ON_F"))
                        cmb_Soak(lngSttNum).Items.Add(rm.getString("OFF_F"))
                        Select Case g_PgmData2.str_Data(lngSttNum + VSB_List.Value, 19)
                            Case rm.getString("ON_AIR")
                                cmb_Soak(lngSttNum).SelectedIndex = 1
                            Case rm.getString("ON_SAMPLE")
                                cmb_Soak(lngSttNum).SelectedIndex = 1
                            Case rm.getString("OFF_F")
                                cmb_Soak(lngSttNum).SelectedIndex = 2
                        End Select

                    Else
                        ' Otherwise the list is blank, ON_AIR, ON_SAMPLE, OFF_F. A stored plain
                        ' ON_F is preselected as ON_AIR (index 1), and OFF_F sits at index 3.
                        cmb_Soak(lngSttNum).Items.Add("")
                        cmb_Soak(lngSttNum).Items.Add(rm.getString("ON_AIR"))
                        cmb_Soak(lngSttNum).Items.Add(rm.getString("ON_SAMPLE"))
                        cmb_Soak(lngSttNum).Items.Add(rm.getString("OFF_F"))
                        Select Case g_PgmData2.str_Data(lngSttNum + VSB_List.Value, 19)
                            Case rm.getString("ON_F")
                                cmb_Soak(lngSttNum).SelectedIndex = 1
                            Case rm.getString("OFF_F")
                                cmb_Soak(lngSttNum).SelectedIndex = 3
                        End Select
                    End If
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Every key press is discarded so the reference text cannot be typed. Only Enter acts: it
    ''' opens the dialog when not in list-select mode, or else hands off to ListFocus.
    ''' </summary>
    Private Sub txt_Ref_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try

            If e.KeyChar = ChrW(Keys.Return) Then
                If bleListSelect = False Then
                    '参照のときはダイアログを開き
                    OpenRef(CType(sender, TextBox))
                Else
                    ' フォーカスを移す
                    ListFocus(sender, Keys.KeyCode Or Keys.Modifiers)
                End If

                '入力された文字を破棄する
                e.Handled = True
            Else
                '入力された文字を破棄する
                e.Handled = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub Txt_Ref_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenRef(CType(sender, TextBox))
    End Sub

    ''' <summary>
    ''' Edits column 22 of the step through a modal dialog. The current value goes in through the
    ''' dialog's Tag, and on OK the Tag is read back as a string and stored.
    ''' </summary>
    Private Sub OpenRef(ByVal objtxt As TextBox)
        Try
            Dim lngSttNum As Integer
            Dim frmSetRef As FrmRefSetCustom

            '選択IndexNo取得
            lngSttNum = CType(objtxt.Tag + VSB_List.Value, Integer)

            frmSetRef = New FrmRefSetCustom

            objtxt.BackColor = Color.LemonChiffon
            bleListSelect = True
            ' Example: step 5 gives the REF text, a space, the DET_SETP text, "5" and ")". "#0"
            ' prints at least one digit.
            frmSetRef.Text = rm.getString("REF") & " " & rm.getString("DET_SETP") & lngSttNum.ToString("#0") & ")"
            'Tagに直接値を設定
            frmSetRef.Tag = g_PgmData2.str_Data(lngSttNum, 22)
            ' Modal with this form as owner, so the handler waits here until the dialog closes.
            frmSetRef.ShowDialog(Me)
            If frmSetRef.DialogResult = System.Windows.Forms.DialogResult.OK Then
                g_PgmData2.str_Data(lngSttNum, 22) = frmSetRef.Tag.ToString
                ListMove(VSB_List.Value)
                BleChagePrg = True
            End If
            '解放
            frmSetRef.Dispose()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Same key handling as txt_Ref_KeyPress, but Enter opens the time-signal dialog instead.
    ''' </summary>
    Private Sub txt_TS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try

            If e.KeyChar = ChrW(Keys.Return) Then
                If bleListSelect = False Then
                    '参照のときはダイアログを開き
                    OpenTimeSig(CType(sender, TextBox))
                Else
                    ' フォーカスを移す
                    ListFocus(sender, Keys.KeyCode Or Keys.Modifiers)
                End If

                '入力された文字を破棄する
                e.Handled = True
            Else
                '入力された文字を破棄する
                e.Handled = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub Txt_TS_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenTimeSig(CType(sender, TextBox))
    End Sub

    ''' <summary>
    ''' Edits columns 27 and 28 together. Both are joined with "|" into the dialog's Tag and split
    ''' back apart on OK.
    ''' </summary>
    Private Sub OpenTimeSig(ByVal objtxt As TextBox)
        Try
            Dim lngSttNum As Integer
            Dim txt_TS_A As String
            Dim frmSetTimeSigDet As FrmTimeSig

            '選択IndexNo取得
            lngSttNum = CType(objtxt.Tag + VSB_List.Value, Integer)
            txt_TS_A = objtxt.Name
            frmSetTimeSigDet = New FrmTimeSig

            objtxt.BackColor = Color.LemonChiffon
            bleListSelect = True
            frmSetTimeSigDet.Text = rm.getString("TS") & " " & rm.getString("DET_SETP") & lngSttNum.ToString("#0") & ")"
            'Tagに値を”|”で結合して設定
            frmSetTimeSigDet.Tag = g_PgmData2.str_Data(lngSttNum, 27) & "|" & g_PgmData2.str_Data(lngSttNum, 28)
            frmSetTimeSigDet.ShowDialog(Me)
            If frmSetTimeSigDet.DialogResult = System.Windows.Forms.DialogResult.OK Then
                Dim lngWKData() As String
                ' The returned Tag must contain a "|". Without it, index 1 raises, and the Catch
                ' reports it after column 27 has already been written.
                lngWKData = frmSetTimeSigDet.Tag.ToString.Split("|"c)
                g_PgmData2.str_Data(lngSttNum, 27) = lngWKData(0)
                g_PgmData2.str_Data(lngSttNum, 28) = lngWKData(1)
                ListMove(VSB_List.Value)
                BleChagePrg = True
            End If
            frmSetTimeSigDet.Dispose()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Only ends list-select mode and clears the highlight; the time-signal box stores nothing on
    ''' Leave.
    ''' </summary>
    Private Sub Txt_TS_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            bleListSelect = False
            sender.BackColor = Color.White
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Scrolling changes no data; it only redraws the visible rows starting at the new top step.
    ''' </summary>
    Private Sub VSB_List_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VSB_List.Scroll
        ListMove(VSB_List.Value)
    End Sub

End Class
End Namespace
