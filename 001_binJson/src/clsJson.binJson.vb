''' <summary>
''' The converter's part of clsJson: Write_Json_PRG's data set without the file, and its inverse.
''' </summary>
Partial Public Class clsJson

    ''' <summary>
    ''' Fills tmpJsonData by the program's type, as Write_Json_PRG does. False for a type other than
    ''' STD, VAC or TSA.
    ''' </summary>
    Friend Function Dataset_BtoJ(ByVal tmpPgmData As g_StruPgmData, ByRef tmpJsonData As JsonPxx) As Boolean
        tmpJsonData.headder = New JsonPxxHeadder
        tmpJsonData.ctr_a = New JsonPxxCtr
        tmpJsonData.ctr_b = New JsonPxxCtr

        Select Case tmpPgmData.HedDBInf.lngType
            Case enmPGDATA_TYPE.ThermoHygro
                Call Dataset_BtoJ_STD(tmpPgmData, tmpJsonData)
            Case enmPGDATA_TYPE.Oven
                Call Dataset_BtoJ_VAC(tmpPgmData, tmpJsonData)
            Case enmPGDATA_TYPE.Cold
                Call Dataset_BtoJ_TSA(tmpPgmData, tmpJsonData)
            Case Else
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' The inverse of Dataset_BtoJ_STD/VAC/TSA, from a JSON as JsonPxxAccessor reads it: for VAC and
    ''' TSA the program's members are under index, and VAC's steps are v_steps. Fills tmpPgmData
    ''' (cleared by PgmClser) and takes the settings SaveProgramV writes from out of g_ChamberTable,
    ''' so that the saved program reads back to the same JSON. A step goes to the program table
    ''' (str_Data) as Load_Binnay_PRG shows it, from which SaveProgram_DataStep writes it. False for
    ''' another style or more steps than a program holds.
    ''' </summary>
    Friend Function Dataset_JtoB(ByVal tmpJsonData As JsonPxx, ByRef tmpPgmData As g_StruPgmData) As Boolean
        Dim p As Integer
        Dim tmpLngType As Long
        Dim tmpIdx As Object
        Dim tmpSteps() As JsonPxxStep

        Dataset_JtoB = False
        If tmpJsonData Is Nothing OrElse tmpJsonData.headder Is Nothing Then Exit Function

        Select Case tmpJsonData.headder.style
            Case cSTD
                tmpLngType = enmPGDATA_TYPE.ThermoHygro
                tmpIdx = tmpJsonData
                tmpSteps = tmpJsonData.steps
            Case cVAC
                tmpLngType = enmPGDATA_TYPE.Oven
                tmpIdx = tmpJsonData.index
                tmpSteps = tmpJsonData.v_steps
            Case cTSA
                tmpLngType = enmPGDATA_TYPE.Cold
                tmpIdx = tmpJsonData.index
                tmpSteps = tmpJsonData.steps
            Case Else
                Exit Function
        End Select
        tmpSteps = If(tmpSteps, New JsonPxxStep() {})
        If tmpIdx Is Nothing OrElse tmpSteps.Length > g_intMaxStep Then Exit Function

        g_PrgInit.PrgInit = g_ChamberTable(tmpLngType).Clone
        tmpPgmData.HedDevInf.lngType = tmpLngType

        ' The JSON holds the warning limits only. The operating limits are set to them, as
        ' Load_Binnay_PRG widens a warning limit that lies inside its operating limit.
        With tmpPgmData.HedDBInf
            .lngType = tmpLngType
            .lngWarnTempMax = tmpIdx.h_temp * 1000 : .lngTempMax = .lngWarnTempMax
            .lngWarnTempMin = tmpIdx.l_temp * 1000 : .lngTempMin = .lngWarnTempMin
            If tmpLngType = enmPGDATA_TYPE.ThermoHygro Then
                .lngWarnHumiMax = tmpJsonData.h_humi * 1000 : .lngHumiMax = .lngWarnHumiMax
                .lngWarnHumiMin = tmpJsonData.l_humi * 1000 : .lngHumiMin = .lngWarnHumiMin
            ElseIf tmpLngType = enmPGDATA_TYPE.Oven Then
                .lngWarnPressMax = tmpJsonData.index.h_pres * 1000 : .lngPressMax = .lngWarnPressMax
                .lngWarnPressMin = tmpJsonData.index.l_pres * 1000 : .lngPressMin = .lngWarnPressMin
            End If
        End With
        ' SaveProgramV writes a user program's limits from the settings.
        With g_PrgInit.PrgInit
            .lngTempMax = tmpPgmData.HedDBInf.lngTempMax / 1000
            .lngTempMin = tmpPgmData.HedDBInf.lngTempMin / 1000
            .sngWarnTempMax = tmpPgmData.HedDBInf.lngWarnTempMax / 1000
            .sngWarnTempMin = tmpPgmData.HedDBInf.lngWarnTempMin / 1000
            .lngHumiMax = tmpPgmData.HedDBInf.lngHumiMax / 1000
            .lngHumiMin = tmpPgmData.HedDBInf.lngHumiMin / 1000
            .lngWarnHumiMax = tmpPgmData.HedDBInf.lngWarnHumiMax / 1000
            .lngWarnHumiMin = tmpPgmData.HedDBInf.lngWarnHumiMin / 1000
            .lngPressMax = tmpPgmData.HedDBInf.lngPressMax / 1000
            .lngPressMin = tmpPgmData.HedDBInf.lngPressMin / 1000
            .lngWarnPressMax = tmpPgmData.HedDBInf.lngWarnPressMax / 1000
            .lngWarnPressMin = tmpPgmData.HedDBInf.lngWarnPressMin / 1000
        End With

        With tmpPgmData.DataIdxInf
            .lngPgmNo = tmpIdx.slot
            .lngStepNum = tmpSteps.Length
            .strPgmName = If(tmpIdx.name, "")
            If IsNumeric(tmpIdx.next_program) Then .lngExit_PGNo = CLng(tmpIdx.next_program)

            ' A counter of zeros is one set off (lngCountSet 1), as the routines above write it.
            Dim tmpCtr() As JsonPxxCtr = {tmpIdx.ctr_a, tmpIdx.ctr_b}
            For i As Integer = 0 To 1
                If tmpCtr(i) Is Nothing OrElse (tmpCtr(i).cycle = 0 AndAlso tmpCtr(i).start = 0 AndAlso tmpCtr(i).end_ = 0) Then
                    .Count(i).lngCountSet = 1
                Else
                    .Count(i).lngCountSet = 0
                    .Count(i).lngCount = tmpCtr(i).cycle
                    .Count(i).lngTo = tmpCtr(i).end_
                    .Count(i).lngFrom = tmpCtr(i).start
                End If
            Next

            ' An end mode the routines do not write keeps PgmClser's power off.
            Select Case tmpIdx.end_mode
                Case cOFF
                    .lngExit = gc_lngIdxExit_PowOff
                Case cSTOP
                    .lngExit = gc_lngIdxExit_Standby
                Case cROOM
                    .lngExit = gc_lngIdxExit_AtReturn
                Case cHOLD
                    .lngExit = gc_lngIdxExit_Hold
                Case cRUN
                    .lngExit = gc_lngIdxExit_NextPG
                Case cCONSTANT
                    .lngExit = gc_lngIdxExit_Constant
            End Select

            .lngStartInfTemp = GetStartMode(tmpIdx.pre_mode_temp)
            .lngStart(0) = tmpIdx.pre_temp * 1000
            If tmpLngType = enmPGDATA_TYPE.ThermoHygro Then
                .lngStartInfHumi = GetStartMode(tmpJsonData.pre_mode_humi)
                .lngStart(1) = tmpJsonData.pre_humi * 1000
            ElseIf tmpLngType = enmPGDATA_TYPE.Oven Then
                .lngStartInfPress = GetStartMode(tmpJsonData.index.pre_mode_pres)
                .lngStart(6) = tmpJsonData.index.pre_pres * 1000
            End If

            ' The index's warning values of temperature, humidity and pressure are the header's
            ' warning limits, to which Load_Binnay_PRG corrects any outside them.
            .lngWarnMin(0) = tmpPgmData.HedDBInf.lngWarnTempMin : .lngWarnMax(0) = tmpPgmData.HedDBInf.lngWarnTempMax
            .lngWarnMin(1) = tmpPgmData.HedDBInf.lngWarnHumiMin : .lngWarnMax(1) = tmpPgmData.HedDBInf.lngWarnHumiMax
            .lngWarnMin(6) = tmpPgmData.HedDBInf.lngWarnPressMin : .lngWarnMax(6) = tmpPgmData.HedDBInf.lngWarnPressMax
        End With

        For p = 1 To tmpSteps.Length
            With tmpSteps(p - 1)
                tmpPgmData.DataStepInf(p).lngStepNo = p
                ' The end values are kept in the step also where the table shows no control.
                tmpPgmData.DataStepInf(p).lngEndInf(0) = .temp * 1000
                tmpPgmData.DataStepInf(p).lngEndInf(1) = .humi * 1000
                tmpPgmData.DataStepInf(p).lngEndInf(6) = .pres * 1000

                ' STD carries no temp_ctl: its temperature is always controlled, as the editor
                ' shows it.
                If .temp_ctl OrElse tmpLngType = enmPGDATA_TYPE.ThermoHygro Then
                    tmpPgmData.str_Data(p, 1) = .temp.ToString
                Else
                    tmpPgmData.str_Data(p, 1) = rm.getString("NAS")
                End If
                tmpPgmData.str_Data(p, 7) = .hours.ToString & ":" & .minutes.ToString("00") & ":" & .secs.ToString("00")
                tmpPgmData.str_Data(p, 11) = GetOnOff(.temp_ramp)
                tmpPgmData.str_Data(p, 19) = GetOnOff(.soak_ctl)
                tmpPgmData.str_Data(p, 20) = GetOnOff(.pause)
                tmpPgmData.str_Data(p, 27) = String.Join(",", If(.time_sigs, New Integer() {}))

                If tmpLngType = enmPGDATA_TYPE.ThermoHygro Then
                    If .humi_ctl Then
                        tmpPgmData.str_Data(p, 2) = .humi.ToString
                    Else
                        tmpPgmData.str_Data(p, 2) = rm.getString("NAS")
                    End If
                    tmpPgmData.str_Data(p, 13) = GetOnOff(.humi_ramp)
                    tmpPgmData.str_Data(p, 8) = GetOnOff(.prod_ctl)
                    tmpPgmData.str_Data(p, 9) = .prod_pos.ToString
                    tmpPgmData.str_Data(p, 10) = .prod_neg.ToString
                    ' REF9 is refrigerator control AUTO; the others name the first unit's setting.
                    Select Case .refrig
                        Case REF9
                            tmpPgmData.str_Data(p, 22) = rm.getString("AUTO_F")
                        Case REF0
                            tmpPgmData.str_Data(p, 22) = rm.getString("OFF_F")
                        Case REF1
                            tmpPgmData.str_Data(p, 22) = "1"
                        Case REF3
                            tmpPgmData.str_Data(p, 22) = "2"
                        Case REF6
                            tmpPgmData.str_Data(p, 22) = "3"
                    End Select
                ElseIf tmpLngType = enmPGDATA_TYPE.Oven Then
                    ' The step's pressure is a target under usual control only.
                    Select Case .pres_ctl
                        Case cPresCtlUsualCtrl
                            tmpPgmData.str_Data(p, 5) = rm.getString("USUALCTRL")
                        Case cPresCtlAirExposure
                            tmpPgmData.str_Data(p, 5) = rm.getString("AIREXPOSURE")
                        Case cPresCtlVacuuming
                            tmpPgmData.str_Data(p, 5) = rm.getString("VACUUMING")
                        Case cPresCtlInert
                            tmpPgmData.str_Data(p, 5) = rm.getString("INERT")
                        Case Else
                            tmpPgmData.str_Data(p, 5) = rm.getString("OFF_F")
                    End Select
                    If .pres_ctl = cPresCtlUsualCtrl Then
                        tmpPgmData.str_Data(p, 3) = .pres.ToString
                    Else
                        tmpPgmData.str_Data(p, 3) = rm.getString("NAS")
                    End If
                    tmpPgmData.str_Data(p, 14) = GetOnOff(.pres_ramp)
                    tmpPgmData.str_Data(p, 6) = GetOnOff(.ventilation)
                    tmpPgmData.str_Data(p, g_intMaxTS) = .inert_count.ToString
                    tmpPgmData.str_Data(p, 17) = .inert_pres_h.ToString
                    tmpPgmData.str_Data(p, 18) = .inert_pres_l.ToString
                End If
            End With
        Next

        Dataset_JtoB = True
    End Function

    ''' <summary>The start mode of a pre_mode text (OFF, PV, SV); any other is not set.</summary>
    Private Function GetStartMode(ByVal strMode As String) As Long
        Select Case strMode
            Case cPV
                GetStartMode = enmPGDATA_START.ChbData
            Case cSV
                GetStartMode = enmPGDATA_START.SetData
            Case Else
                GetStartMode = enmPGDATA_START.NotSet
        End Select
    End Function

    ''' <summary>The table's ON or OFF text for a flag.</summary>
    Private Function GetOnOff(ByVal SetFlg As Boolean) As String
        GetOnOff = rm.getString(If(SetFlg, "ON_F", "OFF_F"))
    End Function
End Class
