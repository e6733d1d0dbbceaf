' Handles keyboard input for the program-edit form. The name and memo boxes mark the program as
' changed when typed in, and the name box first drops characters it does not allow. A shared set
' of text boxes uses bleListSelect as an edit mode. When the mode is off, keys go to ListFocus for
' navigation; Enter, Delete or a typed character turns it on and tints the box LemonChiffon. Tab,
' Shift+Tab and a second Enter reach ListFocus as negative key codes.
Namespace EditTri
Partial Public Class FrmEditTri
    Inherits System.Windows.Forms.Form

#Region "TOP MENUs ROUTINES"

#End Region

    Public Sub tsmFile_End_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmFile_End.Click
        Try

            txt_PrgName.Focus()
            Application.Exit()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#Region "  OTHER ROUTINES"
    ''' <summary>
    ''' Accepts only A–Z, a–z, digits, space, backspace, ! # $ % &amp; ' ( ) = ; . + _ - and two
    ''' halfwidth katakana ranges (U+FF69–FF6F, U+FF71–FF9F). Any other key is swallowed before
    ''' SetBleChagePrg runs, so it does not mark the program changed. For example, '@' (64) lies
    ''' between '9' and 'A' and is dropped.
    ''' </summary>
    Private Sub txt_PrgName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrgName.KeyPress
        ' 20160624 : NOT ALLOW INPUT SPECIAL KEY
        If e.KeyChar <> Chr(33) _
            And e.KeyChar <> Chr(35) _
            And e.KeyChar <> Chr(36) _
            And e.KeyChar <> Chr(37) _
            And e.KeyChar <> Chr(38) _
            And e.KeyChar <> Chr(39) _
            And e.KeyChar <> Chr(40) _
            And e.KeyChar <> Chr(41) _
            And e.KeyChar <> Chr(61) _
            And e.KeyChar <> Chr(59) _
            And e.KeyChar <> Chr(46) _
            And e.KeyChar <> Chr(43) _
            And e.KeyChar <> Chr(95) _
            And e.KeyChar <> Chr(45) _
            And e.KeyChar <> Chr(32) _
            And e.KeyChar <> vbBack _
            And (e.KeyChar < Chr(65) Or e.KeyChar > Chr(90)) _
            And (e.KeyChar < Chr(97) Or e.KeyChar > Chr(122)) _
            And (e.KeyChar < ChrW(65385) Or e.KeyChar > ChrW(65391)) _
            And (e.KeyChar < ChrW(65393) Or e.KeyChar > ChrW(65439)) _
            And (e.KeyChar < Chr(48) Or e.KeyChar > Chr(57)) _
                 Then e.Handled = True : Exit Sub
        SetBleChagePrg(True)
    End Sub

    Private Sub txt_PrgMemo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrgMemo.KeyPress
        SetBleChagePrg(True)
    End Sub

    Private Sub cmd_Graph_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Graph.LostFocus
    End Sub

    Private Sub cmd_Graph_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles cmd_Graph.PreviewKeyDown
        ' Tab and Shift+Tab are claimed as input keys so the button's own focus order is replaced.
        ' Tab goes to txt_Temp(0); Shift+Tab goes to cmd_Save when g_PgmData3.blnPgmSave is set,
        ' otherwise to Cmd_Print.
        If e.KeyCode = Keys.Tab And e.Shift = False Then
            Me.txt_Temp(0).Focus()
            e.IsInputKey = True
        ElseIf e.KeyCode = Keys.Tab And e.Shift Then
            If g_PgmData3.blnPgmSave Then cmd_Save.Focus() Else Cmd_Print.Focus()
            e.IsInputKey = True
        End If
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only for text boxes attached with AddHandler. Tab reaches
    ''' ListFocus as -2 and Shift+Tab as -3, and IsInputKey stops the form from moving focus itself.
    ''' </summary>
    Private Sub TextBox_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs)
        If e.KeyCode = Keys.Tab Then
            If e.Shift Then ListFocus(sender, CType(-3, Keys)) Else ListFocus(sender, CType(-2, Keys))
            e.IsInputKey = True

        ElseIf e.KeyCode = Keys.Delete Then  ' 20151113 : SETUP DELETE FUNCTION
            Dim Obj As Control = CType(sender, Control)

            ' Delete only turns on edit mode for TextBox senders; no text is removed here.
            If TypeName(sender) = "TextBox" And bleListSelect = False Then
                bleListSelect = True
                sender.BackColor = Color.LemonChiffon
            End If
        End If
    End Sub

    Private Sub TextBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Try
            ' In edit mode keys reach the text box normally; otherwise every key is consumed and
            ' passed to ListFocus.
            If bleListSelect Then Exit Sub
            ' bleListEndTab swallows exactly one key and then resets.
            If bleListEndTab Then bleListEndTab = False : e.Handled = True : Exit Sub
            ListFocus(sender, e.KeyCode)
            e.Handled = True
            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim strName As String
        strName = sender.Name
        ' Tab is never inserted as text; Tab movement is done in TextBox_PreviewKeyDown.
        If e.KeyChar = ControlChars.Tab Then
            e.Handled = True
            Exit Sub
        ElseIf e.KeyChar = ControlChars.Cr Then
            If bleListSelect = False Then
                bleListSelect = True
                sender.BackColor = Color.LemonChiffon
            Else
                ListFocus(sender, CType(-1, Keys))
            End If
            e.Handled = True
            Exit Sub
        End If
        Try
            ' And binds tighter than Or, so this rejects codes 32–44, '/' (47) and anything above
            ' '9' (57). Digits, '-', '.' and control characters such as backspace (8) pass; 'a'
            ' (97) is rejected.
            If e.KeyChar >= Chr(32) And e.KeyChar < Chr(45) Or e.KeyChar > Chr(57) Or e.KeyChar = Chr(47) Then e.Handled = True : Exit Sub
            ' A rejected '-' or '.' exits early, so the field is not highlighted or marked changed
            ' below.
            If strName.EndsWith("Temp") = False And strName.EndsWith("DevMin") = False And e.KeyChar = Chr(45) Then e.Handled = True : Exit Sub    ' -
            ' '.' is allowed only in boxes whose names end with one of these suffixes, and '-'
            ' only in Temp and DevMin boxes, as checked just above.
            If strName.EndsWith("Temp") = False And strName.EndsWith("Humi") = False And strName.EndsWith("Press") = False And strName.EndsWith("DevMax") = False And strName.EndsWith("DevMin") = False And strName.EndsWith("InertMax") = False And strName.EndsWith("InertMin") = False And strName.EndsWith("ChangeRate") = False And e.KeyChar = Chr(46) Then e.Handled = True : Exit Sub    ' .
            If bleListSelect = False Then
                bleListSelect = True
                sender.BackColor = Color.LemonChiffon
            End If
            ' Every accepted character, backspace included, flags the program as changed.
            SetBleChagePrg(True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End Region
End Class
End Namespace
