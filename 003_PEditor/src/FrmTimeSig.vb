''' <summary>
''' Shows a dialog of paired checkboxes for the numbers 1 to 16, plus one standalone box, and
''' returns the user's choice as a string in the form's Tag. On load, the caller's Tag
''' ("first|second" comma lists) is read back into checks. Only the numbers listed in
''' g_PrgInit.PrgInit.strTS are enabled. CheckBox_CheckedChanged keeps the choices mutually
''' exclusive. OK then rebuilds Tag, and the caller reads it when DialogResult is OK.
''' </summary>
Public Class FrmTimeSig
    ''' <summary>
    ''' Index 0 is the standalone box. Indexes 1-16 form the first row and 17-32 the second row, so
    ''' box i+16 pairs with box i for the same number.
    ''' </summary>
    Private Chk_Sig(32) As CheckBox
    Private Lab_Sig(16) As Label
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        Try
            Dim i As Integer
            Dim strSB As String = ""
            Dim strSH As String = ""

            ' Each enabled number goes into exactly one list: the first if its top box is checked,
            ' otherwise the second. Both boxes of a pair are enabled together on load.
            For i = 1 To 16
                If Chk_Sig(i).Checked And Chk_Sig(i).Enabled Then
                    strSB = strSB & "," & i.ToString("#")
                ElseIf Chk_Sig(i + 16).Enabled Then
                    strSH = strSH & "," & i.ToString("#")
                End If
            Next

            If strSB.Length > 0 Then
                Me.Tag = strSB.Substring(1)
            Else
                Me.Tag = ""
            End If
            ' Tag becomes "first|second". For example, with 1, 2 and 3 enabled and only top box 2
            ' checked, Tag is "2|1,3". With nothing enabled, Tag is just "|".
            Me.Tag = Me.Tag & "|"
            If strSH.Length > 0 Then
                Me.Tag = Me.Tag & strSH.Substring(1)
            Else
                Me.Tag = Me.Tag & ""
            End If

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FrmTimeSig_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Try
            Dim i As Integer
            ' The incoming Tag must contain "|", because both halves are indexed below.
            Dim strTemp As String = Me.Tag.ToString

            Dim filename As String = g_PrgInit.PrgInit.strTS
            Dim ts() As String
            ' The standalone box is enabled only when strTS is non-empty and differs from the
            ' "OFF_F" resource text.
            Dim Flg As Boolean = (g_PrgInit.PrgInit.strTS <> "") AndAlso (g_PrgInit.PrgInit.strTS <> rm.getString("OFF_F"))

            Dim strSS() As String = strTemp.Split("|")

            Me.Lab_Nasi.Text = rm.getString("NAS")
            Me.Lab_Nasi.TextAlign = ContentAlignment.MiddleRight

            Me.OK_Button.Text = "OK"
            Me.Cancel_Button.Text = rm.getString("CANCEL")

            Me.Lab_ON.Top = 20
            Me.Lab_OFF.Top = 36

            Me.Lab_Nasi.Visible = False

            ' The boxes are disposed and recreated on every load, so a reused form does not stack
            ' duplicate controls or handlers.
            For i = 0 To 32
                If Me.Controls.Contains(Chk_Sig(i)) Then
                    Me.Controls.Remove(Chk_Sig(i))
                    Chk_Sig(i).Dispose()
                End If
                Chk_Sig(i) = New CheckBox
                Me.Controls.Add(Chk_Sig(i))
                With Chk_Sig(i)
                    If i = 0 Then
                        .Top = 60
                        .Left = 51
                        .Enabled = Flg
                        .Text = rm.getString("NAS")
                        .Width = 60
                    Else
                        ' Box 17 gives (16\16)=1, so it sits at top 38 and left 51, directly under
                        ' box 1.
                        .Top = 20 + ((i - 1) \ 16) * 18
                        .Left = 51 + (((i - 1) Mod 16) * 35)
                        .Enabled = False
                        ' Mod 16 labels both rows 1-16; boxes 16 and 32 hit zero, so they are
                        ' labelled 16.
                        .Text = IIf(((i Mod 16) = 0), 16, (i Mod 16))
                        .Width = 40
                    End If
                    .Height = 15
                    .TabIndex = i
                    .Tag = i
                    .BringToFront()
                    .Checked = False
                    AddHandler .CheckedChanged, AddressOf Me.CheckBox_CheckedChanged
                End With
            Next
            ' After the loop, i is 33, so the standalone box and the button panel tab after all 32
            ' number boxes.
            If i <> 0 Then Chk_Sig(0).TabIndex = i + 1
            Me.TableLayoutPanel1.TabIndex = i + 2

            ts = filename.Split(",")
            For i = 0 To ts.Length - 1
                If IsNumeric(ts(i)) Then
                    ' Entries outside 1-16 or non-numeric entries are ignored, which keeps the
                    ' indexes within 1-32.
                    If (ts(i) >= 1) AndAlso (ts(i) <= 16) Then
                        Chk_Sig(ts(i)).Enabled = True
                        Chk_Sig(ts(i) + 16).Enabled = True
                    End If
                End If
            Next
            ' If neither half of the Tag starts with a number, the saved choice is treated as
            ' "none" and the standalone box is checked instead.
            If IsNumeric(strSS(0).Substring(0)) Or IsNumeric(strSS(1).Substring(0)) Then
                ts = strSS(0).Split(",")
                For i = 0 To ts.Length - 1
                    If (ts(i) <> "") AndAlso (ts(i) <> "NOTHING") Then
                        ' A saved number whose box is not enabled by strTS is silently dropped.
                        If Chk_Sig(ts(i)).Enabled Then
                            Chk_Sig(ts(i)).Checked = True
                        End If
                    End If
                Next
                ts = strSS(1).Split(",")
                For i = 0 To ts.Length - 1
                    If (ts(i) <> "") AndAlso (ts(i) <> "NOTHING") Then
                        If Chk_Sig(ts(i) + 16).Enabled Then
                            Chk_Sig(ts(i) + 16).Checked = True
                        End If
                    End If
                Next
            Else
                Chk_Sig(0).Checked = True
            End If

            Me.Font = New Font(rm.getString("FONT_DEF").ToString, 9)

            Me.OK_Button.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Only a newly checked box triggers anything. Clearing its partners raises this event
            ' again with Checked False, which ends the chain.
            If sender.Checked = True Then
                ' The standalone box clears all 32 number boxes, while a number box clears its
                ' partner in the other row and the standalone box.
                If sender.tag = 0 Then
                    For i = 1 To 32
                        Chk_Sig(i).Checked = False
                    Next
                ElseIf sender.tag <= 16 Then
                    Chk_Sig(sender.tag + 16).Checked = False
                    Chk_Sig(0).Checked = False
                Else
                    Chk_Sig(sender.tag - 16).Checked = False
                    Chk_Sig(0).Checked = False
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

End Class
