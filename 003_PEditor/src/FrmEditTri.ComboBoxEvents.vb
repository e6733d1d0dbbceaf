' Event handlers for the rows of a step list whose visible controls map to steps of the program
' table g_PgmData3.str_Data, where a control's step is its Tag plus the scrollbar value
' VSB_List.Value. Combo boxes and text boxes share the bleListSelect flag and the LemonChiffon
' back colour as a selection mode: Enter or Click sets both, and Leave clears them. Every path
' that stores a value into the table then calls ListMove with the current scroll position and
' SetBleChagePrg(True). Exceptions in these handlers are shown in a message box and not rethrown.
Namespace EditTri
Partial Public Class FrmEditTri
    Inherits System.Windows.Forms.Form

    Private Sub TextBox_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The step is worked out here but not used; only the text changes, and nothing is written
        ' to the program table.
        Dim lngStep As Integer = sender.Tag + VSB_List.Value
        sender.Text = rm.getString("NAS")
    End Sub

#Region "コンボボックスイベント"
    Private Sub ComBoBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            ' In selection mode the key is left unhandled, so the open drop-down still gets its
            ' own arrow and selection keys.
            If bleListSelect = True Then Exit Sub '項目表示中はエントリー動作キャンセル
            ' bleListEndTab is a one-shot flag: it swallows exactly one key press and is then
            ' reset.
            If bleListEndTab Then
                bleListEndTab = False
                e.Handled = True
                Exit Sub
            End If
            ' Outside selection mode, every key is handed to ListFocus and marked handled, so it
            ' never edits the combo text directly.
            Call ListFocus(sender, e.KeyCode)
            e.Handled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Private Sub ComBoBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            ' The first Enter enters selection mode and opens the list. A second Enter, while
            ' still selecting, goes to ListFocus.
            If e.KeyChar = ControlChars.Cr Then
                If bleListSelect = False Then
                    bleListSelect = True
                    sender.BackColor = Color.LemonChiffon
                    sender.DroppedDown = True
                Else
                    ' This passes the combined mask Keys.KeyCode Or Keys.Modifiers rather than the
                    ' key actually pressed.
                    Call ListFocus(sender, Keys.KeyCode Or Keys.Modifiers)
                End If
                e.Handled = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Private Sub ComBoBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Example: a control with Tag 2 and a scrollbar value of 5 edits step 7.
            Dim lngStep As Integer = sender.Tag + VSB_List.Value
            ' Each combo name maps to one column. Temp, Soak and Pause are always stored. The
            ' other columns are stored only when their PrgInit option flag equals 1, and lngPress
            ' alone gates columns 5, 6 and 14.
            Select Case sender.Name
                Case "cmb_Temp"
                    g_PgmData3.str_Data(lngStep, 11) = sender.Text
                Case "cmb_Humi"
                    If g_PrgInit.PrgInit.lngHumi = 1 Then g_PgmData3.str_Data(lngStep, 13) = sender.Text
                Case "cmb_Soak"
                    g_PgmData3.str_Data(lngStep, 19) = sender.Text
                Case "cmb_Sample"
                    If g_PrgInit.PrgInit.lngSample = 1 Then g_PgmData3.str_Data(lngStep, 8) = sender.Text
                Case "cmb_Pause"
                    g_PgmData3.str_Data(lngStep, 20) = sender.Text
                Case "cmb_Wind"
                    If g_PrgInit.PrgInit.lngWind = 1 Then g_PgmData3.str_Data(lngStep, 21) = sender.Text
                Case "cmb_Heater"
                    If g_PrgInit.PrgInit.lngHeater = 1 Then g_PgmData3.str_Data(lngStep, 23) = sender.Text
                Case "cmb_Dehu"
                    If g_PrgInit.PrgInit.lngDehu = 1 Then g_PgmData3.str_Data(lngStep, 24) = sender.Text
                Case "cmb_SubHu"
                    If g_PrgInit.PrgInit.lngSubHu = 1 Then g_PgmData3.str_Data(lngStep, 25) = sender.Text
                Case "cmb_AutoDrain"
                    If g_PrgInit.PrgInit.lngAutoDrain = 1 Then g_PgmData3.str_Data(lngStep, 26) = sender.Text
                Case "cmb_PressCtrl"
                    If g_PrgInit.PrgInit.lngPress = 1 Then g_PgmData3.str_Data(lngStep, 5) = sender.Text
                Case "cmb_Vent"
                    If g_PrgInit.PrgInit.lngPress = 1 Then g_PgmData3.str_Data(lngStep, 6) = sender.Text
                Case "cmb_Press"
                    If g_PrgInit.PrgInit.lngPress = 1 Then g_PgmData3.str_Data(lngStep, 14) = sender.Text
            End Select

            Call ListMove(VSB_List.Value)
            Call SetBleChagePrg(True)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub
    Private Sub ComBoBox_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' The step uses the same Tag plus scroll offset rule as SelectedIndexChanged.
            Dim lngStep As Integer = sender.Tag + VSB_List.Value
            ' Leaving always ends selection mode, even when no value is written.
            bleListSelect = False
            If sender.text = "" Then
                ' The highlight shows that Enter or Click put this box into selection mode. An
                ' empty box that was never selected is left alone.
                If CType(sender.BackColor, Color) = Color.LemonChiffon Then
                    ' Defaults for an emptied box: most columns get the OFF_F string, Dehu and
                    ' SubHu get AUTO_F, and PressCtrl gets USUALCTRL. Wind and Heater get the
                    ' numbers lngWindMax and lngHeaterMin as text. Unlike SelectedIndexChanged,
                    ' these writes do not check the option flags.
                    Select Case sender.Name
                        Case "cmb_Temp"
                            g_PgmData3.str_Data(lngStep, 11) = rm.getString("OFF_F")
                        Case "cmb_Humi"
                            g_PgmData3.str_Data(lngStep, 13) = rm.getString("OFF_F")
                        Case "cmb_Soak"
                            g_PgmData3.str_Data(lngStep, 19) = rm.getString("OFF_F")
                        Case "cmb_Sample"
                            g_PgmData3.str_Data(lngStep, 8) = rm.getString("OFF_F")
                        Case "cmb_Pause"
                            g_PgmData3.str_Data(lngStep, 20) = rm.getString("OFF_F")
                        Case "cmb_Wind"
                            g_PgmData3.str_Data(lngStep, 21) = g_PgmData3.HedDBInf.lngWindMax.ToString
                        Case "cmb_Heater"
                            g_PgmData3.str_Data(lngStep, 23) = g_PgmData3.HedDBInf.lngHeaterMin.ToString
                        Case "cmb_Dehu"
                            g_PgmData3.str_Data(lngStep, 24) = rm.getString("AUTO_F")
                        Case "cmb_SubHu"
                            g_PgmData3.str_Data(lngStep, 25) = rm.getString("AUTO_F")
                        Case "cmb_AutoDrain"
                            g_PgmData3.str_Data(lngStep, 26) = rm.getString("OFF_F")
                        Case "cmb_PressCtrl"
                            g_PgmData3.str_Data(lngStep, 5) = rm.getString("USUALCTRL")
                        Case "cmb_Vent"
                            g_PgmData3.str_Data(lngStep, 6) = rm.getString("OFF_F")
                        Case "cmb_Press"
                            g_PgmData3.str_Data(lngStep, 14) = rm.getString("OFF_F")
                    End Select
                    Call ListMove(VSB_List.Value)
                    Call SetBleChagePrg(True)
                End If
            End If
            ' The highlight is cleared even after an exception-free path that wrote nothing.
            sender.BackColor = Color.White
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Private Sub ComBoBox_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            ' Only the temperature combo changes its item list on hover, so the ON_CR choice
            ' matches the step under the pointer.
            If sender.Name = "cmb_Temp" Then
                Dim objCmb As System.Windows.Forms.ComboBox = CType(sender, System.Windows.Forms.ComboBox)
                If g_PrgInit.PrgInit.lngCngRate = 1 Then
                    ' With lngCngRate = 1, ON_CR is removed for step 1 and added once for later
                    ' steps. For example, Tag 0 with scroll value 1 gives step 1, so it is
                    ' removed. A step of 0 or less leaves the list as it is.
                    If 1 = objCmb.Tag + VSB_List.Value Then
                        If -1 < objCmb.FindStringExact(rm.getString("ON_CR")) Then '冷却可
                            objCmb.Items.Remove(rm.getString("ON_CR"))
                        End If

                    ElseIf 1 < objCmb.Tag + VSB_List.Value Then
                        ' FindStringExact returns -1 when the item is absent, so ON_CR is never
                        ' added twice.
                        If -1 = objCmb.FindStringExact(rm.getString("ON_CR")) Then
                            objCmb.Items.Add(rm.getString("ON_CR"))
                        End If
                    End If
                Else '冷却加温不可
                    If -1 < objCmb.FindStringExact(rm.getString("ON_CR")) Then '冷却可
                        objCmb.Items.Remove(rm.getString("ON_CR"))
                    End If
                End If
                objCmb = Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Private Sub ComBoBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            ' A click enters the same selection mode as Enter. This lets Leave apply defaults if
            ' the box is then left empty.
            bleListSelect = True
            sender.BackColor = Color.LemonChiffon
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End Region
#Region "テキストボックスイベント"
    Private Sub txt_Ref_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            ' Enter opens the dialog outside selection mode and goes to ListFocus inside it. Every
            ' keystroke is marked handled, so the box cannot be typed into.
            If e.KeyChar = ControlChars.Cr Then
                If bleListSelect = False Then
                    Call OpenRef(sender)
                Else
                    Call ListFocus(sender, Keys.KeyCode Or Keys.Modifiers)
                End If
                e.Handled = True
            Else
                e.Handled = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Private Sub Txt_Ref_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call OpenRef(sender)
    End Sub

    Private Sub OpenRef(ByVal objtxt As TextBox)
        Try
            ' The current value travels to the dialog through its Tag and comes back the same way
            ' only on OK. Cancel leaves column 22 unchanged.
            Dim lngStep As Integer = objtxt.Tag + VSB_List.Value
            Dim FrmRs As FrmRefSet = New FrmRefSet
            objtxt.BackColor = Color.LemonChiffon
            ' Selection mode stays set after the dialog closes, until a Leave handler clears it.
            bleListSelect = True
            ' The "#0" format always prints at least one digit for the step number.
            FrmRs.Text = rm.getString("REF") & " " & rm.getString("DET_SETP") & lngStep.ToString("#0") & ")"
            FrmRs.Tag = g_PgmData3.str_Data(lngStep, 22)
            FrmRs.ShowDialog(Me)
            If FrmRs.DialogResult = System.Windows.Forms.DialogResult.OK Then
                g_PgmData3.str_Data(lngStep, 22) = FrmRs.Tag.ToString
                Call ListMove(VSB_List.Value)
                Call SetBleChagePrg(True)
            End If
            ' ShowDialog does not dispose the form, so it is disposed here after its Tag has been
            ' read.
            FrmRs.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub txt_TS_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            ' The key handling follows txt_Ref_KeyPress: Enter opens the dialog or goes to
            ' ListFocus, and all other keys are swallowed.
            If e.KeyChar = ControlChars.Cr Then
                If bleListSelect = False Then
                    Call OpenTimeSig(sender)
                Else
                    Call ListFocus(sender, Keys.KeyCode Or Keys.Modifiers)
                End If
                e.Handled = True
            Else
                e.Handled = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Private Sub Txt_TS_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call OpenTimeSig(sender)
    End Sub

    Private Sub OpenTimeSig(ByVal objtxt As TextBox)
        Try
            Dim lngStep As Integer = objtxt.Tag + VSB_List.Value
            Dim lngEn As String = objtxt.Name
            Dim FrmTs As FrmTimeSig = New FrmTimeSig
            objtxt.BackColor = Color.LemonChiffon
            bleListSelect = True
            FrmTs.Text = rm.getString("TS") & " " & rm.getString("DET_SETP") & lngStep.ToString("#0") & ")"
            ' Columns 27 and 28 are packed into one Tag string joined by "|". For example, "A" and
            ' "B" become "A|B".
            FrmTs.Tag = g_PgmData3.str_Data(lngStep, 27) & "|" & g_PgmData3.str_Data(lngStep, 28)
            FrmTs.ShowDialog(Me)
            If FrmTs.DialogResult = System.Windows.Forms.DialogResult.OK Then
                ' Splitting on "|" restores the two columns. A returned Tag with no "|" makes
                ' strTs(1) out of range, which the Catch reports, and neither column is then
                ' changed.
                Dim strTs() As String = FrmTs.Tag.ToString.Split("|"c)
                g_PgmData3.str_Data(lngStep, 27) = strTs(0)
                g_PgmData3.str_Data(lngStep, 28) = strTs(1)
                Call ListMove(VSB_List.Value)
                Call SetBleChagePrg(True)
            End If
            FrmTs.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Private Sub Txt_TS_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Leaving only ends selection mode and clears the highlight. Values are stored by
            ' OpenTimeSig, not here.
            bleListSelect = False
            sender.BackColor = Color.White
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End Region

    Private Sub VSB_List_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VSB_List.Scroll
        ' The new scroll value is the offset every row handler adds to its Tag, so ListMove gets
        ' the same position used to pick the steps.
        Call ListMove(VSB_List.Value)
    End Sub

End Class
End Namespace
