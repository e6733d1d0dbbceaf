' Loads a program file into the editor form and copies its contents into the form's controls.
' Load_PRGDATA gives g_PgmData1 to Load_Binnay_PRG to be filled from the file, then every later
' step reads g_PgmData1. It rebuilds the cmb_Wind, cmb_Heater, cmb_Dehu and cmb_SubHu lists from
' the header's Min/Max limits, then fills the name, exit handling, count settings, start values,
' warning limits and graph limits. Stored start and warning values are thousandths, converted with
' the header's per-channel decimal count and format string. Humidity and pressure fields are
' filled only when g_PrgInit enables those channels. ListMoveCancel and BleLoadChanged stay True
' while the controls are written, and at the end the list is reset to 1 and g_PgmData1Old takes
' the loaded data.
Imports System.IO

Partial Public Class FrmEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Left positions for cmd_GOK: gc_intGOKLeft_Press (510) is used when the pressure graph fields
    ''' are shown, and gc_intGOKLeft_Humi (253) when they are hidden.
    ''' </summary>
    Private Const gc_intGOKLeft_Humi As Integer = 253
    Private Const gc_intGOKLeft_Press As Integer = 510

    ''' <summary>
    ''' Channel indexes of the start and warning arrays (lngStart, lngWarnMax, blnWarnMax, ...), as
    ''' Load_Binnay_PRG reads them: temperature 0, humidity 1, pressure 6.
    ''' </summary>
    Private Enum enmState
        Temp = 0
        Humi = 1
        Press = 6
    End Enum

    ''' <summary>
    ''' Returns True only after the file has been read and every control has been filled. A read
    ''' error returns False, and so does an exception, which shows its stack trace and message. With
    ''' blnVisible True it also calls SaveInit and InitSet before filling and ListMove after the
    ''' scroll reset.
    ''' </summary>
    Public Function Load_PRGDATA(ByVal strFileName As String, Optional ByVal blnVisible As Boolean = False) As Boolean
        ' ListMoveCancel is set True for the whole load. It is cleared just before the scroll bar
        ' value is set, and in any case when the load ends.
        ListMoveCancel = True
        Load_PRGDATA = False
        Try
            Dim ret_PG As enmPGREAD
            ret_PG = Load_Binnay_PRG(Me, strFileName, g_PgmData1, False)
            ' Any nonzero enmPGREAD converts to True, so every read failure exits here. Codes
            ' other than the three below exit without a message, and FileSizeErr and FileKindErr
            ' share the T_READ_ERR1 text. The cursor has not been changed yet, and Finally still
            ' clears ListMoveCancel on this exit.
            If ret_PG Then
                Select Case ret_PG
                    Case enmPGREAD.FileSizeErr
                        MessageBox.Show(MsgStrAdjustment(rm.getString("T_READ_ERR1")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Case enmPGREAD.FileVerErr
                        MessageBox.Show(MsgStrAdjustment(rm.getString("T_READ_ERR2")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Case enmPGREAD.FileKindErr
                        MessageBox.Show(MsgStrAdjustment(rm.getString("T_READ_ERR1")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Select
                Exit Function
            End If
            Me.Cursor = Cursors.WaitCursor

            Dim cmb As ComboBox
            ' Refills the four combo families at each index 0 to 6. Item 0 is always blank and the
            ' numbers run from Min to Max inclusive, so with Min 0 and Max 3 the wind list is
            ' blank, 0, 1, 2, 3, and value v sits at index v - Min + 1. Trim removes the leading
            ' space Str puts before non-negative numbers. If Min exceeds Max, no numeric entries
            ' are added.
            For i As Integer = 0 To 6
                cmb = cmb_Wind(i)
                cmb.Items.Clear()
                cmb.Items.Add("")
                For j = CInt(g_PgmData1.HedDBInf.lngWindMin) To CInt(g_PgmData1.HedDBInf.lngWindMax)
                    cmb.Items.Add(Trim(Str(j)))
                Next
                cmb = Nothing
                cmb = cmb_Heater(i)
                cmb.Items.Clear()
                cmb.Items.Add("")
                For j = CInt(g_PgmData1.HedDBInf.lngHeaterMin) To CInt(g_PgmData1.HedDBInf.lngHeaterMax)
                    cmb.Items.Add(Trim(Str(j)))
                Next
                cmb = Nothing
                ' cmb_Dehu and cmb_SubHu put the AUTO_F text at index 1 and show 0 as the OFF_F
                ' text. With Min 0 and Max 2 the items are blank, AUTO, OFF, 1, 2, so value v sits
                ' at index v - Min + 2.
                cmb = cmb_Dehu(i)
                cmb.Items.Clear()
                cmb.Items.Add("")
                cmb.Items.Add(rm.getString("AUTO_F"))
                For j = CInt(g_PgmData1.HedDBInf.lngDehuMin) To CInt(g_PgmData1.HedDBInf.lngDehuMax)
                    If (j = 0) Then
                        cmb.Items.Add(rm.getString("OFF_F"))
                    Else
                        cmb.Items.Add(Trim(Str(j)))
                    End If
                Next
                cmb = Nothing
                cmb = cmb_SubHu(i)
                cmb.Items.Clear()
                cmb.Items.Add("")
                cmb.Items.Add(rm.getString("AUTO_F"))
                For j = CInt(g_PgmData1.HedDBInf.lngSubHuMin) To CInt(g_PgmData1.HedDBInf.lngSubHuMax)
                    If (j = 0) Then
                        cmb.Items.Add(rm.getString("OFF_F"))
                    Else
                        cmb.Items.Add(Trim(Str(j)))
                    End If
                Next
                cmb = Nothing
            Next
            ' These calls run only when blnVisible is True, with SaveInit before InitSet(True),
            ' and both run before any loaded value is written to the controls.
            If blnVisible Then g_PrgInit.SaveInit("")
            If blnVisible Then InitSet(True)

            With g_PgmData1

                ' BleLoadChanged stays True until every field below is written and is reset right
                ' after the With block. The Catch and Finally blocks do not reset it.
                BleLoadChanged = True

                txt_PrgName.Text = .DataIdxInf.strPgmName.Trim
                txt_PrgNo.Text = .DataIdxInf.lngPgmNo.ToString
                txt_PrgMemo.Text = .DataIdxInf.strMemo.Trim
                ' Both fields start disabled. Only Constant re-enables NUD_ConNo, and only NextPG
                ' re-enables NUD_PGMNo.
                NUD_PGMNo.Enabled = False
                NUD_ConNo.Enabled = False
                ' Maps the stored exit code to a combo index. An unknown code selects index 0 and
                ' also writes gc_lngIdxExit_PowOff back into .DataIdxInf.lngExit, before
                ' g_PgmData1Old is taken at the end.
                Select Case .DataIdxInf.lngExit
                    Case gc_lngIdxExit_PowOff
                        cmb_Exit_Syori.SelectedIndex = enmPGDATA_EXIT.PowOff
                    Case gc_lngIdxExit_Standby
                        cmb_Exit_Syori.SelectedIndex = enmPGDATA_EXIT.Standby
                    Case gc_lngIdxExit_Constant
                        cmb_Exit_Syori.SelectedIndex = enmPGDATA_EXIT.Constant
                        NUD_ConNo.Enabled = True
                    Case gc_lngIdxExit_NextPG
                        cmb_Exit_Syori.SelectedIndex = enmPGDATA_EXIT.NextPG
                        NUD_PGMNo.Enabled = True
                    Case gc_lngIdxExit_Hold
                        ' The hold entry exists only when the combo has more than 4
                        ' items. With fewer items the last item is selected instead.
                        If cmb_Exit_Syori.Items.Count > 4 Then
                            cmb_Exit_Syori.SelectedIndex = enmPGDATA_EXIT.Hold
                        Else
                            cmb_Exit_Syori.SelectedIndex = cmb_Exit_Syori.Items.Count - 1
                        End If
                    Case gc_lngIdxExit_AtReturn
                        cmb_Exit_Syori.SelectedIndex = enmPGDATA_EXIT.AtReturn
                    Case gc_lngIdxExit_Defrost
                        cmb_Exit_Syori.SelectedIndex = enmPGDATA_EXIT.Defrost
                    Case Else
                        cmb_Exit_Syori.SelectedIndex = 0
                        .DataIdxInf.lngExit = gc_lngIdxExit_PowOff
                End Select
                ' Both numbers are loaded whatever the exit mode, so they keep their values even
                ' while their controls are disabled. NumericUpDown.Value throws when given a value
                ' outside Minimum..Maximum, and such an exception goes to the Catch block and
                ' makes the load return False.
                NUD_PGMNo.Value = CDec(.DataIdxInf.lngExit_PGNo)
                NUD_ConNo.Value = CDec(.DataIdxInf.lngExit_ConNo)

                'countコンボボックスの設定
                cmb_Count1.SelectedIndex = .DataIdxInf.Count(0).lngCountSet
                ' lngCountSet is used directly as the combo index. Only CountON enables the count,
                ' from and to fields, but their values are loaded in either state.
                If (cmb_Count1.SelectedIndex <> enmPGDATA_COUNTSET.CountON) Then
                    NUD_Count1.Enabled = False
                    NUD_Count1F.Enabled = False
                    NUD_Count1T.Enabled = False
                Else

                    NUD_Count1.Enabled = True
                    NUD_Count1F.Enabled = True
                    NUD_Count1T.Enabled = True

                End If
                NUD_Count1.Value = CDec(.DataIdxInf.Count(0).lngCount)
                NUD_Count1F.Value = CDec(.DataIdxInf.Count(0).lngFrom)
                NUD_Count1T.Value = CDec(.DataIdxInf.Count(0).lngTo)

                ' The second count set follows the same rules, read from Count(1).
                cmb_Count2.SelectedIndex = .DataIdxInf.Count(1).lngCountSet
                If (cmb_Count2.SelectedIndex <> enmPGDATA_COUNTSET.CountON) Then

                    NUD_Count2.Enabled = False
                    NUD_Count2F.Enabled = False
                    NUD_Count2T.Enabled = False
                Else

                    NUD_Count2.Enabled = True
                    NUD_Count2F.Enabled = True
                    NUD_Count2T.Enabled = True

                End If
                NUD_Count2.Value = CDec(.DataIdxInf.Count(1).lngCount)
                NUD_Count2F.Value = CDec(.DataIdxInf.Count(1).lngFrom)
                NUD_Count2T.Value = CDec(.DataIdxInf.Count(1).lngTo)

                '初期設定
                Dim sngVal As Single

                '温度
                sngVal = Val(Format(GetRoundDownVal((g_PgmData1.DataIdxInf.lngStart(enmState.Temp) / 1000), g_PgmData1.HedDBInf.lngTempFormat), g_PgmData1.HedDBInf.strTempFormat))
                ' A stored 25500 divided by 1000 gives 25.5. GetRoundDownVal takes this with the
                ' decimal count lngTempFormat, Format applies strTempFormat, and Val parses the
                ' text back to Single. A value outside the control's range is skipped and the
                ' control keeps what it held. The same pattern repeats for every start and warning
                ' value below.
                If NUD_StartTemp.Maximum >= sngVal And sngVal >= NUD_StartTemp.Minimum Then
                    NUD_StartTemp.Value = CDec(sngVal)
                    NUD_StartTemp.Text = sngVal.ToString
                End If

                '湿度
                If g_PrgInit.PrgInit.lngHumi = enmPGDATA_VALIDSET.SetON Then
                    ' The humidity start value is read only when g_PrgInit enables humidity, using
                    ' lngHumiFormat and strHumiFormat for the same conversion.
                    sngVal = Val(Format(GetRoundDownVal((g_PgmData1.DataIdxInf.lngStart(enmState.Humi) / 1000), g_PgmData1.HedDBInf.lngHumiFormat), g_PgmData1.HedDBInf.strHumiFormat))
                    If NUD_StartHumi.Maximum >= sngVal And sngVal >= NUD_StartHumi.Minimum Then
                        NUD_StartHumi.Value = CDec(sngVal)
                        NUD_StartHumi.Text = sngVal.ToString
                    End If
                End If

                ' lngStartInfTemp is used directly as the combo index. When humidity is off,
                ' cmb_StartHumi gets -1, which leaves it with no selection.
                cmb_StartTemp.SelectedIndex = .DataIdxInf.lngStartInfTemp
                If g_PrgInit.PrgInit.lngHumi = enmPGDATA_VALIDSET.SetON Then
                    cmb_StartHumi.SelectedIndex = .DataIdxInf.lngStartInfHumi
                Else
                    cmb_StartHumi.SelectedIndex = -1
                End If

                '圧力
                If g_PrgInit.PrgInit.lngPress = enmPGDATA_VALIDSET.SetON Then

                    ' With pressure on, the start value and its combo are loaded, the graph
                    ' pressure limits and their labels are shown, and cmd_GOK moves to 510. With
                    ' pressure off, the combo selection is cleared, those controls are hidden and
                    ' cmd_GOK moves to 253. str_GPressMax and str_GPressMin are strings, applied
                    ' only when IsNumeric accepts them and without a range check.
                    sngVal = Val(Format(GetRoundDownVal((g_PgmData1.DataIdxInf.lngStart(enmState.Press) / 1000), g_PgmData1.HedDBInf.lngPressFormat), g_PgmData1.HedDBInf.strPressFormat))
                    If NUD_StartPress.Maximum >= sngVal And sngVal >= NUD_StartPress.Minimum Then
                        NUD_StartPress.Value = CDec(sngVal)
                        NUD_StartPress.Text = sngVal.ToString
                    End If

                    cmb_StartPress.SelectedIndex = .DataIdxInf.lngStartInfPress
                    NUD_GPressMax.Visible = True
                    NUD_GPressMin.Visible = True

                    Lab_GPress.Visible = True
                    Lab_GPress_Kara.Visible = True

                    cmd_GOK.Left = gc_intGOKLeft_Press

                    If IsNumeric(.str_GPressMax) Then NUD_GPressMax.Value = CDec(.str_GPressMax)
                    If IsNumeric(.str_GPressMin) Then NUD_GPressMin.Value = CDec(.str_GPressMin)

                Else
                    cmb_StartPress.SelectedIndex = -1
                    NUD_GPressMax.Visible = False
                    NUD_GPressMin.Visible = False

                    Lab_GPress.Visible = False
                    Lab_GPress_Kara.Visible = False

                    cmd_GOK.Left = gc_intGOKLeft_Humi

                End If

                '上限下限設定(温度)
                If .HedDBInf.blnWarnMax(enmState.Temp) = True Then
                    ' Each warning limit is loaded only when the header flag for that limit and
                    ' channel is True. The flags come from HedDBInf and the values from
                    ' DataIdxInf, and an unflagged limit leaves its control untouched.
                    sngVal = Val(Format(GetRoundDownVal((g_PgmData1.DataIdxInf.lngWarnMax(enmState.Temp) / 1000), g_PgmData1.HedDBInf.lngTempFormat), g_PgmData1.HedDBInf.strTempFormat))
                    If NUD_WarnTempMax.Maximum >= sngVal And sngVal >= NUD_WarnTempMax.Minimum Then
                        NUD_WarnTempMax.Value = CDec(sngVal)
                        NUD_WarnTempMax.Text = sngVal.ToString
                    End If
                End If
                If .HedDBInf.blnWarnMin(enmState.Temp) = True Then
                    sngVal = Val(Format(GetRoundDownVal((g_PgmData1.DataIdxInf.lngWarnMin(enmState.Temp) / 1000), g_PgmData1.HedDBInf.lngTempFormat), g_PgmData1.HedDBInf.strTempFormat))
                    If NUD_WarnTempMin.Maximum >= sngVal And sngVal >= NUD_WarnTempMin.Minimum Then
                        NUD_WarnTempMin.Value = CDec(sngVal)
                        NUD_WarnTempMin.Text = sngVal.ToString
                    End If
                End If
                If .HedDBInf.blnWarnDevMax(enmState.Temp) = True Then
                    sngVal = Val(Format(GetRoundDownVal((g_PgmData1.DataIdxInf.lngWarnDevMax(enmState.Temp) / 1000), g_PgmData1.HedDBInf.lngTempFormat), g_PgmData1.HedDBInf.strTempFormat))
                    If NUD_WarnDevTempMax.Maximum >= sngVal And sngVal >= NUD_WarnDevTempMax.Minimum Then
                        NUD_WarnDevTempMax.Value = CDec(sngVal)
                        NUD_WarnDevTempMax.Text = sngVal.ToString
                    End If
                End If
                If .HedDBInf.blnWarnDevMin(enmState.Temp) = True Then
                    sngVal = Val(Format(GetRoundDownVal((g_PgmData1.DataIdxInf.lngWarnDevMin(enmState.Temp) / 1000), g_PgmData1.HedDBInf.lngTempFormat), g_PgmData1.HedDBInf.strTempFormat))
                    If NUD_WarnDevTempMin.Maximum >= sngVal And sngVal >= NUD_WarnDevTempMin.Minimum Then
                        NUD_WarnDevTempMin.Value = CDec(sngVal)
                        NUD_WarnDevTempMin.Text = sngVal.ToString
                    End If
                End If
                'NumericUpDownの設定(湿度)
                If g_PrgInit.PrgInit.lngHumi = enmPGDATA_VALIDSET.SetON Then
                    '上限下限設定(湿度)
                    If .HedDBInf.blnWarnMax(enmState.Humi) = True Then

                        ' Humidity limits need humidity enabled in g_PrgInit as well as each
                        ' limit's own header flag. They read index 1 of the arrays with the
                        ' humidity format settings.
                        sngVal = Val(Format(GetRoundDownVal((g_PgmData1.DataIdxInf.lngWarnMax(enmState.Humi) / 1000), g_PgmData1.HedDBInf.lngHumiFormat), g_PgmData1.HedDBInf.strHumiFormat))
                        If NUD_WarnHumiMax.Maximum >= sngVal And sngVal >= NUD_WarnHumiMax.Minimum Then
                            NUD_WarnHumiMax.Value = CDec(sngVal)
                            NUD_WarnHumiMax.Text = sngVal.ToString
                        End If

                    End If
                    If .HedDBInf.blnWarnMin(enmState.Humi) = True Then

                        sngVal = Val(Format(GetRoundDownVal((g_PgmData1.DataIdxInf.lngWarnMin(enmState.Humi) / 1000), g_PgmData1.HedDBInf.lngHumiFormat), g_PgmData1.HedDBInf.strHumiFormat))
                        If NUD_WarnHumiMin.Maximum >= sngVal And sngVal >= NUD_WarnHumiMin.Minimum Then
                            NUD_WarnHumiMin.Value = CDec(sngVal)
                            NUD_WarnHumiMin.Text = sngVal.ToString
                        End If

                    End If
                    If .HedDBInf.blnWarnDevMax(enmState.Humi) = True Then

                        sngVal = Val(Format(GetRoundDownVal((g_PgmData1.DataIdxInf.lngWarnDevMax(enmState.Humi) / 1000), g_PgmData1.HedDBInf.lngHumiFormat), g_PgmData1.HedDBInf.strHumiFormat))
                        If NUD_WarnDevHumiMax.Maximum >= sngVal And sngVal >= NUD_WarnDevHumiMax.Minimum Then
                            NUD_WarnDevHumiMax.Value = CDec(sngVal)
                            NUD_WarnDevHumiMax.Text = sngVal.ToString
                        End If

                    End If
                    If .HedDBInf.blnWarnDevMin(enmState.Humi) = True Then

                        sngVal = Val(Format(GetRoundDownVal((g_PgmData1.DataIdxInf.lngWarnDevMin(enmState.Humi) / 1000), g_PgmData1.HedDBInf.lngHumiFormat), g_PgmData1.HedDBInf.strHumiFormat))
                        If NUD_WarnDevHumiMin.Maximum >= sngVal And sngVal >= NUD_WarnDevHumiMin.Minimum Then
                            NUD_WarnDevHumiMin.Value = CDec(sngVal)
                            NUD_WarnDevHumiMin.Text = sngVal.ToString
                        End If

                    End If
                End If

                'NumericUpDownの設定(圧力)
                If g_PrgInit.PrgInit.lngPress = enmPGDATA_VALIDSET.SetON Then
                    '上限下限設定(圧力)
                    If .HedDBInf.blnWarnMax(enmState.Press) = True Then

                        ' Pressure limits need pressure enabled in g_PrgInit as well as each
                        ' header flag. They read index 6 of the arrays with lngPressFormat and
                        ' strPressFormat.
                        sngVal = Val(Format(GetRoundDownVal((g_PgmData1.DataIdxInf.lngWarnMax(enmState.Press) / 1000), g_PgmData1.HedDBInf.lngPressFormat), g_PgmData1.HedDBInf.strPressFormat))
                        If NUD_WarnPressMax.Maximum >= sngVal And sngVal >= NUD_WarnPressMax.Minimum Then
                            NUD_WarnPressMax.Value = CDec(sngVal)
                            NUD_WarnPressMax.Text = sngVal.ToString
                        End If

                    End If
                    If .HedDBInf.blnWarnMin(enmState.Press) = True Then

                        sngVal = Val(Format(GetRoundDownVal((g_PgmData1.DataIdxInf.lngWarnMin(enmState.Press) / 1000), g_PgmData1.HedDBInf.lngPressFormat), g_PgmData1.HedDBInf.strPressFormat))
                        If NUD_WarnPressMin.Maximum >= sngVal And sngVal >= NUD_WarnPressMin.Minimum Then
                            NUD_WarnPressMin.Value = CDec(sngVal)
                            NUD_WarnPressMin.Text = sngVal.ToString
                        End If

                    End If
                    If .HedDBInf.blnWarnDevMax(enmState.Press) = True Then

                        sngVal = Val(Format(GetRoundDownVal((g_PgmData1.DataIdxInf.lngWarnDevMax(enmState.Press) / 1000), g_PgmData1.HedDBInf.lngPressFormat), g_PgmData1.HedDBInf.strPressFormat))
                        If NUD_WarnDevPressMax.Maximum >= sngVal And sngVal >= NUD_WarnDevPressMax.Minimum Then
                            NUD_WarnDevPressMax.Value = CDec(sngVal)
                            NUD_WarnDevPressMax.Text = sngVal.ToString
                        End If

                    End If
                    If .HedDBInf.blnWarnDevMin(enmState.Press) = True Then

                        sngVal = Val(Format(GetRoundDownVal((g_PgmData1.DataIdxInf.lngWarnDevMin(enmState.Press) / 1000), g_PgmData1.HedDBInf.lngPressFormat), g_PgmData1.HedDBInf.strPressFormat))
                        If NUD_WarnDevPressMin.Maximum >= sngVal And sngVal >= NUD_WarnDevPressMin.Minimum Then
                            NUD_WarnDevPressMin.Value = CDec(sngVal)
                            NUD_WarnDevPressMin.Text = sngVal.ToString
                        End If

                    End If
                End If

                'NumericUpDownの設定(グラフ)
                If IsNumeric(.str_GTempMax) Then NUD_GTempMax.Value = CDec(.str_GTempMax)
                ' Graph temperature limits are applied whichever channels are enabled, each only
                ' if its string passes IsNumeric.
                If IsNumeric(.str_GTempMin) Then NUD_GTempMin.Value = CDec(.str_GTempMin)

            End With

            ' Field filling is finished, so BleLoadChanged returns to False before the title and
            ' decimal places are set.
            BleLoadChanged = False
            ' The title uses EDIT_TI for a .pgm file and EDIT_TI_X for any other extension. The
            ' comparison ignores case, so a name ending in .PGM also counts as .pgm.
            If Path.GetExtension(g_PgmData1.strPgmNameFull).ToLower <> ".pgm".ToLower Then
                Text = rm.getString("EDIT_TI_X") & " - " & Path.GetFileName(g_PgmData1.strPgmNameFull).Trim
            Else
                Text = rm.getString("EDIT_TI") & " - " & Path.GetFileName(g_PgmData1.strPgmNameFull).Trim
            End If

            ' Decimal places follow the header's per-channel counts. They are set on every
            ' channel's controls, including humidity and pressure controls left unfilled above.
            ' Setting them after the values changes only how the stored Decimal values are
            ' displayed.
            NUD_StartTemp.DecimalPlaces = g_PgmData1.HedDBInf.lngTempFormat
            NUD_WarnTempMax.DecimalPlaces = g_PgmData1.HedDBInf.lngTempFormat
            NUD_WarnTempMin.DecimalPlaces = g_PgmData1.HedDBInf.lngTempFormat
            NUD_WarnDevTempMax.DecimalPlaces = g_PgmData1.HedDBInf.lngTempFormat
            NUD_WarnDevTempMin.DecimalPlaces = g_PgmData1.HedDBInf.lngTempFormat
            NUD_GTempMin.DecimalPlaces = g_PgmData1.HedDBInf.lngTempFormat
            NUD_GTempMax.DecimalPlaces = g_PgmData1.HedDBInf.lngTempFormat

            NUD_StartHumi.DecimalPlaces = g_PgmData1.HedDBInf.lngHumiFormat
            NUD_WarnHumiMax.DecimalPlaces = g_PgmData1.HedDBInf.lngHumiFormat
            NUD_WarnHumiMin.DecimalPlaces = g_PgmData1.HedDBInf.lngHumiFormat
            NUD_WarnDevHumiMax.DecimalPlaces = g_PgmData1.HedDBInf.lngHumiFormat
            NUD_WarnDevHumiMin.DecimalPlaces = g_PgmData1.HedDBInf.lngHumiFormat

            NUD_StartPress.DecimalPlaces = g_PgmData1.HedDBInf.lngPressFormat
            NUD_WarnPressMax.DecimalPlaces = g_PgmData1.HedDBInf.lngPressFormat
            NUD_WarnPressMin.DecimalPlaces = g_PgmData1.HedDBInf.lngPressFormat
            NUD_WarnDevPressMax.DecimalPlaces = g_PgmData1.HedDBInf.lngPressFormat
            NUD_WarnDevPressMin.DecimalPlaces = g_PgmData1.HedDBInf.lngPressFormat
            NUD_GPressMin.DecimalPlaces = g_PgmData1.HedDBInf.lngPressFormat
            NUD_GPressMax.DecimalPlaces = g_PgmData1.HedDBInf.lngPressFormat

            ListMoveCancel = False
            ' A ScrollBar raises ValueChanged only when its value actually changes, so assigning 1
            ' when it is already 1 raises nothing. That is the case the direct ListMove call below
            ' covers when blnVisible is True.
            VSB_List.Value = 1
            ' value　1で呼んでるからここは必要あり
            If blnVisible Then ListMove(VSB_List.Value)
            ' g_PgmData1Old takes g_PgmData1 only after all controls are filled and the exit code
            ' may have been rewritten, and SetBleChagePrg(False) follows it.
            g_PgmData1Old = g_PgmData1
            SetBleChagePrg(False)

            Me.Cursor = Cursors.Default
            ' This is the only place the result becomes True. Every earlier exit, including
            ' exceptions, leaves the False set at the start.
            Load_PRGDATA = True

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' The cursor is restored here because the normal reset was skipped. The message shows
            ' the stack trace before the exception text, and the function returns False.
            MessageBox.Show(ex.StackTrace & ":" & ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        Finally
            ' Runs on every path, including the Exit Function after a read error and any
            ' exception, so ListMoveCancel is False when the function ends.
            ListMoveCancel = False
        End Try

    End Function

End Class
