' Event handlers for the form's scrolling list of step rows write what the user picks in combo
' boxes, and the results of two pop-up dialogs, back into the shared g_PgmData1.str_Data table.
' Each editor control stands for one visible slot. The slot offset is kept in Tag and added to the
' scrollbar value to find the table row. The bleListSelect flag is shared across the handlers:
' Enter, Click or opening a dialog sets it, and Leave clears it, which decides whether keys go to
' the control or to ListFocus. After any write to the table, ListMove redraws the visible rows
' from the current scroll position, and SetBleChagePrg(True) marks the program as changed.
Partial Public Class FrmEdit
    Inherits System.Windows.Forms.Form

#Region "Text Event."

    Private Sub TextBox_DoubleClick(ByVal sender As Object, _
                             ByVal e As System.EventArgs)

        Dim intRow As Integer

        ' The row is the slot offset plus the first visible row, relying on late binding to turn
        ' the Object Tag into a number; for example, Tag 2 with the scrollbar at 10 gives row 12.
        intRow = sender.Tag + VSB_List.Value
        ' A double-click replaces the box text with the resource string keyed "NAS"; the table
        ' itself is not written here.
        sender.Text = rm.getString("NAS")
    End Sub

#End Region

#Region "ComboBox Event."

    '----------------------------------------------------------------
    'flag of  ComboBox  Select.
    '----------------------------------------------------------------
    '------------------------------------------------------------------------
    'KeyDown.                                                      2007/08/08
    '------------------------------------------------------------------------
    Private Sub ComBoBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try


            ' While a list is open for selection, the key is left unhandled so the combo box can
            ' use it for moving through its own items.
            If bleListSelect = True Then
                Exit Sub
            End If
            ' bleListEndTab works as a one-shot: the first KeyDown after it is set is swallowed
            ' and the flag is cleared, so only that single key is lost.
            If bleListEndTab = True Then
                bleListEndTab = False
                e.Handled = True
                Exit Sub
            End If

            ' In every other case the key goes to ListFocus and is marked handled, so the combo
            ' box never changes its selection from arrow keys unless the list is open.
            ListFocus(sender, e.KeyCode)
            e.Handled = True
        Catch Excep As Exception

            MessageBox.Show(Excep.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub
    '------------------------------------------------------------------------
    'KeyPress.                                                      2007/08/08
    '------------------------------------------------------------------------
    Private Sub ComBoBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Try

            If e.KeyChar = ControlChars.Cr Then

                ' The first Enter opens the drop-down and highlights the box, and the LemonChiffon
                ' colour later tells ComBoBox_Leave that the box was being edited. A second Enter,
                ' with the list open, passes control to ListFocus.
                If bleListSelect = False Then
                    bleListSelect = True
                    sender.BackColor = Color.LemonChiffon
                    sender.DroppedDown = True
                Else
                    ListFocus(sender, Keys.KeyCode Or Keys.Modifiers)
                End If
                e.Handled = True
            End If

        Catch Excep As Exception

            MessageBox.Show(Excep.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub
    '------------------------------------------------------------------------
    'SelectedIndexChanged.                                          2007/08/08
    '------------------------------------------------------------------------
    Private Sub ComBoBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            Dim intRow As Integer

            ' Each combo name maps to a fixed column of the row. Temp, Soak and Pause are always
            ' written. The other columns are written only when their matching PrgInit option
            ' equals 1. PressCtrl, Vent and Press all depend on lngPress.
            intRow = sender.Tag + VSB_List.Value
            Select Case sender.Name
                Case "cmb_Temp"  'Temp control.
                    g_PgmData1.str_Data(intRow, 11) = sender.Text
                Case "cmb_Humi"  'Humi control.
                    If g_PrgInit.PrgInit.lngHumi = 1 Then
                        g_PgmData1.str_Data(intRow, 13) = sender.Text
                    End If
                Case "cmb_Soak"
                    g_PgmData1.str_Data(intRow, 19) = sender.Text
                Case "cmb_Sample"
                    If g_PrgInit.PrgInit.lngSample = 1 Then
                        g_PgmData1.str_Data(intRow, 8) = sender.Text
                    End If
                Case "cmb_Pause"
                    g_PgmData1.str_Data(intRow, 20) = sender.Text
                Case "cmb_Wind"
                    If g_PrgInit.PrgInit.lngWind = 1 Then
                        g_PgmData1.str_Data(intRow, 21) = sender.Text
                    End If
                Case "cmb_Heater"
                    If g_PrgInit.PrgInit.lngHeater = 1 Then
                        g_PgmData1.str_Data(intRow, 23) = sender.Text
                    End If
                Case "cmb_Dehu"
                    If g_PrgInit.PrgInit.lngDehu = 1 Then
                        g_PgmData1.str_Data(intRow, 24) = sender.Text
                    End If
                Case "cmb_SubHu"
                    If g_PrgInit.PrgInit.lngSubHu = 1 Then
                        g_PgmData1.str_Data(intRow, 25) = sender.Text
                    End If
                Case "cmb_AutoDrain"
                    If g_PrgInit.PrgInit.lngAutoDrain = 1 Then
                        g_PgmData1.str_Data(intRow, 26) = sender.Text
                    End If
                Case "cmb_PressCtrl"
                    If g_PrgInit.PrgInit.lngPress = 1 Then
                        g_PgmData1.str_Data(intRow, 5) = sender.Text
                    End If
                Case "cmb_Vent"
                    If g_PrgInit.PrgInit.lngPress = 1 Then
                        g_PgmData1.str_Data(intRow, 6) = sender.Text
                    End If
                Case "cmb_Press"
                    If g_PrgInit.PrgInit.lngPress = 1 Then
                        g_PgmData1.str_Data(intRow, 14) = sender.Text    '20090122 Add
                    End If
            End Select
            ' The redraw and the changed flag run after every selection change, even when the name
            ' matched no case or the option gate skipped the write.
            ListMove(VSB_List.Value)
            SetBleChagePrg(True)
        Catch Excep As Exception

            MessageBox.Show(Excep.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub
    '------------------------------------------------------------------------
    'Leave.                                                         2007/08/08
    '------------------------------------------------------------------------
    Private Sub ComBoBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            Dim intRow As Integer

            intRow = sender.Tag + VSB_List.Value

            ' The flag is cleared first, so the next KeyDown on any control goes back to ListFocus
            ' whatever happens below.
            bleListSelect = False
            ' An empty text together with the highlight colour means the user was editing and left
            ' without choosing. The column then gets a default: the OFF_F or AUTO_F resource
            ' string, USUALCTRL for pressure control, or the header's wind maximum or heater
            ' minimum. Unlike the selection handler, these defaults are written without checking
            ' the PrgInit options.
            If sender.text = "" Then
                If CType(sender.BackColor, Color) = Color.LemonChiffon Then

                    Select Case sender.Name
                        Case "cmb_Temp"  'Temp control.
                            g_PgmData1.str_Data(intRow, 11) = rm.getString("OFF_F")
                        Case "cmb_Humi"  'Humi control.
                            g_PgmData1.str_Data(intRow, 13) = rm.getString("OFF_F")
                        Case "cmb_Soak"
                            g_PgmData1.str_Data(intRow, 19) = rm.getString("OFF_F")
                        Case "cmb_Sample"
                            g_PgmData1.str_Data(intRow, 8) = rm.getString("OFF_F")
                        Case "cmb_Pause"
                            g_PgmData1.str_Data(intRow, 20) = rm.getString("OFF_F")
                        Case "cmb_Wind"
                            g_PgmData1.str_Data(intRow, 21) = g_PgmData1.HedDBInf.lngWindMax.ToString
                        Case "cmb_Heater"
                            g_PgmData1.str_Data(intRow, 23) = g_PgmData1.HedDBInf.lngHeaterMin.ToString
                        Case "cmb_Dehu"
                            g_PgmData1.str_Data(intRow, 24) = rm.getString("AUTO_F")
                        Case "cmb_SubHu"
                            g_PgmData1.str_Data(intRow, 25) = rm.getString("AUTO_F")
                        Case "cmb_AutoDrain"
                            g_PgmData1.str_Data(intRow, 26) = rm.getString("OFF_F")
                        Case "cmb_PressCtrl"
                            g_PgmData1.str_Data(intRow, 5) = rm.getString("USUALCTRL")
                        Case "cmb_Vent"
                            g_PgmData1.str_Data(intRow, 6) = rm.getString("OFF_F")
                        Case "cmb_Press"
                            g_PgmData1.str_Data(intRow, 14) = rm.getString("OFF_F")
                    End Select
                    ListMove(VSB_List.Value)
                    SetBleChagePrg(True)
                End If
            End If

            ' The colour is reset only after the test above, because that test reads the highlight
            ' to decide whether defaults are due.
            sender.BackColor = Color.White

        Catch Excep As Exception

            MessageBox.Show(Excep.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub
    '------------------------------------------------------------------------
    'Click.                                                         2007/08/08
    '------------------------------------------------------------------------
    Private Sub ComBoBox_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            ' A mouse click counts as entering selection mode, just like the first Enter, so Leave
            ' can later apply defaults to an empty box.
            bleListSelect = True
            sender.BackColor = Color.LemonChiffon

        Catch Excep As Exception

            MessageBox.Show(Excep.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

#End Region

#Region "TextBox & Button Event (Ref)."

#Region "TextBox (Ref)."

    '------------------------------------------------------------------------
    'KeyPress.                                                      2007/08/08
    '------------------------------------------------------------------------
    Private Sub txt_Ref_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Try

            ' Both branches mark the key as handled, so no character is ever typed into the
            ' reference box. Its value can change only through the FrmRefSet dialog, opened by
            ' Enter or a double-click.
            If e.KeyChar = ControlChars.Cr Then

                If bleListSelect = False Then
                    OpenRef(DirectCast(sender, TextBox))
                Else
                    ListFocus(sender, Keys.KeyCode Or Keys.Modifiers)
                End If
                e.Handled = True
            Else
                e.Handled = True
            End If

        Catch Excep As Exception

            MessageBox.Show(Excep.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub
    '------------------------------------------------------------------------
    Private Sub Txt_Ref_DoubleClick(ByVal sender As Object, _
                         ByVal e As System.EventArgs)
        OpenRef(DirectCast(sender, TextBox))
    End Sub

    Private Sub OpenRef(ByVal objtxt As TextBox)

        Try

            Dim IntRow As Integer   'Col Ref row.

            ' The row is worked out as in the other handlers. It is used both for the dialog title
            ' and as the table index for column 22.
            IntRow = objtxt.Tag + VSB_List.Value  'Set Col Ref row.

            Dim FrmRefSet As New FrmRefSet

            FrmRefSet.PGDataType = PGDataType

            ' The highlight and flag are set before the modal dialog opens, so Enter pressed after
            ' it closes goes to ListFocus until the box is left.
            objtxt.BackColor = Color.LemonChiffon    'BackColor.
            bleListSelect = True    'ComboBos select.

            'Int. ComboBox.
            FrmRefSet.Text = rm.getString("REF") & " " & rm.getString("DET_SETP") & IntRow.ToString("#0") & ")"
            ' Tag carries the current column 22 text into the dialog and back out again. The table
            ' is updated only when the dialog returns OK.
            FrmRefSet.Tag = g_PgmData1.str_Data(IntRow, 22)

            'Show ComboBox Window.
            FrmRefSet.ShowDialog(Me)

            If FrmRefSet.DialogResult = Windows.Forms.DialogResult.OK Then
                g_PgmData1.str_Data(IntRow, 22) = FrmRefSet.Tag.ToString

                ListMove(VSB_List.Value)
                SetBleChagePrg(True)
            End If

            ' A form shown with ShowDialog is hidden rather than disposed when it closes, so it is
            ' disposed here after its Tag has been read.
            FrmRefSet.Dispose()

        Catch Excep As Exception

            MessageBox.Show(Excep.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

#End Region

#Region "TextBox & Button (T & S)."

    '------------------------------------------------------------------------
    'KeyPress.                                                      2007/08/08
    '------------------------------------------------------------------------
    Private Sub txt_TS_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Try

            ' The time-signal box follows the same pattern as the reference box: every key is
            ' swallowed, and Enter or a double-click opens FrmTimeSig.
            If e.KeyChar = ControlChars.Cr Then

                If bleListSelect = False Then
                    OpenTimeSig(DirectCast(sender, TextBox))
                Else
                    ListFocus(sender, Keys.KeyCode Or Keys.Modifiers)
                End If
                e.Handled = True
            Else
                e.Handled = True
            End If

        Catch Excep As Exception

            MessageBox.Show(Excep.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub
    '------------------------------------------------------------------------
    Private Sub Txt_TS_DoubleClick(ByVal sender As Object, _
                         ByVal e As System.EventArgs)
        OpenTimeSig(DirectCast(sender, TextBox))
    End Sub
    Private Sub OpenTimeSig(ByVal objtxt As TextBox)

        Try

            Dim IntRow As Integer   'Col Ref row.
            Dim objtxtName As String

            IntRow = objtxt.Tag + VSB_List.Value  'Set Col Ref row.

            objtxtName = objtxt.Name

            Dim FrmTimeSig As New FrmTimeSig

            objtxt.BackColor = Color.LemonChiffon    'BackColor.
            bleListSelect = True    'ComboBos select.

            'Int. ComboBox.
            FrmTimeSig.Text = rm.getString("TS") & " " & rm.getString("DET_SETP") & IntRow.ToString("#0") & ")"   'Set Win. text.
            ' Columns 27 and 28 go into the dialog as one string joined by "|"; for example, "A"
            ' and "B" become "A|B".
            FrmTimeSig.Tag = g_PgmData1.str_Data(IntRow, 27) & "|" & g_PgmData1.str_Data(IntRow, 28)

            'Show ComboBox Window.
            FrmTimeSig.ShowDialog(Me)

            If FrmTimeSig.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim strTimeSig As String()

                ' The returned Tag is split on "|": "A|B" gives ("A","B"), and anything after a
                ' second separator is ignored. With no separator the second index does not exist,
                ' column 27 has already been written, and the Catch shows the message.
                strTimeSig = FrmTimeSig.Tag.ToString.Split(CChar("|"))

                g_PgmData1.str_Data(IntRow, 27) = strTimeSig(0)
                g_PgmData1.str_Data(IntRow, 28) = strTimeSig(1)

                ListMove(VSB_List.Value)
                SetBleChagePrg(True)
            End If

            FrmTimeSig.Dispose()

        Catch Excep As Exception

            MessageBox.Show(Excep.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub
    ''' <summary>
    ''' Leaving the time-signal box only ends selection mode and clears the highlight; no default
    ''' values are written here, unlike the combo Leave handler.
    ''' </summary>
    Private Sub Txt_TS_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            bleListSelect = False
            sender.BackColor = Color.White   'BackColor.

        Catch Excep As Exception

            MessageBox.Show(Excep.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region

#End Region

#Region "Vscrollbar Event."

    '------------------------------------------------------------------------
    'Scroll.                                                        2007/08/08
    '------------------------------------------------------------------------
    Private Sub VSB_List_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VSB_List.Scroll
        ' The scrollbar value is the first table row shown, so scrolling just redraws the slots
        ' from that row; the table is not changed.
        ListMove(VSB_List.Value)
    End Sub
    '------------------------------------------------------------------------

#End Region

End Class
