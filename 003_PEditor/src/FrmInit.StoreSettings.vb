' Copies what the user entered on the initial-settings form into a program-settings record and
' into shared program data. GetDispInit reads each limit box and option checkbox into the PRG_Init
' passed by reference. When a box is empty it stores a fixed default or a helper result instead,
' and it builds a comma list of the ticked TS numbers. SetOKPrgData then writes default warning
' limits and warning enable flags into the global g_PgmData2 or g_PgmData3, chosen by the program
' type held in g_PrgInit. Both methods read control state directly, and GetDispInit holds the
' shared g_bleTSSetData flag True while it builds the TS list.
Partial Public Class FrmInit
    Inherits System.Windows.Forms.Form

#Region "データを1つにまとめる（Init）"
    ''' <summary>データを1つにまとめる（Init）</summary>
    Private Sub GetDispInit(ByRef objPRGinit As PRG_Init)
        ' Becomes True only when the loop finds at least one ticked, enabled TS box; if it stays
        ' False, the OFF text is stored below.
        Dim blnTS As Boolean = False
        Dim Cnt As Integer  ''<----- V4.2.0.0⑩
        With objPRGinit
            ' The chamber type is taken from the displayed text only when the record has no type
            ' yet (0). A record that already carries a type keeps it, whatever the text box says.
            If .lngType = 0 Then
                ' The text is compared with three resource strings in order: CHAMBER_A gives
                ' ThermoHygro, CHAMBER_B gives Custom and CHAMBER_C gives Tri. Any other text,
                ' including an empty box, falls through to Mta.
                .lngType = IIf(Me.txt_Chamber.Text = rm.getString("CHAMBER_A"), enmPGDATA_TYPE.ThermoHygro, IIf(Me.txt_Chamber.Text = rm.getString("CHAMBER_B"), enmPGDATA_TYPE.Custom, IIf(Me.txt_Chamber.Text = rm.getString("CHAMBER_C"), enmPGDATA_TYPE.Tri, enmPGDATA_TYPE.Mta)))  ''<---- V4.10.00①
            End If  ''---add  2011/06/09 --------------------------------------------------------->
            ' An empty box stores the fixed default 800.0 but leaves lngDspTempMax untouched, so
            ' the display field changes only when the user entered a value. The limits below
            ' follow the same pattern.
            If Me.NUD_TempMax.Text = "" Then
                .lngTempMax = 800.0
            Else
                .lngTempMax = Me.NUD_TempMax.Value
                .lngDspTempMax = Me.NUD_TempMax.Value   ''<---- Ver2.4.0.0⑩ 2013.03.02
            End If
            If Me.NUD_TempMin.Text = "" Then
                .lngTempMin = -100.0
            Else
                .lngTempMin = Me.NUD_TempMin.Value
                .lngDspTempMin = Me.NUD_TempMin.Value   ''<---- Ver2.4.0.0⑩ 2013.03.02
            End If
            ' The test is on the main TempMax box, not the warning box. With TempMax empty, the
            ' warning max becomes 800.0 + 10.0 = 810.0; otherwise NUD_TempWarnMax is read as it
            ' is.
            If Me.NUD_TempMax.Text = "" Then
                .sngWarnTempMax = .lngTempMax + 10.0
            Else
                .sngWarnTempMax = Me.NUD_TempWarnMax.Value
            End If
            ' Same rule for the minimum: with TempMin empty, the warning min becomes -100.0 - 10.0
            ' = -110.0.
            If Me.NUD_TempMin.Text = "" Then
                .sngWarnTempMin = .lngTempMin - 10.0
            Else
                .sngWarnTempMin = Me.NUD_TempWarnMin.Value
            End If
            ' Humidity limits are written only when humidity is ticked. When it is clear, the
            ' record keeps whatever humidity limits it already had.
            .lngHumi = IIf(Me.chk_Humi.Checked = True, 1, 0)
            If .lngHumi = 1 Then
                If Me.NUD_HumiMax.Text = "" Then
                    .lngHumiMax = 100.0
                Else
                    .lngHumiMax = Me.NUD_HumiMax.Value
                    .lngDspHumiMax = Me.NUD_HumiMax.Value   ''<---- Ver2.4.0.0⑩ 2013.03.02
                End If
                If Me.NUD_HumiMin.Text = "" Then
                    .lngHumiMin = 0.0
                Else
                    .lngHumiMin = Me.NUD_HumiMin.Value
                    .lngDspHumiMin = Me.NUD_HumiMin.Value
                End If
                If Me.NUD_HumiWarnMax.Text = "" Then
                    ' Humidity warning limits default to the operating limits themselves, not ±10.
                    ' With all four humidity boxes empty, both ranges become 0.0 to 100.0.
                    .lngWarnHumiMax = .lngHumiMax
                Else
                    .lngWarnHumiMax = Me.NUD_HumiWarnMax.Value
                End If
                If Me.NUD_HumiWarnMin.Text = "" Then
                    .lngWarnHumiMin = .lngHumiMin
                Else
                    .lngWarnHumiMin = Me.NUD_HumiWarnMin.Value
                End If
            End If
            ' lngRef is 1 only when the feature is ticked and a combo entry other than the first
            ' is selected. The raw index is kept separately in lngRefCnt.
            If Me.chk_Ref.Checked = True Then      ''<---- 変更Ver1.3.3 2005.02.16
                If Me.cmb_Ref.SelectedIndex = 0 Then
                    .lngRef = 0
                Else
                    .lngRef = 1
                End If
                .lngRefCnt = Me.cmb_Ref.SelectedIndex  '' 20081118 参加設定
            Else
                ' When the feature is unticked, lngRefCnt is not reset and keeps the count the
                ' record already had.
                .lngRef = 0
            End If
            .lngSample = IIf(Me.chk_Sample.Checked = True, 1, 0)
            .lngWind = IIf(Me.chk_Wind.Checked = True, 1, 0)                ''add start 2006/2/18
            .lngHeater = IIf(Me.chk_Heater.Checked = True, 1, 0)
            .lngDehu = IIf(Me.chk_Dehu.Checked = True, 1, 0)
            .lngSubHu = IIf(Me.chk_SubHu.Checked = True, 1, 0)
            ' These flags store enmPGDATA_VALIDSET values rather than the literal 1/0 used by the
            ' flags just above.
            .lngAutoDrain = IIf(Me.chk_AutoDrain.Checked = True, enmPGDATA_VALIDSET.SetON, enmPGDATA_VALIDSET.SetOFF)    ''<---- 変更 追加 2005.02.11
            .lngCngRate = IIf(Me.chk_ChangeRate.Checked = True, enmPGDATA_VALIDSET.SetON, enmPGDATA_VALIDSET.SetOFF)    '' **5.4.0.9⑤
            .lngProdTempMon = IIf(Me.chk_ProdTempMon.Checked = True, enmPGDATA_VALIDSET.SetON, enmPGDATA_VALIDSET.SetOFF)    ''<---- 変更 追加 2011.08.16
            .lngAtReturn = IIf(Me.chk_AtReturn.Checked = True, enmPGDATA_VALIDSET.SetON, enmPGDATA_VALIDSET.SetOFF)    ''<---- 変更 追加 2011.10.06
            .lngHumiPressCtrl = IIf(Me.chk_HumiPressCtrl.Checked = True, enmPGDATA_VALIDSET.SetON, enmPGDATA_VALIDSET.SetOFF)    '' 2017.04.06
            ' A ticked optProfile stores SetProfile; any other state stores SetAll.
            .lngPrgDataType = IIf(Me.optProfile.Checked = True, enmPGDATA_PRGDATATYPE.SetProfile, enmPGDATA_PRGDATATYPE.SetAll)    ''add 2006/02/09
            .lngPress = IIf(Me.chk_Press.Checked = True, 1, 0)        ''<---- Ver3.5.6.0① 2008.08.19
            ' Pressure follows the humidity pattern with two differences. Empty max and
            ' warning-max boxes take their values from GetPressMax and GetWarnPressMax, and an
            ' empty warning min copies the stored min.
            If .lngPress = 1 Then
                If Me.NUD_PressMax.Text = "" Then
                    .lngPressMax = GetPressMax()
                Else
                    .lngPressMax = Me.NUD_PressMax.Value
                    .lngDspPressMax = Me.NUD_PressMax.Value
                End If
                If Me.NUD_PressMin.Text = "" Then
                    .lngPressMin = 0.0
                Else
                    .lngPressMin = Me.NUD_PressMin.Value
                    .lngDspPressMin = Me.NUD_PressMin.Value
                End If
                If Me.NUD_PressWarnMax.Text = "" Then
                    .lngWarnPressMax = GetWarnPressMax()
                Else
                    .lngWarnPressMax = Me.NUD_PressWarnMax.Value
                End If
                If Me.NUD_PressWarnMin.Text = "" Then
                    .lngWarnPressMin = .lngPressMin
                Else
                    .lngWarnPressMin = Me.NUD_PressWarnMin.Value
                End If
            End If
            .lngWallTemp = IIf(Me.chk_WallTemp.Checked = True, 1, 0)    ''<----- 追加 2006/07/28
            ' This block is gated by the flag already held in the global g_PrgInit.PrgInit, not by
            ' the .lngWallTemp value written just above.
            If g_PrgInit.PrgInit.lngWallTemp = 1 Then
                If Me.NUD_WallTempMax.Text = "" Then
                    ' Wall temperature uses the same 800.0 / -100.0 defaults as chamber
                    ' temperature. Its warning limits default to the limits themselves, and no
                    ' display fields are written.
                    .lngWallTempMax = 800.0
                Else
                    .lngWallTempMax = Me.NUD_WallTempMax.Value
                End If
                If Me.NUD_WallTempMin.Text = "" Then
                    .lngWallTempMin = -100.0
                Else
                    .lngWallTempMin = Me.NUD_WallTempMin.Value
                End If
                If Me.NUD_WallTempWarnMax.Text = "" Then
                    .lngWarnWallTempMax = .lngWallTempMax
                Else
                    .lngWarnWallTempMax = Me.NUD_WallTempWarnMax.Value
                End If
                If Me.NUD_WallTempWarnMin.Text = "" Then
                    .lngWarnWallTempMin = .lngWallTempMin
                Else
                    .lngWarnWallTempMin = Me.NUD_WallTempWarnMin.Value
                End If
            End If

            ''<---- 追加 2006/06/20 ---------------------------------->
            '================================================================================
            '2019.08.29 ADD
            '================================================================================
            g_bleTSSetData = True     ''<----- V4.2.0.0⑩

            ' The "Not" checkbox overrides the individual TS boxes and stores the resource OFF
            ' text.
            If Me.chk_TS_Not.Checked Then
                .strTS = rm.getString("OFF_F")
            Else
                .strTS = ""
                ' Builds the list from boxes 1 to 16 in ascending order; ticking 2, 5 and 16 gives
                ' "2,5,16". Chk_TS is indexed from 1.
                For Cnt = 1 To 16
                    ' A box that is ticked but disabled is skipped and never appears in the list.
                    If Chk_TS(Cnt).Checked = True AndAlso Chk_TS(Cnt).Enabled = True Then
                        blnTS = True
                        ' The comma is added only when the list already holds a number, so there
                        ' is no leading or trailing separator.
                        If .strTS.Length > 0 Then
                            .strTS &= ","
                        End If
                        .strTS &= Cnt.ToString
                    End If
                Next
                ' With no enabled box ticked, the result is the same OFF text as the "Not" option,
                ' never an empty string.
                If blnTS = False Then
                    .strTS = rm.getString("OFF_F")
                End If
            End If

            ' Cleared only after the TS string is final, so the flag is True for the whole
            ' construction.
            g_bleTSSetData = False     ''<----- V4.2.0.0⑩

        End With
    End Sub
#End Region

    ''' <summary>
    ''' Reads the type from g_PrgInit rather than from the form. Only ThermoHygro and Mta have
    ''' branches; for Custom, Tri or any other type the shared data is left unchanged.
    ''' </summary>
    Private Sub SetOKPrgData()
        Dim lngType As Long = g_PrgInit.PrgInit.lngType
        Dim lngPrgDataType As Long = IIf(optProfile.Checked = True, enmPGDATA_PRGDATATYPE.SetProfile, enmPGDATA_PRGDATATYPE.SetAll)


        Select Case lngType

            Case enmPGDATA_TYPE.ThermoHygro

                ' With changeType set, the wall-temperature warning values are reset to defaults
                ' even if the wall-temperature box is enabled.
                If changeType = True Then
                    ' Warning values are stored scaled by 1000, so 190.0 becomes 190000 and a
                    ' ±10.0 deviation band becomes 10000.
                    g_PgmData2.DataIdxInf.lngWarnMax(enmPGDATA_WARNIDX.WALLTEMP) = 190.0 * 1000.0
                    g_PgmData2.DataIdxInf.lngWarnMin(enmPGDATA_WARNIDX.WALLTEMP) = -50.0 * 1000.0
                    g_PgmData2.DataIdxInf.lngWarnDevMax(enmPGDATA_WARNIDX.WALLTEMP) = 10.0 * 1000.0
                    g_PgmData2.DataIdxInf.lngWarnDevMin(enmPGDATA_WARNIDX.WALLTEMP) = 10.0 * 1000.0
                End If

                ' When a limit box is disabled, fixed defaults are written for that quantity. When
                ' it is enabled, this method leaves that quantity's warning values as they are.
                If (NUD_TempMax.Enabled = False) Then

                    g_PgmData2.DataIdxInf.lngWarnMax(enmPGDATA_WARNIDX.TEMP) = 190.0 * 1000.0
                    g_PgmData2.DataIdxInf.lngWarnMin(enmPGDATA_WARNIDX.TEMP) = -50.0 * 1000.0
                    g_PgmData2.DataIdxInf.lngWarnDevMax(enmPGDATA_WARNIDX.TEMP) = 10.0 * 1000.0
                    g_PgmData2.DataIdxInf.lngWarnDevMin(enmPGDATA_WARNIDX.TEMP) = 10.0 * 1000.0
                End If

                If (NUD_HumiMax.Enabled = False) Then

                    g_PgmData2.DataIdxInf.lngWarnMax(enmPGDATA_WARNIDX.HUMI) = 100.0 * 1000.0
                    g_PgmData2.DataIdxInf.lngWarnMin(enmPGDATA_WARNIDX.HUMI) = 0.0 * 1000.0
                    g_PgmData2.DataIdxInf.lngWarnDevMax(enmPGDATA_WARNIDX.HUMI) = 10.0 * 1000.0
                    g_PgmData2.DataIdxInf.lngWarnDevMin(enmPGDATA_WARNIDX.HUMI) = 10.0 * 1000.0
                End If

                If (NUD_PressMax.Enabled = False) Then
                    g_PgmData2.DataIdxInf.lngWarnMax(enmPGDATA_WARNIDX.PRESS) = 110.0 * 1000.0
                    ' Pressure min is 0, and its deviation band is 4.0 × 1000 = 4000, narrower
                    ' than the 10000 used for the other quantities.
                    g_PgmData2.DataIdxInf.lngWarnMin(enmPGDATA_WARNIDX.PRESS) = 0.0
                    g_PgmData2.DataIdxInf.lngWarnDevMax(enmPGDATA_WARNIDX.PRESS) = 4.0 * 1000.0
                    g_PgmData2.DataIdxInf.lngWarnDevMin(enmPGDATA_WARNIDX.PRESS) = 4.0 * 1000.0
                End If

                '' 20100402 壁面対応
                If (NUD_WallTempMax.Enabled = False) Then

                    g_PgmData2.DataIdxInf.lngWarnMax(enmPGDATA_WARNIDX.WALLTEMP) = 190.0 * 1000.0
                    g_PgmData2.DataIdxInf.lngWarnMin(enmPGDATA_WARNIDX.WALLTEMP) = -50.0 * 1000.0
                    g_PgmData2.DataIdxInf.lngWarnDevMax(enmPGDATA_WARNIDX.WALLTEMP) = 10.0 * 1000.0
                    g_PgmData2.DataIdxInf.lngWarnDevMin(enmPGDATA_WARNIDX.WALLTEMP) = 10.0 * 1000.0
                End If

                ' Stored as the integer 1 or 0 rather than a Boolean.
                g_PgmData2.HedDBInf.lngFuncCheck = If(chk_FuncCheck.Checked = True, 1, 0)

                ' The per-quantity Boolean enables come straight from the checkboxes, whether or
                ' not the limit boxes are enabled. They are then packed into the bitmasks below.
                g_PgmData2.HedDBInf.blnWarnMin(enmPGDATA_WARNIDX.TEMP) = chk_WarnTempMin.Checked
                g_PgmData2.HedDBInf.blnWarnMax(enmPGDATA_WARNIDX.TEMP) = chk_WarnTempMax.Checked
                g_PgmData2.HedDBInf.blnWarnDevMin(enmPGDATA_WARNIDX.TEMP) = chk_WarnDevTempMin.Checked
                g_PgmData2.HedDBInf.blnWarnDevMax(enmPGDATA_WARNIDX.TEMP) = chk_WarnDevTempMax.Checked
                g_PgmData2.HedDBInf.blnWarnMin(enmPGDATA_WARNIDX.HUMI) = chk_WarnHumiMin.Checked
                g_PgmData2.HedDBInf.blnWarnMax(enmPGDATA_WARNIDX.HUMI) = chk_WarnHumiMax.Checked
                g_PgmData2.HedDBInf.blnWarnDevMin(enmPGDATA_WARNIDX.HUMI) = chk_WarnDevHumiMin.Checked
                g_PgmData2.HedDBInf.blnWarnDevMax(enmPGDATA_WARNIDX.HUMI) = chk_WarnDevHumiMax.Checked
                g_PgmData2.HedDBInf.blnWarnMin(enmPGDATA_WARNIDX.PRESS) = chk_WarnPressMin.Checked
                g_PgmData2.HedDBInf.blnWarnMax(enmPGDATA_WARNIDX.PRESS) = chk_WarnPressMax.Checked
                g_PgmData2.HedDBInf.blnWarnDevMin(enmPGDATA_WARNIDX.PRESS) = chk_WarnDevPressMin.Checked
                g_PgmData2.HedDBInf.blnWarnDevMax(enmPGDATA_WARNIDX.PRESS) = chk_WarnDevPressMax.Checked
                g_PgmData2.HedDBInf.blnWarnMin(enmPGDATA_WARNIDX.WALLTEMP) = chk_WarnWallTempMin.Checked
                g_PgmData2.HedDBInf.blnWarnMax(enmPGDATA_WARNIDX.WALLTEMP) = chk_WarnWallTempMax.Checked
                g_PgmData2.HedDBInf.blnWarnDevMin(enmPGDATA_WARNIDX.WALLTEMP) = chk_WarnDevWallTempMin.Checked
                g_PgmData2.HedDBInf.blnWarnDevMax(enmPGDATA_WARNIDX.WALLTEMP) = chk_WarnDevWallTempMax.Checked

                ''<---- 蒸留機Ver21  2019/07/09 ---->
                g_PgmData2.HedDBInf.lngWarnMin = IIf(g_PgmData2.HedDBInf.blnWarnMin(enmPGDATA_WARNIDX.TEMP) = True, 1L, 0) + _
                                                   IIf(g_PgmData2.HedDBInf.blnWarnMin(enmPGDATA_WARNIDX.HUMI) = True, 2L, 0) + _
                                                   IIf(g_PgmData2.HedDBInf.blnWarnMin(enmPGDATA_WARNIDX.PRESS) = True, 64L, 0) + _
                                                   IIf(g_PgmData2.HedDBInf.blnWarnMin(enmPGDATA_WARNIDX.WALLTEMP) = True, 4L, 0)
                ' Each mask adds a fixed weight per ticked quantity: temperature 1, humidity 2,
                ' wall temperature 4, pressure 64. Temperature and pressure ticked give 1 + 64 =
                ' 65, and nothing ticked gives 0. The min mask above and the max, deviation-min
                ' and deviation-max masks all use these same weights.
                g_PgmData2.HedDBInf.lngWarnMax = IIf(g_PgmData2.HedDBInf.blnWarnMax(enmPGDATA_WARNIDX.TEMP) = True, 1L, 0) + _
                                                   IIf(g_PgmData2.HedDBInf.blnWarnMax(enmPGDATA_WARNIDX.HUMI) = True, 2L, 0) + _
                                                   IIf(g_PgmData2.HedDBInf.blnWarnMax(enmPGDATA_WARNIDX.PRESS) = True, 64L, 0) + _
                                                   IIf(g_PgmData2.HedDBInf.blnWarnMax(enmPGDATA_WARNIDX.WALLTEMP) = True, 4L, 0)
                g_PgmData2.HedDBInf.lngWarnDevMin = IIf(g_PgmData2.HedDBInf.blnWarnDevMin(enmPGDATA_WARNIDX.TEMP) = True, 1L, 0) + _
                                                       IIf(g_PgmData2.HedDBInf.blnWarnDevMin(enmPGDATA_WARNIDX.HUMI) = True, 2L, 0) + _
                                                       IIf(g_PgmData2.HedDBInf.blnWarnDevMin(enmPGDATA_WARNIDX.PRESS) = True, 64L, 0) + _
                                                       IIf(g_PgmData2.HedDBInf.blnWarnDevMin(enmPGDATA_WARNIDX.WALLTEMP) = True, 4L, 0)
                g_PgmData2.HedDBInf.lngWarnDevMax = IIf(g_PgmData2.HedDBInf.blnWarnDevMax(enmPGDATA_WARNIDX.TEMP) = True, 1L, 0) + _
                                                       IIf(g_PgmData2.HedDBInf.blnWarnDevMax(enmPGDATA_WARNIDX.HUMI) = True, 2L, 0) + _
                                                       IIf(g_PgmData2.HedDBInf.blnWarnDevMax(enmPGDATA_WARNIDX.PRESS) = True, 64L, 0) + _
                                                       IIf(g_PgmData2.HedDBInf.blnWarnDevMax(enmPGDATA_WARNIDX.WALLTEMP) = True, 4L, 0)

            ' Mta data lives in g_PgmData3. This branch handles only temperature and humidity
            ' defaults and sets no enable flags or bitmasks.
            Case enmPGDATA_TYPE.Mta

                If changeType = True Then
                    ' With changeType set, only the single entry at row 0, index iPDI_JotyoMIKUDA
                    ' of str_Data is reset.
                    g_PgmData3.str_Data(0, enmPGDATA_IDX3.iPDI_JotyoMIKUDA) = 1000.0

                End If
                ' Uses the same temperature and humidity defaults as the ThermoHygro branch,
                ' written to g_PgmData3 instead.
                If (NUD_TempMax.Enabled = False) Then

                    g_PgmData3.DataIdxInf.lngWarnMax(enmPGDATA_WARNIDX.TEMP) = 190.0 * 1000.0
                    g_PgmData3.DataIdxInf.lngWarnMin(enmPGDATA_WARNIDX.TEMP) = -50.0 * 1000.0
                    g_PgmData3.DataIdxInf.lngWarnDevMax(enmPGDATA_WARNIDX.TEMP) = 10.0 * 1000.0
                    g_PgmData3.DataIdxInf.lngWarnDevMin(enmPGDATA_WARNIDX.TEMP) = 10.0 * 1000.0
                End If

                If (NUD_HumiMax.Enabled = False) Then

                    g_PgmData3.DataIdxInf.lngWarnMax(enmPGDATA_WARNIDX.HUMI) = 100.0 * 1000.0
                    g_PgmData3.DataIdxInf.lngWarnMin(enmPGDATA_WARNIDX.HUMI) = 0.0 * 1000.0
                    g_PgmData3.DataIdxInf.lngWarnDevMax(enmPGDATA_WARNIDX.HUMI) = 10.0 * 1000.0
                    g_PgmData3.DataIdxInf.lngWarnDevMin(enmPGDATA_WARNIDX.HUMI) = 10.0 * 1000.0
                End If


        End Select

    End Sub

End Class
