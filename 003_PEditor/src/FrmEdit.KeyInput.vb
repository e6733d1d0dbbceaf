' Keyboard handling for the edit form. The program-name box accepts only a fixed character set,
' and accepted keys in it or the memo set the changed flag through SetBleChagePrg. A shared set of
' TextBox handlers drives list navigation around the flag bleListSelect: Delete, Enter or an
' accepted character selects a box and tints it LemonChiffon. After that, KeyDown stops calling
' ListFocus, so keys edit the box.
Imports P_Editor.Module1
Partial Public Class FrmEdit
    Inherits System.Windows.Forms.Form

    'テストのため暫定で追加

#Region "コマンドボタンのクリック操作"

#Region "プログラム終了"
    Public Sub tsmFile_End_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmFile_End.Click
        Try
            txt_PrgName.Focus()

            Application.Exit()

        Catch ex As Exception
            Dim MA As String = ex.Message
            MessageBox.Show(MA, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub
#End Region
#End Region

#Region "キーイベント制御"
    Private Sub txt_PrgName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrgName.KeyPress

        ' Listed symbols, backspace, ASCII letters, digits and two half-width katakana ranges fall
        ' through and mark the program changed; anything else is swallowed without setting the
        ' flag.
        Select Case e.KeyChar
            Case "!", "#", "$", "%", "&", "'", "(", ")", "=", ";", ".", "+", "_", "-", " "

            Case vbBack  'BS
            Case Chr(65) To Chr(90) '英字大文字
            Case Chr(97) To Chr(122) '英字小文字
            Case ChrW(65385) To ChrW(65391) '半角カナ「A TO OA」
            Case ChrW(65393) To ChrW(65439) '半角カナ「KA TO A」
            Case Chr(48) To Chr(57) '0-9
            Case Else   '値変換(矢印キー他)
                e.Handled = True
                Exit Sub
        End Select
        SetBleChagePrg(True)
    End Sub
    Private Sub txt_PrgMemo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrgMemo.KeyPress
        ' Any keystroke here, even one that inserts nothing, flags the program as changed.
        SetBleChagePrg(True)
    End Sub


#End Region

    Private Sub cmd_Graph_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles cmd_Graph.PreviewKeyDown

        ' Setting IsInputKey stops the form's own Tab navigation from moving focus again after
        ' this handler sets it.
        If e.KeyCode = Keys.Tab And e.Shift = False Then
            txt_Temp(0).Focus()
            e.IsInputKey = True
        ElseIf e.KeyCode = Keys.Tab And e.Shift = True Then

            If g_PgmData1.blnPgmSave Then
                cmd_Save.Focus()
            Else
                Cmd_Print.Focus()
            End If
            e.IsInputKey = True
        End If

    End Sub

    Private Sub TextBox_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs)

        If e.KeyCode = Keys.Tab Then
            If e.Shift = True Then
                ' -3 and -2 are not real key codes; they tell ListFocus that Shift+Tab or Tab was
                ' pressed.
                ListFocus(sender, CType(-3, Keys))
            Else
                ListFocus(sender, CType(-2, Keys))
            End If
            e.IsInputKey = True
            Exit Sub
        End If

        If e.KeyCode = Keys.Delete Then
            Dim txt As Control = CType(sender, Control)
            ' Only TextBox senders enter the selected state on Delete.
            If TypeName(sender) = "TextBox" Then
                If Not bleListSelect Then
                    bleListSelect = True
                    sender.BackColor = Color.LemonChiffon
                End If
            End If
        End If

    End Sub

    Private Sub TextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            ' A selected box keeps its keys for editing instead of moving through the list.
            If bleListSelect Then
                Exit Sub
            End If
            ' bleListEndTab swallows exactly one key and is then cleared.
            If bleListEndTab Then
                bleListEndTab = False
                e.Handled = True
                Exit Sub
            End If
            ListFocus(sender, e.KeyCode)
            e.Handled = True

        Catch ex As Exception
            Dim MA As String = ex.Message
            MessageBox.Show(MA, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim txtName As String = sender.Name
        ' Tab is handled in PreviewKeyDown, so its character is dropped here.
        If e.KeyChar = Chr(Keys.Tab) Then
            e.Handled = True
            Exit Sub
        End If

        ' The first Enter selects the box; a second Enter passes -1 to ListFocus.
        If e.KeyChar = Chr(Keys.Enter) Then
            '非選択を選択状態へ
            If Not bleListSelect Then
                bleListSelect = True
                sender.BackColor = Color.LemonChiffon
            Else
                ListFocus(sender, CType(-1, Keys))
            End If
            e.Handled = True
            Exit Sub
        End If

        Try
            ' And binds tighter than Or, so this rejects space through comma, everything above
            ' '9', and '/', leaving digits, '-', '.' and control characters such as backspace.
            If (e.KeyChar >= " ") And (e.KeyChar < "-") Or (e.KeyChar > "9") Or e.KeyChar = "/" Then
                e.Handled = True
                Exit Sub
            End If

            If txtName.EndsWith("Temp") Or txtName.EndsWith("DevMin") Then
            Else
                If e.KeyChar = "-" Then
                    e.Handled = True
                    Exit Sub
                End If
            End If

            ' For example, a box whose name ends in Humi accepts '.' and '5' but, by the check
            ' above, not '-'.
            If txtName.EndsWith("Temp") Or txtName.EndsWith("Humi") Or txtName.EndsWith("Press") Or
                txtName.EndsWith("DevMax") Or txtName.EndsWith("DevMin") Or
                txtName.EndsWith("InertMax") Or txtName.EndsWith("InertMin") Then
            Else
                If e.KeyChar = "." Then
                    e.Handled = True
                    Exit Sub
                End If
            End If

            '選択状態へ
            If Not bleListSelect Then
                bleListSelect = True
                sender.BackColor = Color.LemonChiffon
            End If

            ' Only a character that passed every filter reaches here.
            SetBleChagePrg(True)

        Catch ex As Exception
            Dim MA As String = ex.Message
            MessageBox.Show(MA, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

End Class
