' Handles keyboard input on the program-editing form: it filters what may be typed into the name
' box, marks the program as changed, and moves focus with Tab from the graph button and across a
' set of list text boxes. TextBox_PreviewKeyDown, TextBox_KeyDown and TextBox_KeyPress share the
' flags bleListSelect and bleListEndTab. Delete, Enter or an accepted character puts a box into
' edit mode, which sets bleListSelect and a LemonChiffon background. While edit mode is on,
' KeyDown no longer moves focus. Focus moves go through ListFocus, which gets either a real key
' code or -2 and -3 for Tab and Shift+Tab.
Namespace EditCustom
Partial Public Class FrmEditCustom
    Inherits System.Windows.Forms.Form

    Public Sub tsmFile_End_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmFile_End.Click
        Try
            txt_PrgName.Focus()
            ' Errors raised while closing the application are shown in a message box instead of
            ' escaping the handler.
            Application.Exit()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#Region "fBbgXVì¬  txt_PrgName_KeyPress txt_PrgMemo_KeyPress"
    '       NAME : txt_PrgName_KeyPress
    'DISCRIPTION : pNameÉÄtÌLÌ¨rpìÏXtOğÝÄ
    '     OUTPUT : BleChagePrg
    Private Sub txt_PrgName_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrgName.KeyPress
        ' Backspace, space, the listed punctuation, ASCII letters, digits and the halfwidth
        ' katakana ranges U+FF69–FF6F and U+FF71–FF9F pass. Any other key is discarded by setting
        ' Handled. For example '@' and U+FF70 fall outside every allowed case and are blocked.
        If e.KeyChar <> "!"c And e.KeyChar <> "#"c And e.KeyChar <> "$"c And e.KeyChar <> "%"c And e.KeyChar <> "&"c And e.KeyChar <> "'"c And e.KeyChar <> "("c And e.KeyChar <> ")"c And e.KeyChar <> "="c And e.KeyChar <> ";"c And e.KeyChar <> "."c And e.KeyChar <> "+"c And e.KeyChar <> "_"c And e.KeyChar <> "-"c And e.KeyChar <> " "c And e.KeyChar <> vbBack _
                        And (e.KeyChar < "A"c Or e.KeyChar > "Z"c) And (e.KeyChar < "a"c Or e.KeyChar > "z"c) And (e.KeyChar < ChrW(&HFF69) Or e.KeyChar > ChrW(&HFF6F)) And (e.KeyChar < ChrW(&HFF71) Or e.KeyChar > ChrW(&HFF9F)) And (e.KeyChar < "0"c Or e.KeyChar > "9"c) Then
            e.Handled = True
        Else
            ' Any accepted key, backspace included, flags the program as changed.
            BleChagePrg = True
        End If
    End Sub

    '       NAME : txt_PrgMemo_KeyPress
    'DISCRIPTION : pè¾ÉÄtÌLÌ¨rpìÏXtOğÝé
    '     OUTPUT : BleChagePrg
    Private Sub txt_PrgMemo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrgMemo.KeyPress
        ' The memo box has no character filter, so every keystroke flags a change.
        BleChagePrg = True
    End Sub
#End Region

#Region "R}hX{^[^_Ì^uÚ®Ýèm"
    '       NAME : cmd_Graph_PreviewKeyDown
    'DISCRIPTION : R}hX{^[ÅÌ^uml
    Private Sub cmd_Graph_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles cmd_Graph.PreviewKeyDown
        ' Setting IsInputKey after moving focus keeps the form's own Tab processing from moving
        ' focus a second time.
        If e.KeyCode = Keys.Tab And e.Shift = False Then
            txt_Temp(0).Focus()
            e.IsInputKey = True          'ÝèÅÈ¢ÆÃCst[©©çÈ¢(³SA§äL[Æµ©­¾¯E·Ì¨)
        ElseIf e.KeyCode = Keys.Tab And e.Shift = True Then
            ' The Shift+Tab target depends on g_PgmData2.blnPgmSave: the save button when it is
            ' set, the print button otherwise.
            If g_PgmData2.blnPgmSave = True Then
                cmd_Save.Focus()
            Else
                Cmd_Print.Focus()
            End If
            e.IsInputKey = True          'ÝèÅÈ¢ÆÃCst[©©çÈ¢(³SA§äL[Æµ©­¾¯E·Ì¨)
        End If
    End Sub
#End Region

