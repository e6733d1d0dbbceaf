' Validates the range and warning limits on the initial settings form when OK is pressed, then
' saves and opens the matching program editor. Each check puts a max and a min into two shared
' locals and rejects spans under 10 with a localized warning, leaving the form open. After the
' checks pass, an unchanged form just closes with OK. Otherwise, once the user confirms, the
' screen values are copied into g_PrgInit.PrgInit and saved, the baseline copy is reset, and the
' editor for the chosen chamber is shown.
Option Strict Off
Option Explicit On

Partial Public Class FrmInit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks run in a fixed order and the first failing check ends the handler, so later checks
    ''' are not reached.
    ''' </summary>
    Private Sub cmd_Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Ok.Click

        Dim max As Decimal
        Dim min As Decimal

        ' An empty spin box means no temperature warning limit, so the default sits 10 outside the
        ' range. For example, with range 0..100 the defaults are -10 and 110, a span of 120, which
        ' always passes.
        If NUD_TempWarnMax.Text = "" Then
            max = NUD_TempMax.Value + 10
        Else
            max = NUD_TempWarnMax.Value
        End If
        If NUD_TempWarnMin.Text = "" Then
            min = NUD_TempMin.Value - 10
        Else
            min = NUD_TempWarnMin.Value
        End If

        ' Every check uses the same rule: max minus min must be at least 10. For example, 30 and
        ' 25 give 5 and are rejected.
        If max - min < 10 Then
            MessageBox.Show(MsgStrAdjustment(rm.getString("TEMP_SETWARN") & " " & rm.getString("MAX_MIN_LIMIT_SMALL")), _
                             rm.getString("TAITL"), _
                             MessageBoxButtons.OK, _
                             MessageBoxIcon.Exclamation, _
                             MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' lngHumi = 1 selects the humidity checks. Any other value selects the pressure checks
        ' instead, so only one of the two groups is ever checked.
        If g_PrgInit.PrgInit.lngHumi = 1 Then

            ' Empty humidity bounds fall back to the full scale of 0 to 100.
            If NUD_HumiMax.Text = "" Then
                max = 100
            Else
                max = NUD_HumiMax.Value
            End If
            If NUD_HumiMin.Text = "" Then
                min = 0
            Else
                min = NUD_HumiMin.Value
            End If

            If max - min < 10 Then
                MessageBox.Show(MsgStrAdjustment(rm.getString("HUMI_SET") & " " & rm.getString("MAX_MIN_LIMIT_SMALL")), _
                                 rm.getString("TAITL"), _
                                 MessageBoxButtons.OK, _
                                 MessageBoxIcon.Exclamation, _
                                 MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' An empty humidity warning bound defaults to the matching range bound, so an empty
            ' pair gives the humidity range's own span.
            If NUD_HumiWarnMax.Text = "" Then
                max = NUD_HumiMax.Value
            Else
                max = NUD_HumiWarnMax.Value
            End If
            If NUD_HumiWarnMin.Text = "" Then
                min = NUD_HumiMin.Value
            Else
                min = NUD_HumiWarnMin.Value
            End If

            If max - min < 10 Then
                MessageBox.Show(MsgStrAdjustment(rm.getString("HUMI_SETWARN") & " " & rm.getString("MAX_MIN_LIMIT_SMALL")), _
                                 rm.getString("TAITL"), _
                                 MessageBoxButtons.OK, _
                                 MessageBoxIcon.Exclamation, _
                                 MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

        Else
            ' Empty pressure bounds fall back to the spin box's own Maximum and Minimum.
            If NUD_PressMax.Text = "" Then
                max = NUD_PressMax.Maximum
            Else
                max = NUD_PressMax.Value
            End If
            If NUD_PressMin.Text = "" Then
                min = NUD_PressMin.Minimum
            Else
                min = NUD_PressMin.Value
            End If
            ' The pressure span is only enforced while its group box is enabled. The values are
            ' still read when it is disabled.
            If grb_SetPress.Enabled = True Then
                If max - min < 10 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("PRESS_SET") & " " & rm.getString("MAX_MIN_LIMIT_SMALL")), _
                                     rm.getString("TAITL"), _
                                     MessageBoxButtons.OK, _
                                     MessageBoxIcon.Exclamation, _
                                     MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
            End If

            ' Empty pressure warning bounds default to the pressure range values.
            If NUD_PressWarnMax.Text = "" Then
                max = NUD_PressMax.Value
            Else
                max = NUD_PressWarnMax.Value
            End If
            If NUD_PressWarnMin.Text = "" Then
                min = NUD_PressMin.Value
            Else
                min = NUD_PressWarnMin.Value
            End If

            If grb_WarnPress.Enabled = True Then
                If max - min < 10 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("PRESS_SETWARN") & " " & rm.getString("MAX_MIN_LIMIT_SMALL")), _
                                     rm.getString("TAITL"), _
                                     MessageBoxButtons.OK, _
                                     MessageBoxIcon.Exclamation, _
                                     MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
            End If
        End If

        ' Wall temperature limits are checked only when its checkbox is ticked, and each check
        ' runs only while its group box is enabled.
        If chk_WallTemp.Checked = True Then
            If NUD_WallTempMax.Text = "" Then
                max = NUD_WallTempMax.Maximum
            Else
                max = NUD_WallTempMax.Value
            End If
            If NUD_WallTempMin.Text = "" Then
                min = NUD_WallTempMax.Minimum
            Else
                min = NUD_WallTempMin.Value
            End If
            If grb_SetWallTemp.Enabled = True Then
                If max - min < 10 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("WALLTEMP_SET") & " " & rm.getString("MAX_MIN_LIMIT_SMALL")), _
                                     rm.getString("TAITL"), _
                                     MessageBoxButtons.OK, _
                                     MessageBoxIcon.Exclamation, _
                                     MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
            End If

            ' Empty wall temperature warning bounds default to the wall temperature range values.
            If NUD_WallTempWarnMax.Text = "" Then
                max = NUD_WallTempMax.Value
            Else
                max = NUD_WallTempWarnMax.Value
            End If
            If NUD_WallTempWarnMin.Text = "" Then
                min = NUD_WallTempMin.Value
            Else
                min = NUD_WallTempWarnMin.Value
            End If

            If grb_WarnWallTemp.Enabled = True Then
                If max - min < 10 Then
                    MessageBox.Show(MsgStrAdjustment(rm.getString("WALLTEMP_SETWARN") & " " & rm.getString("MAX_MIN_LIMIT_SMALL")), _
                                     rm.getString("TAITL"), _
                                     MessageBoxButtons.OK, _
                                     MessageBoxIcon.Exclamation, _
                                     MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
            End If
        End If

        ' The main temperature range is checked last. Empty bounds fall back to 800 and -100.
        If NUD_TempMax.Text = "" Then
            max = 800
        Else
            max = NUD_TempMax.Value
        End If
        If NUD_TempMin.Text = "" Then
            min = -100
        Else
            min = NUD_TempMin.Value
        End If

        If max - min < 10 Then
            MessageBox.Show(MsgStrAdjustment(rm.getString("TEMP_SET") & " " & rm.getString("MAX_MIN_LIMIT_SMALL")), _
                             rm.getString("TAITL"), _
                             MessageBoxButtons.OK, _
                             MessageBoxIcon.Exclamation, _
                             MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' MOD_S 2013/08/22 BugNo.732(システム設定が制御設定にも設定される不具合の修正)

        If ChkInitChange() = False Then
            ' When ChkInitChange returns False, the form closes with OK and skips the save and the
            ' opening of any editor form.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Hide()
            Exit Sub
        End If

        ' Choosing Cancel, which is the default button, leaves the form open with nothing saved.
        If MessageBox.Show(MsgStrAdjustment(rm.getString("T_DETAIL_CHG")), _
                           rm.getString("TAITL"), _
                           MessageBoxButtons.OKCancel, _
                           MessageBoxIcon.Question, _
                           MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        ' GetDispInit first fills PrgInit from the screen, so both saves and SetOKPrgData see the
        ' new values.
        Call GetDispInit(g_PrgInit.PrgInit)

        g_PrgInit.SaveInit("")
        g_PrgInit.SaveInit_GraphInf("")

        SetOKPrgData()

        ' After saving, a Clone of PrgInit becomes PrgInitOrign and changeType is cleared.
        g_PrgInit.PrgInitOrign = g_PrgInit.PrgInit.Clone
        changeType = False

        ' The chamber text is compared with the localized chamber names. If it matches none of
        ' them, no editor is opened.
        If txt_Chamber.Text = rm.getString("CHAMBER_B") Then
            My.Forms.FrmEditCustom.Show()
        End If

        If txt_Chamber.Text = rm.getString("CHAMBER_C") Then
            My.Forms.FrmEditTri.Show()
        End If

        If txt_Chamber.Text = rm.getString("CHAMBER_D") Then
            ' The defrost entry is added only when PGDataType is not yet Mta, and PGDataType is
            ' set to Mta right after, so pressing OK again does not add a second entry.
            If My.Forms.FrmEdit.PGDataType <> enmPGDATA_TYPE.Mta Then '増設チャンバの場合ﾒﾆｭｰ一覧に[デフロスト]を追加
                My.Forms.FrmEdit.cmb_Exit_Syori.Items.Add(rm.getString("DEFROST"))
            End If
            My.Forms.FrmEdit.PGDataType = enmPGDATA_TYPE.Mta
            My.Forms.FrmEdit.Show()
        End If

        ' The form is hidden rather than closed, and the caller reads the OK result.
        DialogResult = Windows.Forms.DialogResult.OK
        Hide()
        ' MOD_E 2013/08/22 BugNo.732(システム設定が制御設定にも設定される不具合の修正)


    End Sub

End Class
