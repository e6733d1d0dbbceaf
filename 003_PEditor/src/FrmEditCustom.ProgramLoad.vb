' Reads a binary program file into the shared g_PgmData2 structure and then mirrors it onto the
' editor form. It first rebuilds the per-row wind and soak lists. It then fills, in order, the
' name, exit handling, counters, start values and warning limits, followed by the G temperature
' limits, window title and spinner decimal places. The flags ListMoveCancel, BleLoadChanged and
' BleChagePrg are set and cleared around these steps, and g_PgmData2Old receives g_PgmData2 once
' the form is filled. Reader error codes are reported with a message box, and any exception is
' caught and shown with its stack trace. In both of those cases the function returns False.
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports System.Runtime.InteropServices
Imports P_Editor.Module1
Imports P_Editor.Const_address
Imports P_Editor.Define_address

Namespace EditCustom
Partial Public Class FrmEditCustom
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the reader reports Success and every control is filled without an
    ''' exception. With blnVisible True it also calls g_PrgInit.SaveInit("") and InitSet, and
    ''' redraws the list through ListMove. With False it only fills the fields.
    ''' </summary>
    Public Function Load_PRGDATA(ByVal strFileName As String, Optional ByVal blnVisible As Boolean = False) As Boolean
        Dim er As enmPGREAD
        ' This is cleared just before the list is repositioned, and in any case when the load
        ' ends.
        ListMoveCancel = True
        ' This is the default result, so a reader error or an exception leaves the function
        ' returning False.
        Load_PRGDATA = False
        Try
            ' Everything after this call reads the loaded program from g_PgmData2, including the
            ' header (HedDBInf) and the data index (DataIdxInf).
            er = Load_Binnay_PRG(Me, strFileName, g_PgmData2, False)
            ' Only FileSizeErr, FileKindErr and FileVerErr produce a message. Any other
            ' non-Success code returns False silently. On this path the cursor is never changed.
            If er <> enmPGREAD.Success Then
                Select Case er
                    Case enmPGREAD.FileSizeErr, enmPGREAD.FileKindErr
                        MessageBox.Show(MsgStrAdjustment(rm.getString("T_READ_ERR1")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Case enmPGREAD.FileVerErr
                        MessageBox.Show(MsgStrAdjustment(rm.getString("T_READ_ERR2")), rm.getString("TAITL"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Select
            Else
                ' The wait cursor is restored at the end of the success path, or in the Catch
                ' block if an exception occurs.
                Me.Cursor = Cursors.WaitCursor
                Dim i As Integer

                ' Each of the seven rows (0 to 6) is rebuilt from empty, so ranges from a
                ' previously loaded file do not linger. Item 0 is always blank. For example,
                ' lngWindMin = 1 and lngWindMax = 3 give the items "", "1", "2" and "3", so a wind
                ' value sits at index value - min + 1. If Min exceeds Max, only the blank item
                ' remains.
                For i = 0 To 6
                    With cmb_Wind(i)
                        .Items.Clear()
                        .Items.Add("")
                        Dim lp As Integer
                        For lp = g_PgmData2.HedDBInf.lngWindMin To g_PgmData2.HedDBInf.lngWindMax
                            ' Str puts a leading space before non-negative numbers, and Trim
                            ' removes it, so the item reads "5" and not " 5".
                            .Items.Add(Trim(Str(lp)))
                        Next
                    End With
                    With cmb_Soak(i)
                        .Items.Clear()
                        ' The soak list holds a blank entry at index 0, then the four localized
                        ' choices at indexes 1 to 4.
                        .Items.Add("")
                        .Items.Add(rm.getString("ON_F"))
                        .Items.Add(rm.getString("OFF_F"))
                        .Items.Add(rm.getString("ON_AIR"))
                        .Items.Add(rm.getString("ON_SAMPLE"))
                    End With
                Next
                ' These calls run before any field below is written, so for any control both
                ' touch, the value from the file wins.
                If blnVisible Then
                    g_PrgInit.SaveInit("")
                End If
                If blnVisible Then
                    Call InitSet(True, False)
                End If

                With g_PgmData2

                    ' This flag stays True while controls are set from the file and is cleared
                    ' again once the G temperature limits are written.
                    BleLoadChanged = True
                    txt_PrgName.Text = .DataIdxInf.strPgmName.Trim
                    txt_PrgNo.Text = .DataIdxInf.lngPgmNo.ToString
                    txt_PrgMemo.Text = .DataIdxInf.strMemo.Trim

                    ' Both exit-target spinners start disabled. Only exit code 4 re-enables
                    ' NUD_ConNo, and only code 256 re-enables NUD_PGMNo.
                    NUD_PGMNo.Enabled = False
                    NUD_ConNo.Enabled = False

                    ' The stored exit code maps to a list position: 1→0, 2→1, 4→2, 256→3,
                    ' &H800000→4, and 8 depends on the type. For example, lngExit = 256 selects
                    ' index 3 and enables the program-number spinner.
                    Select Case .DataIdxInf.lngExit
                        Case 1
                            cmb_Exit_Syori.SelectedIndex = 0
                        Case 2
                            cmb_Exit_Syori.SelectedIndex = 1
                        Case 4
                            cmb_Exit_Syori.SelectedIndex = 2
                            NUD_ConNo.Enabled = True
                        Case 256
                            cmb_Exit_Syori.SelectedIndex = 3
                            NUD_PGMNo.Enabled = True
                        Case 8388608              '&H800000
                            cmb_Exit_Syori.SelectedIndex = 4
                        Case 8
                            ' The list index depends on lngType: 0 selects PowOff, and any other
                            ' type selects AT_RETURN, the list's last item (5).
                            cmb_Exit_Syori.SelectedIndex = IIf(g_PrgInit.PrgInit.lngType = 0, enmPGDATA_EXIT.PowOff, 5)
                        Case Else
                            ' An unrecognised code shows the first entry, and lngExit in
                            ' g_PgmData2 is rewritten to 1 so the data agrees with the selection.
                            ' The correction happens before g_PgmData2Old is assigned.
                            cmb_Exit_Syori.SelectedIndex = 0
                            .DataIdxInf.lngExit = 1
                    End Select
                    ' Both targets are written whatever the exit type, so switching the type later
                    ' shows the stored numbers. A NumericUpDown throws when Value is outside
                    ' Minimum..Maximum, and that exception ends the load in the Catch block.
                    NUD_PGMNo.Value = .DataIdxInf.lngExit_PGNo
                    NUD_ConNo.Value = .DataIdxInf.lngExit_ConNo

                    ' lngCountSet is used directly as the list index, and an index outside the
                    ' list throws. The count, from and to spinners are editable only while index 0
                    ' is selected.
                    cmb_Count1.SelectedIndex = .DataIdxInf.Count(0).lngCountSet
                    If cmb_Count1.SelectedIndex <> 0 Then
                        NUD_Count1.Enabled = False
                        NUD_Count1F.Enabled = False
                        NUD_Count1T.Enabled = False
                    Else
                        NUD_Count1.Enabled = True
                        NUD_Count1F.Enabled = True
                        NUD_Count1T.Enabled = True
                    End If
                    NUD_Count1.Value = .DataIdxInf.Count(0).lngCount
                    NUD_Count1F.Value = .DataIdxInf.Count(0).lngFrom
                    NUD_Count1T.Value = .DataIdxInf.Count(0).lngTo

                    ' The second counter follows the same rule, reading Count(1).
                    cmb_Count2.SelectedIndex = .DataIdxInf.Count(1).lngCountSet
                    If cmb_Count2.SelectedIndex <> 0 Then
                        NUD_Count2.Enabled = False
                        NUD_Count2F.Enabled = False
                        NUD_Count2T.Enabled = False
                    Else
                        NUD_Count2.Enabled = True
                        NUD_Count2F.Enabled = True
                        NUD_Count2T.Enabled = True
                    End If
                    NUD_Count2.Value = .DataIdxInf.Count(1).lngCount
                    NUD_Count2F.Value = .DataIdxInf.Count(1).lngFrom
                    NUD_Count2T.Value = .DataIdxInf.Count(1).lngTo

                    ' Stored values are integers in thousandths. Each is divided by 1000 and
                    ' passed to GetRoundDownVal with the decimal count from the header. The result
                    ' is formatted with the header's format string and read back with Val. For
                    ' example, lngStart(0) = 25500 gives 25.5 before rounding.
                    Dim n_temp As Single
                    n_temp = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngStart(0) / 1000, g_PgmData2.HedDBInf.lngTempFormat), g_PgmData2.HedDBInf.strTempFormat))
                    ' The range check avoids the exception NumericUpDown.Value throws. A value
                    ' outside the range leaves the control as it was. Text is also set so that the
                    ' displayed text matches at once.
                    If NUD_StartTemp.Maximum >= n_temp And n_temp >= NUD_StartTemp.Minimum Then
                        NUD_StartTemp.Value = n_temp
                        NUD_StartTemp.Text = n_temp.ToString
                    End If
                    ' The start humidity is read only when lngHumi is 1, using the humidity
                    ' decimal count and format instead of the temperature ones.
                    If g_PrgInit.PrgInit.lngHumi = 1 Then
                        n_temp = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngStart(1) / 1000, g_PgmData2.HedDBInf.lngHumiFormat), g_PgmData2.HedDBInf.strHumiFormat))
                        If NUD_StartHumi.Maximum >= n_temp And n_temp >= NUD_StartHumi.Minimum Then
                            NUD_StartHumi.Value = n_temp
                            NUD_StartHumi.Text = n_temp.ToString
                        End If
                    End If
                    '開始時の動作
                    ''温度
                    cmb_StartTemp.SelectedIndex = .DataIdxInf.lngStartInfTemp
                    ''湿度
                    If g_PrgInit.PrgInit.lngHumi = 1 Then
                        ' Without humidity, the start-action list gets index -1, meaning nothing
                        ' is selected.
                        cmb_StartHumi.SelectedIndex = .DataIdxInf.lngStartInfHumi
                    Else
                        cmb_StartHumi.SelectedIndex = -1
                    End If
                    ''圧力
                    If g_PrgInit.PrgInit.lngPress = 1 Then
                        ' The pressure start value comes from lngStart(6) and is scaled with the
                        ' temperature decimal count and format.
                        n_temp = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngStart(6) / 1000, g_PgmData2.HedDBInf.lngTempFormat), g_PgmData2.HedDBInf.strTempFormat))
                        If NUD_StartPress.Maximum >= n_temp And n_temp >= NUD_StartPress.Minimum Then
                            NUD_StartPress.Value = n_temp
                            NUD_StartPress.Text = n_temp.ToString
                        End If
                        cmb_StartPress.SelectedIndex = .DataIdxInf.lngStartInfPress
                    Else
                        cmb_StartPress.SelectedIndex = -1

                    End If

                    ''壁面
                    If g_PrgInit.PrgInit.lngWallTemp = 1 Then
                        ' The wall temperature start value comes from lngStart(2). Its list is
                        ' cleared to -1 when lngWallTemp is not 1.
                        n_temp = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngStart(2) / 1000, g_PgmData2.HedDBInf.lngTempFormat), g_PgmData2.HedDBInf.strTempFormat))
                        If NUD_StartWallTemp.Maximum >= n_temp And n_temp >= NUD_StartWallTemp.Minimum Then
                            NUD_StartWallTemp.Value = n_temp
                            NUD_StartWallTemp.Text = n_temp.ToString
                        End If
                        cmb_StartWallTemp.SelectedIndex = .DataIdxInf.lngStartInfWallTemp
                    Else
                        cmb_StartWallTemp.SelectedIndex = -1

                    End If


                    '===================================
                    '異常設定
                    If g_PrgInit.PrgInit.lngPrgDataType <> 1 Then
                        If (.HedDBInf.lngFuncCheck And &H1) <> 0 Then
                            grb_WarnTemp.Enabled = .HedDBInf.blnWarnMin(0) OrElse .HedDBInf.blnWarnMax(0)
                            NUD_WarnTempMin.Enabled = .HedDBInf.blnWarnMin(0)
                            NUD_WarnTempMax.Enabled = .HedDBInf.blnWarnMax(0)
                            grb_WarnHumi.Enabled = .HedDBInf.blnWarnMin(1) OrElse .HedDBInf.blnWarnMax(1)
                            NUD_WarnHumiMin.Enabled = .HedDBInf.blnWarnMin(1)
                            NUD_WarnHumiMax.Enabled = .HedDBInf.blnWarnMax(1)
                            grb_WarnDevTemp.Enabled = .HedDBInf.blnWarnDevMin(0) OrElse .HedDBInf.blnWarnDevMax(0)
                            NUD_WarnDevTempMin.Enabled = .HedDBInf.blnWarnDevMin(0)
                            NUD_WarnDevTempMax.Enabled = .HedDBInf.blnWarnDevMax(0)
                            grb_WarnDevHumi.Enabled = .HedDBInf.blnWarnDevMin(1) OrElse .HedDBInf.blnWarnDevMax(1)
                            NUD_WarnDevHumiMin.Enabled = .HedDBInf.blnWarnDevMin(1)
                            NUD_WarnDevHumiMax.Enabled = .HedDBInf.blnWarnDevMax(1)
                        Else
                            grb_WarnTemp.Enabled = True
                            NUD_WarnTempMin.Enabled = True
                            NUD_WarnTempMax.Enabled = True
                            grb_WarnHumi.Enabled = (g_PrgInit.PrgInit.lngHumi <> 0)
                            NUD_WarnHumiMin.Enabled = (g_PrgInit.PrgInit.lngHumi <> 0)
                            NUD_WarnHumiMax.Enabled = (g_PrgInit.PrgInit.lngHumi <> 0)
                            grb_WarnDevTemp.Enabled = True
                            NUD_WarnDevTempMin.Enabled = False
                            NUD_WarnDevTempMax.Enabled = True
                            grb_WarnDevHumi.Enabled = False
                            NUD_WarnDevHumiMin.Enabled = False
                            NUD_WarnDevHumiMax.Enabled = False
                            NUD_WarnDevWallTempMax.Enabled = False
                        End If
                    Else
                        grb_WarnTemp.Enabled = False
                        grb_WarnHumi.Enabled = False
                        grb_WarnDevTemp.Enabled = False
                        grb_WarnDevHumi.Enabled = False
                    End If

                    ' The values are written after the enabling above, so a disabled spinner shows
                    ' empty text while its Value still holds the loaded number. For example,
                    ' lngWarnMax(0) = 80000 on a disabled control gives Value 80 and Text "".
                    n_temp = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnMax(0) / 1000, g_PgmData2.HedDBInf.lngTempFormat), g_PgmData2.HedDBInf.strTempFormat))
                    If NUD_WarnTempMax.Maximum >= n_temp And n_temp >= NUD_WarnTempMax.Minimum Then
                        NUD_WarnTempMax.Value = n_temp
                        NUD_WarnTempMax.Text = If(NUD_WarnTempMax.Enabled, n_temp.ToString, "")
                    End If
                    n_temp = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnMin(0) / 1000, g_PgmData2.HedDBInf.lngTempFormat), g_PgmData2.HedDBInf.strTempFormat))
                    If NUD_WarnTempMin.Maximum >= n_temp And n_temp >= NUD_WarnTempMin.Minimum Then
                        NUD_WarnTempMin.Value = n_temp
                        NUD_WarnTempMin.Text = If(NUD_WarnTempMin.Enabled, n_temp.ToString, "")
                    End If
                    n_temp = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnDevMax(0) / 1000, g_PgmData2.HedDBInf.lngTempFormat), g_PgmData2.HedDBInf.strTempFormat))
                    If NUD_WarnDevTempMax.Maximum >= n_temp And n_temp >= NUD_WarnDevTempMax.Minimum Then
                        NUD_WarnDevTempMax.Value = n_temp
                        NUD_WarnDevTempMax.Text = If(NUD_WarnDevTempMax.Enabled, n_temp.ToString, "")
                    End If
                    n_temp = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnDevMin(0) / 1000, g_PgmData2.HedDBInf.lngTempFormat), g_PgmData2.HedDBInf.strTempFormat))
                    If NUD_WarnDevTempMin.Maximum >= n_temp And n_temp >= NUD_WarnDevTempMin.Minimum Then
                        NUD_WarnDevTempMin.Value = n_temp
                        NUD_WarnDevTempMin.Text = If(NUD_WarnDevTempMin.Enabled, n_temp.ToString, "")
                    End If

                    ' Humidity warning limits are loaded whatever lngHumi is, unlike the start
                    ' humidity. Out-of-range values are skipped by the same range check.
                    n_temp = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnMax(1) / 1000, g_PgmData2.HedDBInf.lngHumiFormat), g_PgmData2.HedDBInf.strHumiFormat))
                    If NUD_WarnHumiMax.Maximum >= n_temp And n_temp >= NUD_WarnHumiMax.Minimum Then
                        NUD_WarnHumiMax.Value = n_temp
                        NUD_WarnHumiMax.Text = If(NUD_WarnHumiMax.Enabled, n_temp.ToString, "")
                    End If
                    n_temp = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnMin(1) / 1000, g_PgmData2.HedDBInf.lngHumiFormat), g_PgmData2.HedDBInf.strHumiFormat))
                    If NUD_WarnHumiMin.Maximum >= n_temp And n_temp >= NUD_WarnHumiMin.Minimum Then
                        NUD_WarnHumiMin.Value = n_temp
                        NUD_WarnHumiMin.Text = If(NUD_WarnHumiMin.Enabled, n_temp.ToString, "")
                    End If
                    n_temp = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnDevMax(1) / 1000, g_PgmData2.HedDBInf.lngHumiFormat), g_PgmData2.HedDBInf.strHumiFormat))
                    If NUD_WarnDevHumiMax.Maximum >= n_temp And n_temp >= NUD_WarnDevHumiMax.Minimum Then
                        NUD_WarnDevHumiMax.Value = n_temp
                        NUD_WarnDevHumiMax.Text = If(NUD_WarnDevHumiMax.Enabled, n_temp.ToString, "")
                    End If
                    n_temp = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnDevMin(1) / 1000, g_PgmData2.HedDBInf.lngHumiFormat), g_PgmData2.HedDBInf.strHumiFormat))
                    If NUD_WarnDevHumiMin.Maximum >= n_temp And n_temp >= NUD_WarnDevHumiMin.Minimum Then
                        NUD_WarnDevHumiMin.Value = n_temp
                        NUD_WarnDevHumiMin.Text = If(NUD_WarnDevHumiMin.Enabled, n_temp.ToString, "")
                    End If
                    '圧力
                    If g_PrgInit.PrgInit.lngPress = 1 Then
                        ' Pressure limits use index 6 and wall limits use index 2 of the same
                        ' arrays. Both are scaled with the temperature format and loaded only when
                        ' that sensor flag is 1.
                        n_temp = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnMax(6) / 1000, g_PgmData2.HedDBInf.lngTempFormat), g_PgmData2.HedDBInf.strTempFormat))
                        If NUD_WarnPressMax.Maximum >= n_temp And n_temp >= NUD_WarnPressMax.Minimum Then
                            NUD_WarnPressMax.Value = n_temp
                            NUD_WarnPressMax.Text = If(NUD_WarnPressMax.Enabled, n_temp.ToString, "")
                        End If
                        n_temp = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnMin(6) / 1000, g_PgmData2.HedDBInf.lngTempFormat), g_PgmData2.HedDBInf.strTempFormat))
                        If NUD_WarnPressMin.Maximum >= n_temp And n_temp >= NUD_WarnPressMin.Minimum Then
                            NUD_WarnPressMin.Value = n_temp
                            NUD_WarnPressMin.Text = If(NUD_WarnPressMin.Enabled, n_temp.ToString, "")
                        End If
                        n_temp = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnDevMax(6) / 1000, g_PgmData2.HedDBInf.lngTempFormat), g_PgmData2.HedDBInf.strTempFormat))
                        If NUD_WarnDevPressMax.Maximum >= n_temp And n_temp >= NUD_WarnDevPressMax.Minimum Then
                            NUD_WarnDevPressMax.Value = n_temp
                            NUD_WarnDevPressMax.Text = If(NUD_WarnDevPressMax.Enabled, n_temp.ToString, "")
                        End If
                        n_temp = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnDevMin(6) / 1000, g_PgmData2.HedDBInf.lngTempFormat), g_PgmData2.HedDBInf.strTempFormat))
                        If NUD_WarnDevPressMin.Maximum >= n_temp And n_temp >= NUD_WarnDevPressMin.Minimum Then
                            NUD_WarnDevPressMin.Value = n_temp
                            NUD_WarnDevPressMin.Text = If(NUD_WarnDevPressMin.Enabled, n_temp.ToString, "")
                        End If
                    End If
                    '壁面
                    If g_PrgInit.PrgInit.lngWallTemp = 1 Then
                        n_temp = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnMax(2) / 1000, g_PgmData2.HedDBInf.lngTempFormat), g_PgmData2.HedDBInf.strTempFormat))
                        If NUD_WarnWallTempMax.Maximum >= n_temp And n_temp >= NUD_WarnWallTempMax.Minimum Then
                            NUD_WarnWallTempMax.Value = n_temp
                            NUD_WarnWallTempMax.Text = If(NUD_WarnWallTempMax.Enabled, n_temp.ToString, "")
                        End If
                        n_temp = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnMin(2) / 1000, g_PgmData2.HedDBInf.lngTempFormat), g_PgmData2.HedDBInf.strTempFormat))
                        If NUD_WarnWallTempMin.Maximum >= n_temp And n_temp >= NUD_WarnWallTempMin.Minimum Then
                            NUD_WarnWallTempMin.Value = n_temp
                            NUD_WarnWallTempMin.Text = If(NUD_WarnWallTempMin.Enabled, n_temp.ToString, "")
                        End If
                        n_temp = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnDevMax(2) / 1000, g_PgmData2.HedDBInf.lngTempFormat), g_PgmData2.HedDBInf.strTempFormat))
                        If NUD_WarnDevWallTempMax.Maximum >= n_temp And n_temp >= NUD_WarnDevWallTempMax.Minimum Then
                            NUD_WarnDevWallTempMax.Value = n_temp
                            NUD_WarnDevWallTempMax.Text = If(NUD_WarnDevWallTempMax.Enabled, n_temp.ToString, "")
                        End If
                        n_temp = Val(Format(GetRoundDownVal(g_PgmData2.DataIdxInf.lngWarnDevMin(2) / 1000, g_PgmData2.HedDBInf.lngTempFormat), g_PgmData2.HedDBInf.strTempFormat))
                        If NUD_WarnDevWallTempMin.Maximum >= n_temp And n_temp >= NUD_WarnDevWallTempMin.Minimum Then
                            NUD_WarnDevWallTempMin.Value = n_temp
                            NUD_WarnDevWallTempMin.Text = If(NUD_WarnDevWallTempMin.Enabled, n_temp.ToString, "")
                        End If
                    End If
                    '===================================

                    If IsNumeric(.str_GTempMax) Then
                        NUD_GTempMax.Value = CDec(.str_GTempMax)
                    End If
                    If IsNumeric(.str_GTempMin) Then
                        NUD_GTempMin.Value = CDec(.str_GTempMin)
                    End If
                    ' From here on, controls are no longer being filled from the file, so the
                    ' title and decimal-place changes below happen with this flag already False.
                    BleLoadChanged = False

                    ' The extension comparison ignores case, so "A.PGM" and "a.pgm" both get the
                    ' EDIT_TI title. Any other extension gets EDIT_TI_X.
                    If Path.GetExtension(g_PgmData2.strPgmNameFull).ToLower <> ".pgm".ToLower Then
                        Me.Text = rm.getString("EDIT_TI_X") & " - " & Path.GetFileName(g_PgmData2.strPgmNameFull).Trim()
                    Else
                        Me.Text = rm.getString("EDIT_TI") & " - " & Path.GetFileName(g_PgmData2.strPgmNameFull).Trim()
                    End If
                End With
                ' Decimal places follow the header. The temperature count applies to temperature,
                ' G temperature, pressure and wall spinners, and the humidity count applies only
                ' to the humidity spinners.
                NUD_StartTemp.DecimalPlaces = g_PgmData2.HedDBInf.lngTempFormat
                NUD_WarnTempMax.DecimalPlaces = g_PgmData2.HedDBInf.lngTempFormat
                NUD_WarnTempMin.DecimalPlaces = g_PgmData2.HedDBInf.lngTempFormat
                NUD_WarnDevTempMax.DecimalPlaces = g_PgmData2.HedDBInf.lngTempFormat
                NUD_WarnDevTempMin.DecimalPlaces = g_PgmData2.HedDBInf.lngTempFormat
                NUD_GTempMin.DecimalPlaces = g_PgmData2.HedDBInf.lngTempFormat
                NUD_GTempMax.DecimalPlaces = g_PgmData2.HedDBInf.lngTempFormat

                NUD_StartHumi.DecimalPlaces = g_PgmData2.HedDBInf.lngHumiFormat
                NUD_WarnHumiMax.DecimalPlaces = g_PgmData2.HedDBInf.lngHumiFormat
                NUD_WarnHumiMin.DecimalPlaces = g_PgmData2.HedDBInf.lngHumiFormat
                NUD_WarnDevHumiMax.DecimalPlaces = g_PgmData2.HedDBInf.lngHumiFormat
                NUD_WarnDevHumiMin.DecimalPlaces = g_PgmData2.HedDBInf.lngHumiFormat

                NUD_StartPress.DecimalPlaces = g_PgmData2.HedDBInf.lngTempFormat
                NUD_WarnPressMax.DecimalPlaces = g_PgmData2.HedDBInf.lngTempFormat
                NUD_WarnPressMin.DecimalPlaces = g_PgmData2.HedDBInf.lngTempFormat
                NUD_WarnDevPressMax.DecimalPlaces = g_PgmData2.HedDBInf.lngTempFormat
                NUD_WarnDevPressMin.DecimalPlaces = g_PgmData2.HedDBInf.lngTempFormat

                NUD_StartWallTemp.DecimalPlaces = g_PgmData2.HedDBInf.lngTempFormat
                NUD_WarnWallTempMax.DecimalPlaces = g_PgmData2.HedDBInf.lngTempFormat
                NUD_WarnWallTempMin.DecimalPlaces = g_PgmData2.HedDBInf.lngTempFormat
                NUD_WarnDevWallTempMax.DecimalPlaces = g_PgmData2.HedDBInf.lngTempFormat
                NUD_WarnDevWallTempMin.DecimalPlaces = g_PgmData2.HedDBInf.lngTempFormat

                ListMoveCancel = False
                ' The list scroll returns to position 1 on every successful load. ListMove is
                ' called explicitly with that position only for a visible load.
                VSB_List.Value = 1
                If blnVisible Then
                    ListMove(VSB_List.Value)
                End If

                ' g_PgmData2Old is assigned only after the form is filled, so it includes
                ' corrections made here, such as the lngExit rewrite to 1.
                g_PgmData2Old = g_PgmData2

                ' The change flag is cleared because the form now reflects the file just read.
                BleChagePrg = False 'クリア

                Me.Cursor = Cursors.Default
                ' This is the only place the result becomes True.
                Load_PRGDATA = True

            End If
        Catch ex As Exception
            ' This block is reached by exceptions from the reader or from setting controls. The
            ' cursor is restored and the result stays False. Controls already written before the
            ' exception keep their new values, and g_PgmData2Old is not assigned.
            Me.Cursor = Cursors.Default
            MessageBox.Show(ex.StackTrace & ":" & ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Finally runs on every path, including reader errors and exceptions that never reach
            ' the earlier reset.
            ListMoveCancel = False
        End Try

    End Function

End Class
End Namespace