#Region "Tab/Classic/MCJ TextBoxÌÚ®ìÎpÌÝè"
    '       NAME : TextBox_PreviewKeyDown
    'DISCRIPTION : Tab/Classic/MCJ TextBoxÌeLeBubLÌ^uð¾iKÌKü}§
    '               IsInputKeyðtrueÉµÈ¢ÆAÌ^u©çÈ¢Éµ½¢L[ðª¾é±ÆÅ­Ü­Å«È¢(IsInputKeyª¾é
    '               ±ÁçKeyDowniO»Ì)­©çAH)È©çÌ(Ypm^u)ÌXðT¼æ·é
    '               æèDown_KeyDown­Oð»Xm©µÄ¨­
    Private Sub TextBox_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs)
        ' Tab is handled here because it would otherwise be consumed as dialog navigation before
        ' KeyDown. The sentinel -3 means backward and -2 means forward.
        If e.KeyCode = Keys.Tab Then           '(JÚ®
            If e.Shift = True Then                  'VtgÅKprZbgð
                ListFocus(sender, CType(-3, Keys))
            Else
                ListFocus(sender, CType(-2, Keys))
            End If
            e.IsInputKey = True       'PreviewKeyDowniÉºÌKeyDown©©çÈ¢
        ElseIf e.KeyCode = Keys.Delete Then   '('Àsès') Tab/Classic/MCJÌÚ®æªÌÚÌìÌÌÝè
            Dim ctrSender As Control = CType(sender, Control) 'ÞiÀsès')CtrÈÎ¥¤æ¤É©æƤÌû
            ' Only TextBox senders enter edit mode on Delete, and only when they are not already
            ' in it.
            If TypeName(sender) = "TextBox" And bleListSelect = False Then
                bleListSelect = True
                sender.BackColor = Color.LemonChiffon
            End If
        End If
    End Sub

    '       NAME : TextBox_KeyDown
    'DISCRIPTION : Tab/Classic/MCJ TextBoxÌeLeBubLKüÚ®
    Private Sub TextBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            ' In edit mode, keys go to the text box itself so the caret can move, instead of
            ' moving focus.
            If bleListSelect = True Then Exit Sub
            If bleListEndTab = True Then
                ' The flag is consumed once: the one key that finds it set is swallowed and the
                ' flag is cleared.
                bleListEndTab = False         'Tab¾ÁÄé©ÆèKJnÕÅÈ¢ÆKEndTabtObğÈªµÄ¢éÈÌÅtONÜÅIt
                e.Handled = True
                Exit Sub
            End If
            ListFocus(sender, e.KeyCode)      'ÂA±Ìí¯ÄÜ·.))
            e.Handled = True                  'ìÈçDown_PreviewKeyDowný®èÉµÄàçÁÄ¢î¯Ç¾Ì©H
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    '       NAME : TextBox_KeyPress
    'DISCRIPTION : Tab/Classic/MCJ TextBoxÌeLeBubLÌú
    Private Sub TextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim strSendName As String = sender.Name      'RoollÉÄTextBox¼ª ® ÌêÕA¼ü­Ì{ÔåÉLü¨¦Ö
        ' Tab was marked as an input key in PreviewKeyDown, so its character arrives here and must
        ' be discarded.
        If e.KeyChar = ControlChars.Tab Then                    'Tabãü[SLü[
            e.Handled = True
            Exit Sub
        End If

        If e.KeyChar = ControlChars.Cr Then                    '('Àsès')RoollÉÄÌÖ¦ÉãüºüùæªÌàÌð½¦Ä  KeyDownULÉøÂOÉ³¸çKEYDOWNåÆµÎÈß
            ' The first Enter enters edit mode. A second Enter passes the combined
            ' KeyCode|Modifiers mask to ListFocus, a value no single real key produces.
            If bleListSelect = False Then                  'ânbNÌXsõÔªH
                bleListSelect = True                  'È½çqbgKüJð.True
                sender.BackColor = Color.LemonChiffon
            Else
                ListFocus(sender, Keys.KeyCode Or Keys.Modifiers)
            End If
            e.Handled = True            'ìã§¦Tab,Up,Down,W,WWW(íÅÊ¨ôj
            Exit Sub
        End If
        Try
            '#######KeyPressÅÍASVtgÍÄàµ©²üÁ¢È¢
            '       Lon,MCJ iCREATE,INSERT,DELETE,DUPLICATE)
            '       -ÍGroupÎpawhro0`9¥R[hOELeNX^BVtg¼s`¿ÍÅÄÉ A`Z,a`z-9íÍÜÅOK
            '            uP,uQ,uR,D,WidWcdgŞíX,zv,Q v.)
            '       Classic iCREATE,INSERT,DELETE,DUPLICATE)
            '            Time.bjJnºÌÍÉA`[yÎhSh/XT/(_)h_h[h~I,+ACEÈ¢
            '           OQ,O`Ocd-h0`9.íÜÅOK
            If e.KeyChar >= " "c AndAlso (e.KeyChar < "-"c Or e.KeyChar > "9"c Or e.KeyChar = "/"c) Then    '(VtgÍÜ¸±Ì±ÌKüÅÍ¶L
                e.Handled = True                                                                    'ü[I[òoéÌÆÅº@êÊ¦­àçÈ¢Æ»èÈçeÇ­Ü­Å«È¢Ì¾ÆAHv
                Exit Sub
            End If
            ' '-' is allowed only in boxes whose names end in Temp or DevMin.
            If (strSendName.EndsWith("Temp") = False And strSendName.EndsWith("DevMin") = False) And e.KeyChar = "-"c Then
                e.Handled = True   'tÍcæ¤Æ]ÒÜê¹ñ
                Exit Sub
            End If
            ' '.' is allowed only in boxes whose names end in Temp, Humi, Press, DevMax or DevMin.
            If (strSendName.EndsWith("Temp") = False And strSendName.EndsWith("Humi") = False And strSendName.EndsWith("Press") = False And strSendName.EndsWith("DevMax") = False And strSendName.EndsWith("DevMin") = False) And e.KeyChar = "."c Then
                e.Handled = True   '.ÍLÌbcæ¤Æ]ÒÜê¹ñ
                'hbgÌÈíGhõZbgÉÈéÆµ½è¨©áôG¢iH)ç¢æ¤É«És¢
                Exit Sub
            End If

            ' The first accepted character switches the box into edit mode and highlights it.
            If bleListSelect = False Then                  'ânbNÌXsõÔªH
                bleListSelect = True                  'È½çqbgKüJð.True
                sender.BackColor = Color.LemonChiffon
            End If
            BleChagePrg = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub
#End Region

End Class
End Namespace
