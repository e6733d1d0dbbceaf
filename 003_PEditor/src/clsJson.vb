' Turns one program record (g_StruPgmData) into a JSON text file. Write_Json_PRG picks a filler by
' the record's header type. That filler copies values into a JsonPxx object and tags it with a
' style of STD, VAC or TSA, and JsonPxxToFile then writes the object out by string concatenation.
' The style decides which keys appear, whether the index keys sit at top level or inside an
' "index" object, and whether the step list is named "steps" or "v_steps". Device values held as
' integer thousandths are divided by 1000, durations in seconds are split into hours and minutes,
' and flags are read as bits through GetBitData.
Imports System.IO
Imports System.Text

Public Class clsJson

    Private Const pc_StepStart As Integer = 1

    ''' <summary>
    ''' Refrigeration codes for each STD step's refrig key; Dataset_BtoJ_STD only ever picks REF0,
    ''' REF1, REF3, REF6 or REF9 from this set.
    ''' </summary>
    Private Const REF0 As String = "REF0"
    Private Const REF1 As String = "REF1"
    Private Const REF2 As String = "REF2"
    Private Const REF3 As String = "REF3"
    Private Const REF4 As String = "REF4"
    Private Const REF5 As String = "REF5"
    Private Const REF6 As String = "REF6"
    Private Const REF7 As String = "REF7"
    Private Const REF8 As String = "REF8"
    Private Const REF9 As String = "REF9"
    ''' <summary>
    ''' Style tags stored in headder.style; JsonPxxToFile compares against cSTD and cVAC to choose
    ''' keys and nesting, so any other tag, such as cTSA, takes the path that is neither STD nor
    ''' VAC.
    ''' </summary>
    Private Const cSTD As String = "STD"
    Private Const cVAC As String = "VAC"
    Private Const cTSA As String = "TSA"
    ''' <summary>
    ''' Written unchanged as the header's version string by all three fillers.
    ''' </summary>
    Private Const cVERSION As String = "1.2"
    ''' <summary>
    ''' end_mode strings chosen from DataIdxInf.lngExit by each filler; an exit code matching none
    ''' of the cases assigns nothing, and an unset end_mode is written as null.
    ''' </summary>
    Private Const cOFF As String = "OFF"
    Private Const cSTOP As String = "STANDBY"
    Private Const cROOM As String = "ATRETURN"
    Private Const cHOLD As String = "HOLD"
    Private Const cRUN As String = "RUN"
    Private Const cCONSTANT As String = "CONSTANT"
    ''' <summary>
    ''' pre_mode values: for every start setting NotSet maps to OFF, ChbData to PV and SetData to
    ''' SV.
    ''' </summary>
    Private Const cPV As String = "PV"
    Private Const cSV As String = "SV"

    ''' <summary>
    ''' pres_ctl codes for VAC steps; the writer wraps them in quotes, so the JSON carries "0" to
    ''' "4" as strings, and an unrecognised mode falls back to "0".
    ''' </summary>
    Private Const cPresCtlOFF As String = "0"
    Private Const cPresCtlUsualCtrl As String = "1"
    Private Const cPresCtlAirExposure As String = "2"
    Private Const cPresCtlVacuuming As String = "3"
    Private Const cPresCtlInert As String = "4"


    ''' <summary>
    ''' Builds the JsonPxx for one program and writes it to strFileName. The Boolean from
    ''' JsonPxxToFile is stored into an Integer result, so by VB's conversion success reads as -1
    ''' and failure as 0.
    ''' </summary>
    Public Function Write_Json_PRG(ByVal strFileName As String, ByVal tmpPgmData As g_StruPgmData) As Integer

        Dim i As Integer
        Dim tmpJsonData As JsonPxx = New JsonPxx
        Dim tmpHedLngType As Long

        Write_Json_PRG = False

        ' headder, ctr_a and ctr_b are created here because every filler writes into them without
        ' creating them; only the VAC and TSA fillers create the index object themselves.
        tmpJsonData.headder = New JsonPxxHeadder
        tmpJsonData.ctr_a = New JsonPxxCtr
        tmpJsonData.ctr_b = New JsonPxxCtr

        'タイプ別に登録処理を行う
        tmpHedLngType = tmpPgmData.HedDBInf.lngType
        ' ThermoHygro goes to the STD filler, Oven to VAC and Cold to TSA; for any other type no
        ' filler runs and the header keeps whatever a new JsonPxxHeadder holds.
        Select Case tmpHedLngType
            Case enmPGDATA_TYPE.ThermoHygro
                '標準データセット時
                Call Dataset_BtoJ_STD(tmpPgmData, tmpJsonData)

            Case enmPGDATA_TYPE.Oven
                '真空データセット
                Call Dataset_BtoJ_VAC(tmpPgmData, tmpJsonData)

            Case enmPGDATA_TYPE.Cold
                '試験データセット
                Call Dataset_BtoJ_TSA(tmpPgmData, tmpJsonData)

        End Select

        Write_Json_PRG = JsonPxxToFile(strFileName, tmpJsonData)

    End Function

    ''' <summary>
    ''' Serializes jsonObj as tab-indented, CRLF-separated JSON into one string and writes it to
    ''' filePath. Returns True only after the write completes; any exception while building or
    ''' writing the text makes it return False.
    ''' </summary>
    Public Function JsonPxxToFile(ByVal filePath As String, _
ByVal jsonObj As JsonPxx) As Boolean

        JsonPxxToFile = False

        Dim sw As StreamWriter
        Dim enc As Encoding = System.Text.Encoding.GetEncoding("UTF-8")

        'BOM無しのUTF8
        enc = New UTF8Encoding(False)

        ' Append is False, so an existing file is truncated. Because this line is outside the Try,
        ' an error opening the file leaves the method as an exception instead of a False result.
        sw = New StreamWriter(filePath, False, enc)

        Dim jsonStr As String = ""
        Dim outStr As String = ""
        Dim i As Integer

        Try
            ' The JSON is built by hand. String values go between quotes as they stand, except the
            ' name, whose quotes and backslashes are escaped.
            jsonStr = "{" & vbCrLf

            ' The headder block is identical for all styles: five string keys, each null when
            ' Nothing, and no comma after version because it closes the object.
            jsonStr += vbTab & """headder"": {" & vbCrLf

            outStr = vbTab & vbTab & """device"": "
            If IsNothing(jsonObj.headder.device) Then
                outStr = outStr & "null"
            Else
                outStr = outStr & """" & jsonObj.headder.device & """"
            End If
            outStr = outStr & "," & vbCrLf
            jsonStr = jsonStr & outStr

            outStr = vbTab & vbTab & """app"": "
            If IsNothing(jsonObj.headder.app) Then
                outStr = outStr & "null"
            Else
                outStr = outStr & """" & jsonObj.headder.app & """"
            End If
            outStr = outStr & "," & vbCrLf
            jsonStr = jsonStr & outStr

            outStr = vbTab & vbTab & """type"": "
            If IsNothing(jsonObj.headder.type) Then
                outStr = outStr & "null"
            Else
                outStr = outStr & """" & jsonObj.headder.type & """"
            End If
            outStr = outStr & "," & vbCrLf
            jsonStr = jsonStr & outStr

            outStr = vbTab & vbTab & """style"": "
            If IsNothing(jsonObj.headder.style) Then
                outStr = outStr & "null"
            Else
                outStr = outStr & """" & jsonObj.headder.style & """"
            End If
            outStr = outStr & "," & vbCrLf
            jsonStr = jsonStr & outStr

            outStr = vbTab & vbTab & """version"": "
            If IsNothing(jsonObj.headder.version) Then
                outStr = outStr & "null"
            Else
                outStr = outStr & """" & jsonObj.headder.version & """"
            End If
            outStr = outStr & vbCrLf
            jsonStr = jsonStr & outStr

            jsonStr += vbTab & "}," & vbCrLf


            ' For every style other than STD the program-level keys from name to sensor go inside
            ' an "index" object, so each gets one extra leading tab; STD writes them at top level.
            ' Example: VAC puts two tabs before "name", STD one.
            If jsonObj.headder.style <> cSTD Then
                jsonStr += vbTab & """index"": {" & vbCrLf
            End If

            If jsonObj.headder.style <> cSTD Then
                jsonStr += vbTab
            End If

            jsonStr += vbTab & """name"": "
            If IsNothing(jsonObj.name) Then
                outStr = "null"
            Else
                outStr = """" & JsonEscape(jsonObj.name) & """"
            End If
            outStr = outStr & "," & vbCrLf
            jsonStr = jsonStr & outStr

            If jsonObj.headder.style <> cSTD Then
                jsonStr += vbTab
            End If

            ' next_program holds the exit program number as a string and is quoted, so it appears
            ' as a JSON string, not a number.
            jsonStr += vbTab & """next_program"": "
            If IsNothing(jsonObj.next_program) Then
                outStr = "null"
            Else
                outStr = """" & jsonObj.next_program & """"
            End If
            outStr = outStr & "," & vbCrLf
            jsonStr = jsonStr & outStr

            If jsonObj.headder.style <> cSTD Then
                jsonStr += vbTab
            End If

            ' Counters are written as bare numbers; the null branches only apply if the sub-object
            ' is missing, and through Write_Json_PRG both counters always exist.
            jsonStr += vbTab & """ctr_a"": {" & vbCrLf

            If jsonObj.headder.style <> cSTD Then
                jsonStr += vbTab
            End If

            jsonStr += vbTab & vbTab & """cycle"": "
            If IsNothing(jsonObj.ctr_a) Then
                outStr = "null"
            Else
                outStr = jsonObj.ctr_a.cycle.ToString
            End If
            outStr = outStr & "," & vbCrLf
            jsonStr = jsonStr & outStr

            If jsonObj.headder.style <> cSTD Then
                jsonStr += vbTab
            End If

            jsonStr += vbTab & vbTab & """start"": "
            If IsNothing(jsonObj.ctr_a) Then
                outStr = "null"
            Else
                outStr = jsonObj.ctr_a.start.ToString
            End If
            outStr = outStr & "," & vbCrLf
            jsonStr = jsonStr & outStr

            If jsonObj.headder.style <> cSTD Then
                jsonStr += vbTab
            End If

            jsonStr += vbTab & vbTab & """end"": "
            If IsNothing(jsonObj.ctr_a) Then
                outStr = "null"
            Else
                outStr = jsonObj.ctr_a.end_.ToString
            End If
            ' end is the last key of ctr_a, so no comma follows it; ctr_b below follows the same
            ' layout.
            outStr = outStr & vbCrLf
            jsonStr = jsonStr & outStr

            If jsonObj.headder.style <> cSTD Then
                jsonStr += vbTab
            End If

            jsonStr += vbTab & "}," & vbCrLf

            If jsonObj.headder.style <> cSTD Then
                jsonStr += vbTab
            End If

            jsonStr += vbTab & """ctr_b"": {" & vbCrLf

            If jsonObj.headder.style <> cSTD Then
                jsonStr += vbTab
            End If

            jsonStr += vbTab & vbTab & """cycle"": "
            If IsNothing(jsonObj.ctr_b) Then
                outStr = "null"
            Else
                outStr = jsonObj.ctr_b.cycle.ToString
            End If
            outStr = outStr & "," & vbCrLf
            jsonStr = jsonStr & outStr

            If jsonObj.headder.style <> cSTD Then
                jsonStr += vbTab
            End If

            jsonStr += vbTab & vbTab & """start"": "
            If IsNothing(jsonObj.ctr_b) Then
                outStr = "null"
            Else
                outStr = jsonObj.ctr_b.start.ToString
            End If
            outStr = outStr & "," & vbCrLf
            jsonStr = jsonStr & outStr

            If jsonObj.headder.style <> cSTD Then
                jsonStr += vbTab
            End If

            jsonStr += vbTab & vbTab & """end"": "
            If IsNothing(jsonObj.ctr_b) Then
                outStr = "null"
            Else
                outStr = jsonObj.ctr_b.end_.ToString
            End If
            outStr = outStr & vbCrLf
            jsonStr = jsonStr & outStr

            If jsonObj.headder.style <> cSTD Then
                jsonStr += vbTab
            End If

            jsonStr += vbTab & "}," & vbCrLf

            If jsonObj.headder.style <> cSTD Then
                jsonStr += vbTab
            End If

            ' slot is written through ToString without quotes, so it appears as a bare number.
            jsonStr += vbTab & """slot"": " & jsonObj.slot.ToString & "," & vbCrLf

            If jsonObj.headder.style <> cSTD Then
                jsonStr += vbTab
            End If

            jsonStr += vbTab & """end_mode"": "
            If IsNothing(jsonObj.end_mode) Then
                outStr = "null"
            Else
                outStr = """" & jsonObj.end_mode & """"
            End If
            outStr = outStr & "," & vbCrLf
            jsonStr = jsonStr & outStr

            If jsonObj.headder.style <> cSTD Then
                jsonStr += vbTab
            End If

            ' h_temp and l_temp are the warning limits already divided by 1000 in the filler, e.g.
            ' 85000 becomes 85 and -20500 becomes -20.5.
            jsonStr += vbTab & """h_temp"": "
            ' Fractional numbers go through ToString with the invariant culture, so the decimal
            ' separator is always a period.
            outStr = jsonObj.h_temp.ToString(System.Globalization.CultureInfo.InvariantCulture)
            outStr = outStr & "," & vbCrLf
            jsonStr = jsonStr & outStr

            If jsonObj.headder.style <> cSTD Then
                jsonStr += vbTab
            End If

            jsonStr += vbTab & """l_temp"": "
            outStr = jsonObj.l_temp.ToString(System.Globalization.CultureInfo.InvariantCulture)
            outStr = outStr & "," & vbCrLf
            jsonStr = jsonStr & outStr

            ' Humidity limits appear only for STD; inside this block the style is STD, so the
            ' extra-tab tests within it never add a tab.
            If jsonObj.headder.style = cSTD Then

                If jsonObj.headder.style <> cSTD Then
                    jsonStr += vbTab
                End If

                jsonStr += vbTab & """h_humi"": " & jsonObj.h_humi.ToString & "," & vbCrLf

                If jsonObj.headder.style <> cSTD Then
                    jsonStr += vbTab
                End If

                jsonStr += vbTab & """l_humi"": " & jsonObj.l_humi.ToString & "," & vbCrLf
            End If

            ' Pressure limits appear only for VAC and are read from the index object, which the
            ' VAC filler creates.
            If jsonObj.headder.style = cVAC Then
                If jsonObj.headder.style <> cSTD Then
                    jsonStr += vbTab
                End If

                jsonStr += vbTab & """h_pres"": " & jsonObj.index.h_pres.ToString & "," & vbCrLf

                If jsonObj.headder.style <> cSTD Then
                    jsonStr += vbTab
                End If

                jsonStr += vbTab & """l_pres"": " & jsonObj.index.l_pres.ToString & "," & vbCrLf
            End If

            If jsonObj.headder.style <> cSTD Then
                jsonStr += vbTab
            End If

            jsonStr += vbTab & """pre_mode_temp"": "
            If IsNothing(jsonObj.pre_mode_temp) Then
                outStr = "null"
            Else
                outStr = """" & jsonObj.pre_mode_temp & """"
            End If
            outStr = outStr & "," & vbCrLf
            jsonStr = jsonStr & outStr

            If jsonObj.headder.style <> cSTD Then
                jsonStr += vbTab
            End If

            jsonStr += vbTab & """pre_temp"": "
            outStr = jsonObj.pre_temp.ToString(System.Globalization.CultureInfo.InvariantCulture)
            ' pre_temp closes the index object only for TSA or any other style that is neither STD
            ' nor VAC, so the comma is dropped there; for example a TSA file reads "pre_temp": 25
            ' followed by "},". STD and VAC carry on with humidity or pressure keys.
            If jsonObj.headder.style <> cSTD And jsonObj.headder.style <> cVAC Then
                outStr = outStr & vbCrLf
            Else
                outStr = outStr & "," & vbCrLf
            End If
            jsonStr = jsonStr & outStr

            If jsonObj.headder.style = cSTD Then

                If jsonObj.headder.style <> cSTD Then
                    jsonStr += vbTab
                End If

                jsonStr += vbTab & """pre_mode_humi"": "
                If IsNothing(jsonObj.pre_mode_humi) Then
                    outStr = "null"
                Else
                    outStr = """" & jsonObj.pre_mode_humi & """"
                End If
                outStr = outStr & "," & vbCrLf
                jsonStr = jsonStr & outStr

                If jsonObj.headder.style <> cSTD Then
                    jsonStr += vbTab
                End If

                jsonStr += vbTab & """pre_humi"": "
                outStr = jsonObj.pre_humi.ToString
                outStr = outStr & "," & vbCrLf
                jsonStr = jsonStr & outStr

            End If

            ' For VAC, pre_pres is the last key inside the index object and therefore has no
            ' trailing comma.
            If jsonObj.headder.style = cVAC Then
                If jsonObj.headder.style <> cSTD Then
                    jsonStr += vbTab
                End If

                jsonStr += vbTab & """pre_mode_pres"": "
                If IsNothing(jsonObj.index.pre_mode_pres) Then
                    outStr = "null"
                Else
                    outStr = """" & jsonObj.index.pre_mode_pres & """"
                End If
                outStr = outStr & "," & vbCrLf
                jsonStr = jsonStr & outStr

                If jsonObj.headder.style <> cSTD Then
                    jsonStr += vbTab
                End If

                jsonStr += vbTab & """pre_pres"": "
                outStr = jsonObj.index.pre_pres.ToString
                outStr = outStr & vbCrLf
                jsonStr = jsonStr & outStr
            End If

            ' sensor is STD-only and ends with a comma because the step list follows at the same
            ' top level.
            If jsonObj.headder.style = cSTD Then

                If jsonObj.headder.style <> cSTD Then
                    jsonStr += vbTab
                End If

                jsonStr += vbTab & """sensor"": "
                If IsNothing(jsonObj.sensor) Then
                    outStr = "null"
                Else
                    outStr = """" & jsonObj.sensor & """"
                End If
                outStr = outStr & "," & vbCrLf
                jsonStr = jsonStr & outStr

            End If

            ' Closes the index object opened above for styles other than STD.
            If jsonObj.headder.style <> cSTD Then
                jsonStr += vbTab & "}," & vbCrLf
            End If

            ' VAC names the step array v_steps; STD and TSA use steps.
            If jsonObj.headder.style = cVAC Then
                jsonStr += vbTab & """v_steps"": [" & vbCrLf
            Else
                jsonStr += vbTab & """steps"": [" & vbCrLf
            End If

            ' Starts at 1 because the fillers fill steps(1) to steps(lngStepNum) and leave index 0
            ' empty, so Length - 1 equals the number of steps.
            For i = 1 To jsonObj.steps.Length - 1
                jsonStr += vbTab & vbTab & "{" & vbCrLf
                jsonStr += vbTab & vbTab & vbTab & """step"": " & jsonObj.steps(i).step_.ToString & "," & vbCrLf

                If jsonObj.headder.style <> cSTD Then
                    ' temp_ctl is left out for STD. Boolean ToString gives True or False, and
                    ' ToLower turns that into the JSON literals true and false.
                    jsonStr += vbTab & vbTab & vbTab & """temp_ctl"": " & jsonObj.steps(i).temp_ctl.ToString.ToLower() & "," & vbCrLf
                End If

                jsonStr += vbTab & vbTab & vbTab & """temp"": " & jsonObj.steps(i).temp.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & vbCrLf
                jsonStr += vbTab & vbTab & vbTab & """temp_ramp"": " & jsonObj.steps(i).temp_ramp.ToString.ToLower() & "," & vbCrLf

                If jsonObj.headder.style = cSTD Then
                    jsonStr += vbTab & vbTab & vbTab & """humi_ctl"": " & jsonObj.steps(i).humi_ctl.ToString.ToLower() & "," & vbCrLf
                    jsonStr += vbTab & vbTab & vbTab & """humi"": " & jsonObj.steps(i).humi.ToString & "," & vbCrLf
                    jsonStr += vbTab & vbTab & vbTab & """humi_ramp"": " & jsonObj.steps(i).humi_ramp.ToString.ToLower() & "," & vbCrLf
                End If

                If jsonObj.headder.style = cVAC Then
                    ' pres_ctl is wrapped in quotes, while pres and the ramp flag are bare values.
                    jsonStr += vbTab & vbTab & vbTab & """pres_ctl"": """ & jsonObj.steps(i).pres_ctl & """" & "," & vbCrLf
                    jsonStr += vbTab & vbTab & vbTab & """pres"": " & jsonObj.steps(i).pres.ToString & "," & vbCrLf
                    jsonStr += vbTab & vbTab & vbTab & """pres_ramp"": " & jsonObj.steps(i).pres_ramp.ToString.ToLower & "," & vbCrLf
                End If

                jsonStr += vbTab & vbTab & vbTab & """hours"": " & jsonObj.steps(i).hours.ToString & "," & vbCrLf
                jsonStr += vbTab & vbTab & vbTab & """minutes"": " & jsonObj.steps(i).minutes.ToString & "," & vbCrLf

                ' Only VAC writes seconds; STD and TSA keep just hours and minutes.
                If jsonObj.headder.style = cVAC Then
                    jsonStr += vbTab & vbTab & vbTab & """seconds"": " & jsonObj.steps(i).secs.ToString & "," & vbCrLf
                End If

                If jsonObj.headder.style = cSTD Then
                    jsonStr += vbTab & vbTab & vbTab & """prod_ctl"": " & jsonObj.steps(i).prod_ctl.ToString.ToLower & "," & vbCrLf
                    jsonStr += vbTab & vbTab & vbTab & """prod_pos"": " & jsonObj.steps(i).prod_pos.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & vbCrLf
                    jsonStr += vbTab & vbTab & vbTab & """prod_neg"": " & jsonObj.steps(i).prod_neg.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & vbCrLf

                    jsonStr += vbTab & vbTab & vbTab & """refrig"": "
                    If IsNothing(jsonObj.steps(i).refrig) Then
                        outStr = "null"
                    Else
                        outStr = """" & jsonObj.steps(i).refrig & """"
                    End If
                    outStr = outStr & "," & vbCrLf
                    jsonStr = jsonStr & outStr
                End If

                ' Signal numbers are joined with commas and the trailing comma trimmed, so {1, 3}
                ' gives [1,3]; when time_sigs is Nothing the key is written as an empty array.
                jsonStr += vbTab & vbTab & vbTab & """time_sigs"": "
                If IsNothing(jsonObj.steps(i).time_sigs) Then
                    outStr = "[]"
                Else
                    outStr = "["
                    For k As Integer = 0 To jsonObj.steps(i).time_sigs.Length - 1
                        outStr &= jsonObj.steps(i).time_sigs(k).ToString & ","
                    Next
                    outStr = outStr.TrimEnd(","c)
                    outStr &= "]"
                End If
                outStr = outStr & "," & vbCrLf
                jsonStr = jsonStr & outStr

                ' X1 to X3 are written without quotes and become null only when Nothing.
                jsonStr += vbTab & vbTab & vbTab & """X1"": "
                If IsNothing(jsonObj.steps(i).X1) Then
                    outStr = "null"
                Else
                    outStr = jsonObj.steps(i).X1.ToString
                End If
                outStr = outStr & "," & vbCrLf
                jsonStr = jsonStr & outStr

                jsonStr += vbTab & vbTab & vbTab & """X2"": "
                If IsNothing(jsonObj.steps(i).X2) Then
                    outStr = "null"
                Else
                    outStr = jsonObj.steps(i).X2.ToString
                End If
                outStr = outStr & "," & vbCrLf
                jsonStr = jsonStr & outStr

                jsonStr += vbTab & vbTab & vbTab & """X3"": "
                If IsNothing(jsonObj.steps(i).X3) Then
                    outStr = "null"
                Else
                    outStr = jsonObj.steps(i).X3.ToString
                End If
                outStr = outStr & "," & vbCrLf
                jsonStr = jsonStr & outStr

                ' damper is written for STD and TSA only; their fillers set it to an empty string,
                ' so the file shows "" rather than null.
                If jsonObj.headder.style <> cVAC Then
                    jsonStr += vbTab & vbTab & vbTab & """damper"": "
                    If IsNothing(jsonObj.steps(i).damper) Then
                        outStr = "null"
                    Else
                        outStr = """" & jsonObj.steps(i).damper & """"
                    End If
                    outStr = outStr & "," & vbCrLf
                    jsonStr = jsonStr & outStr
                End If

                jsonStr += vbTab & vbTab & vbTab & """pause"": " & jsonObj.steps(i).pause.ToString.ToLower() & "," & vbCrLf
                jsonStr += vbTab & vbTab & vbTab & """soak_ctl"": " & jsonObj.steps(i).soak_ctl.ToString.ToLower() & "," & vbCrLf

                ' wind is the last key of an STD or TSA step and carries no comma; for VAC,
                ' inert_pres_l plays that role.
                If jsonObj.headder.style <> cVAC Then
                    jsonStr += vbTab & vbTab & vbTab & """wind"": "
                    If IsNothing(jsonObj.steps(i).wind) Then
                        outStr = "null"
                    Else
                        outStr = """" & jsonObj.steps(i).wind & """"
                    End If
                    outStr += vbCrLf
                    jsonStr = jsonStr & outStr
                End If

                If jsonObj.headder.style = cVAC Then
                    jsonStr += vbTab & vbTab & vbTab & """ventilation"": " & jsonObj.steps(i).ventilation.ToString.ToLower() & "," & vbCrLf
                    jsonStr += vbTab & vbTab & vbTab & """inert_count"": " & jsonObj.steps(i).inert_count.ToString & "," & vbCrLf
                    jsonStr += vbTab & vbTab & vbTab & """inert_pres_h"": " & jsonObj.steps(i).inert_pres_h.ToString & "," & vbCrLf
                    jsonStr += vbTab & vbTab & vbTab & """inert_pres_l"": " & jsonObj.steps(i).inert_pres_l.ToString & vbCrLf
                End If

                ' Every step object except the last gets a trailing comma, decided by comparing i
                ' with the final index.
                jsonStr += vbTab & vbTab & "}"
                If i = jsonObj.steps.Length - 1 Then
                    jsonStr += vbCrLf
                Else
                    jsonStr += "," & vbCrLf
                End If

            Next
            jsonStr += vbTab & "]" & vbCrLf
            jsonStr += "}"

            ' The whole text goes out in one Write; the result becomes True only after it, so a
            ' failure at any earlier point leaves it False.
            sw.Write(jsonStr)
            sw.Close()
            JsonPxxToFile = True

        Catch ex As Exception
            ' Any exception in building or writing ends here with False; the Finally still runs
            ' and closes the writer.
            Return False
        Finally
            sw.Close()
        End Try

    End Function



    ''' <summary>
    ''' Fills tmpJsonData for the STD style from the program's index, header and step records.
    ''' headder, ctr_a and ctr_b must already exist; index is not touched, and the writer never
    ''' reads it for STD.
    ''' </summary>
    Private Sub Dataset_BtoJ_STD(ByVal tmpPgmData As g_StruPgmData, ByRef tmpJsonData As JsonPxx)
        Dim i, p As Integer
        Dim tmpLngData As Long

        tmpJsonData.headder.device = ""
        tmpJsonData.headder.app = ""
        tmpJsonData.headder.type = ""
        tmpJsonData.headder.style = cSTD
        tmpJsonData.headder.version = cVERSION

        ' The stored name may be padded with NUL characters; trimming them keeps them out of the
        ' JSON string.
        tmpJsonData.name = tmpPgmData.DataIdxInf.strPgmName.TrimEnd(Chr(0))
        tmpJsonData.next_program = tmpPgmData.DataIdxInf.lngExit_PGNo.ToString

        ' lngCountSet 0 copies the counter's cycle count and its from and to steps, 1 zeroes all
        ' three, and any other value leaves the counter as JsonPxxCtr created it.
        If tmpPgmData.DataIdxInf.Count(0).lngCountSet = 0 Then
            tmpJsonData.ctr_a.cycle = tmpPgmData.DataIdxInf.Count(0).lngCount
            tmpJsonData.ctr_a.end_ = tmpPgmData.DataIdxInf.Count(0).lngTo
            tmpJsonData.ctr_a.start = tmpPgmData.DataIdxInf.Count(0).lngFrom
        Else
            If tmpPgmData.DataIdxInf.Count(0).lngCountSet = 1 Then
                tmpJsonData.ctr_a.cycle = 0
                tmpJsonData.ctr_a.end_ = 0
                tmpJsonData.ctr_a.start = 0
            End If
        End If

        If tmpPgmData.DataIdxInf.Count(1).lngCountSet = 0 Then
            tmpJsonData.ctr_b.cycle = tmpPgmData.DataIdxInf.Count(1).lngCount
            tmpJsonData.ctr_b.end_ = tmpPgmData.DataIdxInf.Count(1).lngTo
            tmpJsonData.ctr_b.start = tmpPgmData.DataIdxInf.Count(1).lngFrom
        Else
            If tmpPgmData.DataIdxInf.Count(1).lngCountSet = 1 Then
                tmpJsonData.ctr_b.cycle = 0
                tmpJsonData.ctr_b.end_ = 0
                tmpJsonData.ctr_b.start = 0
            End If
        End If

        tmpJsonData.slot = tmpPgmData.DataIdxInf.lngPgmNo

        ' Case Else assigns nothing, so end_mode keeps its prior value; if it was never set the
        ' writer emits null.
        tmpLngData = tmpPgmData.DataIdxInf.lngExit
        Select Case tmpLngData
            Case gc_lngIdxExit_PowOff
                '終了モード：OFF
                tmpJsonData.end_mode = cOFF
            Case gc_lngIdxExit_Standby
                '終了モード：停止
                tmpJsonData.end_mode = cSTOP
            Case gc_lngIdxExit_AtReturn
                '終了モード：定置
                tmpJsonData.end_mode = cROOM
            Case gc_lngIdxExit_Hold
                '終了モード：保持
                tmpJsonData.end_mode = cHOLD
            Case gc_lngIdxExit_NextPG
                '終了モード：サイクリック
                tmpJsonData.end_mode = cRUN
            Case gc_lngIdxExit_Constant
                '終了モード：CONSTANT
                tmpJsonData.end_mode = cCONSTANT
            Case Else
                '指定なし
        End Select

        ' Warning limits are stored as integer thousandths and "/" yields a Double, e.g.
        ' lngWarnHumiMax 95000 becomes 95.
        tmpJsonData.h_temp = tmpPgmData.HedDBInf.lngWarnTempMax / 1000
        tmpJsonData.l_temp = tmpPgmData.HedDBInf.lngWarnTempMin / 1000
        tmpJsonData.h_humi = tmpPgmData.HedDBInf.lngWarnHumiMax / 1000
        tmpJsonData.l_humi = tmpPgmData.HedDBInf.lngWarnHumiMin / 1000

        ' An unrecognised start mode leaves pre_mode_temp unassigned, yet the start value is still
        ' copied from lngStart(0); humidity uses lngStart(1) the same way.
        tmpLngData = tmpPgmData.DataIdxInf.lngStartInfTemp
        Select Case tmpLngData  'pre_mode_temp
            Case enmPGDATA_START.NotSet
                tmpJsonData.pre_mode_temp = cOFF
            Case enmPGDATA_START.ChbData
                tmpJsonData.pre_mode_temp = cPV
            Case enmPGDATA_START.SetData
                tmpJsonData.pre_mode_temp = cSV
            Case Else
        End Select
        tmpJsonData.pre_temp = tmpPgmData.DataIdxInf.lngStart(0) / 1000

        tmpLngData = tmpPgmData.DataIdxInf.lngStartInfHumi
        Select Case tmpLngData  'pre_mode_humi
            Case enmPGDATA_START.NotSet
                tmpJsonData.pre_mode_humi = cOFF
            Case enmPGDATA_START.ChbData
                tmpJsonData.pre_mode_humi = cPV
            Case enmPGDATA_START.SetData
                tmpJsonData.pre_mode_humi = cSV
            Case Else
        End Select
        tmpJsonData.pre_humi = tmpPgmData.DataIdxInf.lngStart(1) / 1000

        ' Each pass grows steps by one with ReDim Preserve, so after the loop its upper bound
        ' equals lngStepNum and element 0 stays empty; when lngStepNum is 0 the loop does not run
        ' and steps is left as it was.
        For p = 1 To tmpPgmData.DataIdxInf.lngStepNum
            tmpLngData = tmpPgmData.DataStepInf(p).lngStepInf

            ReDim Preserve tmpJsonData.steps(p)
            tmpJsonData.steps(p) = New JsonPxxStep

            With tmpJsonData.steps(p)

                .step_ = tmpPgmData.DataStepInf(p).lngStepNo
                ' lngStepInf is a bit field: value 1 marks temperature control, 2 humidity
                ' control, 256 temperature ramp and 512 humidity ramp.
                .temp_ctl = GetBitData(tmpLngData, 1)
                .temp = tmpPgmData.DataStepInf(p).lngEndInf(0) / 1000
                .temp_ramp = GetBitData(tmpLngData, 256)
                .humi_ctl = GetBitData(tmpLngData, 2)
                ' lngEndInf(0) and lngEndInf(1) are the step's target values in thousandths, e.g.
                ' 60500 gives 60.5.
                .humi = tmpPgmData.DataStepInf(p).lngEndInf(1) / 1000
                .humi_ramp = GetBitData(tmpLngData, 512)
                ' Integer division splits the duration: 3725 seconds gives 1 hour and 2 minutes,
                ' and the remaining 5 seconds are not kept in this style.
                .hours = tmpPgmData.DataStepInf(p).lngTimeSec \ 3600
                .minutes = (tmpPgmData.DataStepInf(p).lngTimeSec - ((.hours) * 3600)) \ 60

                ' Only the exact value 1 enables prod_ctl; 0, 2 or any other value disables it.
                If tmpPgmData.DataStepInf(p).lngTemp = 1 Then
                    .prod_ctl = True
                Else
                    .prod_ctl = False
                End If

                .prod_pos = tmpPgmData.DataStepInf(p).lngTempMax / 1000
                .prod_neg = tmpPgmData.DataStepInf(p).lngTempMin / 1000

                ' lngRef 0 forces REF9 whatever lngRefMan holds; otherwise lngRefMan(0) values 0
                ' to 3 map to REF0, REF1, REF3 and REF6, and any other value to REF9.
                If tmpPgmData.DataStepInf(p).lngRef = 0 Then
                    .refrig = REF9

                Else
                    Select Case tmpPgmData.DataStepInf(p).lngRefMan(0)
                        Case 0
                            .refrig = REF0

                        Case 1
                            .refrig = REF1

                        Case 2
                            .refrig = REF3

                        Case 3
                            .refrig = REF6

                        Case Else
                            .refrig = REF9

                    End Select
                End If

                ' x counts the signals found; each set bit k among the low 16 of lngTS appends k +
                ' 1, e.g. lngTS 5 (bits 0 and 2) gives {1, 3}. 2 ^ k is a Double converted to Long
                ' for the mask, and with no bit set time_sigs is never dimensioned here.
                Dim x As Integer = 0
                For k As Integer = 0 To 15
                    If GetBitData(tmpPgmData.DataStepInf(p).lngTS, 2 ^ k) Then
                        ReDim Preserve .time_sigs(x)
                        .time_sigs(x) = k + 1
                        x += 1
                    End If
                Next

                .damper = ""
                ' lngState bit value 131072 sets pause and bit value 64 sets soak_ctl.
                .pause = GetBitData(tmpPgmData.DataStepInf(p).lngState, 131072)
                .soak_ctl = GetBitData(tmpPgmData.DataStepInf(p).lngState, 64)
                .wind = ""
            End With
        Next
    End Sub

    ''' <summary>
    ''' Fills tmpJsonData for the VAC style. Unlike STD it creates the index object first, because
    ''' the writer reads the pressure limits and the start pressure from there for this style.
    ''' </summary>
    Private Sub Dataset_BtoJ_VAC(ByVal tmpPgmData As g_StruPgmData, ByRef tmpJsonData As JsonPxx)
        Dim i, p As Integer
        Dim tmpLngData As Long

        tmpJsonData.index = New JsonPxxIndex
        tmpJsonData.index.ctr_a = New JsonPxxCtr
        tmpJsonData.index.ctr_b = New JsonPxxCtr

        tmpJsonData.headder.device = ""
        tmpJsonData.headder.app = ""
        tmpJsonData.headder.type = ""
        tmpJsonData.headder.style = cVAC
        tmpJsonData.headder.version = cVERSION

        tmpJsonData.name = tmpPgmData.DataIdxInf.strPgmName.TrimEnd(Chr(0))
        tmpJsonData.next_program = tmpPgmData.DataIdxInf.lngExit_PGNo.ToString


        ' Counters go to the top-level ctr_a and ctr_b, which is what the writer emits, under the
        ' same lngCountSet rules as the STD filler.
        If tmpPgmData.DataIdxInf.Count(0).lngCountSet = 0 Then
            tmpJsonData.ctr_a.cycle = tmpPgmData.DataIdxInf.Count(0).lngCount
            tmpJsonData.ctr_a.end_ = tmpPgmData.DataIdxInf.Count(0).lngTo
            tmpJsonData.ctr_a.start = tmpPgmData.DataIdxInf.Count(0).lngFrom
        Else
            If tmpPgmData.DataIdxInf.Count(0).lngCountSet = 1 Then
                tmpJsonData.ctr_a.cycle = 0
                tmpJsonData.ctr_a.end_ = 0
                tmpJsonData.ctr_a.start = 0
            End If
        End If

        If tmpPgmData.DataIdxInf.Count(1).lngCountSet = 0 Then
            tmpJsonData.ctr_b.cycle = tmpPgmData.DataIdxInf.Count(1).lngCount
            tmpJsonData.ctr_b.end_ = tmpPgmData.DataIdxInf.Count(1).lngTo
            tmpJsonData.ctr_b.start = tmpPgmData.DataIdxInf.Count(1).lngFrom
        Else
            If tmpPgmData.DataIdxInf.Count(1).lngCountSet = 1 Then
                tmpJsonData.ctr_b.cycle = 0
                tmpJsonData.ctr_b.end_ = 0
                tmpJsonData.ctr_b.start = 0
            End If
        End If

        tmpJsonData.slot = tmpPgmData.DataIdxInf.lngPgmNo

        tmpLngData = tmpPgmData.DataIdxInf.lngExit
        Select Case tmpLngData
            Case gc_lngIdxExit_PowOff
                '終了モード：OFF
                tmpJsonData.end_mode = cOFF
            Case gc_lngIdxExit_Standby
                '終了モード：停止
                tmpJsonData.end_mode = cSTOP
            Case gc_lngIdxExit_AtReturn
                '終了モード：定置
                tmpJsonData.end_mode = cROOM
            Case gc_lngIdxExit_Hold
                '終了モード：保持
                tmpJsonData.end_mode = cHOLD
            Case gc_lngIdxExit_NextPG
                '終了モード：サイクリック
                tmpJsonData.end_mode = cRUN
            Case gc_lngIdxExit_Constant
                '終了モード：CONSTANT
                tmpJsonData.end_mode = cCONSTANT
            Case Else
                '指定なし
        End Select

        tmpJsonData.h_temp = tmpPgmData.HedDBInf.lngWarnTempMax / 1000
        tmpJsonData.l_temp = tmpPgmData.HedDBInf.lngWarnTempMin / 1000

        ' Pressure limits use the same thousandths scaling and are stored on index, not on the
        ' top-level object.
        tmpJsonData.index.h_pres = tmpPgmData.HedDBInf.lngWarnPressMax / 1000
        tmpJsonData.index.l_pres = tmpPgmData.HedDBInf.lngWarnPressMin / 1000

        tmpLngData = tmpPgmData.DataIdxInf.lngStartInfTemp
        Select Case tmpLngData
            Case enmPGDATA_START.NotSet
                tmpJsonData.pre_mode_temp = cOFF
            Case enmPGDATA_START.ChbData
                tmpJsonData.pre_mode_temp = cPV
            Case enmPGDATA_START.SetData
                tmpJsonData.pre_mode_temp = cSV
            Case Else
        End Select
        tmpJsonData.pre_temp = tmpPgmData.DataIdxInf.lngStart(0) / 1000

        ' Start pressure mode follows the same OFF, PV and SV mapping; its value comes from
        ' lngStart(6), scaled by 1000.
        tmpLngData = tmpPgmData.DataIdxInf.lngStartInfPress
        Select Case tmpLngData
            Case enmPGDATA_START.NotSet
                tmpJsonData.index.pre_mode_pres = cOFF
            Case enmPGDATA_START.ChbData
                tmpJsonData.index.pre_mode_pres = cPV
            Case enmPGDATA_START.SetData
                tmpJsonData.index.pre_mode_pres = cSV
            Case Else
        End Select
        tmpJsonData.index.pre_pres = tmpPgmData.DataIdxInf.lngStart(6) / 1000

        For p = 1 To tmpPgmData.DataIdxInf.lngStepNum
            tmpLngData = tmpPgmData.DataStepInf(p).lngStepInf

            ReDim Preserve tmpJsonData.steps(p)
            tmpJsonData.steps(p) = New JsonPxxStep

            tmpJsonData.steps(p).step_ = tmpPgmData.DataStepInf(p).lngStepNo
            tmpJsonData.steps(p).temp_ctl = GetBitData(tmpLngData, 1)
            tmpJsonData.steps(p).temp = tmpPgmData.DataStepInf(p).lngEndInf(0) / 1000
            tmpJsonData.steps(p).temp_ramp = GetBitData(tmpLngData, 256)

            ' Only the low four bits of lngDummy4 select the pressure mode; e.g. &H103 And &HF
            ' gives 3, while the &H100 bit of the same field is read separately as ventilation
            ' below. Unmatched values fall back to OFF.
            Select Case tmpPgmData.DataStepInf(p).lngDummy4 And &HF
                Case gc_lngPressCtrl_OFF
                    tmpJsonData.steps(p).pres_ctl = cPresCtlOFF
                Case gc_lngPressCtrl_UsualCtrl
                    tmpJsonData.steps(p).pres_ctl = cPresCtlUsualCtrl
                Case gc_lngPressCtrl_AirExposure
                    tmpJsonData.steps(p).pres_ctl = cPresCtlAirExposure
                Case gc_lngPressCtrl_Vacuuming
                    tmpJsonData.steps(p).pres_ctl = cPresCtlVacuuming
                Case gc_lngPressCtrl_Inert
                    tmpJsonData.steps(p).pres_ctl = cPresCtlInert
                Case Else
                    tmpJsonData.steps(p).pres_ctl = cPresCtlOFF
            End Select

            ' lngEndInf(6) is the pressure target in thousandths, and bit value 16384 of
            ' lngStepInf is its ramp flag.
            tmpJsonData.steps(p).pres = tmpPgmData.DataStepInf(p).lngEndInf(6) / 1000
            tmpJsonData.steps(p).pres_ramp = GetBitData(tmpLngData, 16384)

            tmpJsonData.steps(p).hours = tmpPgmData.DataStepInf(p).lngTimeSec \ 3600
            tmpJsonData.steps(p).minutes = (tmpPgmData.DataStepInf(p).lngTimeSec - ((tmpJsonData.steps(p).hours) * 3600)) \ 60
            ' Seconds are what remains after whole hours and minutes, so 3725 gives 1, 2 and 5.
            tmpJsonData.steps(p).secs = tmpPgmData.DataStepInf(p).lngTimeSec - (((tmpJsonData.steps(p).hours) * 3600) + ((tmpJsonData.steps(p).minutes) * 60))


            Dim x As Integer = 0
            For k As Integer = 0 To 15
                If GetBitData(tmpPgmData.DataStepInf(p).lngTS, 2 ^ k) Then
                    ReDim Preserve tmpJsonData.steps(p).time_sigs(x)
                    tmpJsonData.steps(p).time_sigs(x) = k + 1
                    x += 1
                End If
            Next

            tmpJsonData.steps(p).pause = GetBitData(tmpPgmData.DataStepInf(p).lngState, 131072)
            tmpJsonData.steps(p).soak_ctl = GetBitData(tmpPgmData.DataStepInf(p).lngState, 64)

            ' Bit &H100 of lngDummy4 sets ventilation independently of the pressure mode in its
            ' low four bits.
            tmpJsonData.steps(p).ventilation = GetBitData(tmpPgmData.DataStepInf(p).lngDummy4, &H100)

            ' inert_count is copied as stored, while both inert pressure bounds are divided by
            ' 1000.
            tmpJsonData.steps(p).inert_count = tmpPgmData.DataStepInf(p).lngDummy5
            tmpJsonData.steps(p).inert_pres_h = tmpPgmData.DataStepInf(p).lngDummy13 / 1000
            tmpJsonData.steps(p).inert_pres_l = tmpPgmData.DataStepInf(p).lngDummy14 / 1000

        Next
    End Sub

    ''' <summary>
    ''' Fills tmpJsonData for the TSA style with temperature data only: counters, end mode,
    ''' temperature limits and start value, and per step the temperature target, duration, signals
    ''' and the pause and soak bits.
    ''' </summary>
    Private Sub Dataset_BtoJ_TSA(ByVal tmpPgmData As g_StruPgmData, ByRef tmpJsonData As JsonPxx)
        Dim i, p As Integer
        Dim tmpLngData As Long

        tmpJsonData.index = New JsonPxxIndex
        tmpJsonData.index.ctr_a = New JsonPxxCtr
        tmpJsonData.index.ctr_b = New JsonPxxCtr

        tmpJsonData.headder.device = ""
        tmpJsonData.headder.app = ""
        tmpJsonData.headder.type = ""
        tmpJsonData.headder.style = cTSA
        tmpJsonData.headder.version = cVERSION


        tmpJsonData.name = tmpPgmData.DataIdxInf.strPgmName.TrimEnd(Chr(0))
        tmpJsonData.next_program = tmpPgmData.DataIdxInf.lngExit_PGNo.ToString


        If tmpPgmData.DataIdxInf.Count(0).lngCountSet = 0 Then
            tmpJsonData.ctr_a.cycle = tmpPgmData.DataIdxInf.Count(0).lngCount
            tmpJsonData.ctr_a.end_ = tmpPgmData.DataIdxInf.Count(0).lngTo
            tmpJsonData.ctr_a.start = tmpPgmData.DataIdxInf.Count(0).lngFrom
        Else
            If tmpPgmData.DataIdxInf.Count(0).lngCountSet = 1 Then
                tmpJsonData.ctr_a.cycle = 0
                tmpJsonData.ctr_a.end_ = 0
                tmpJsonData.ctr_a.start = 0
            End If
        End If

        If tmpPgmData.DataIdxInf.Count(1).lngCountSet = 0 Then
            tmpJsonData.ctr_b.cycle = tmpPgmData.DataIdxInf.Count(1).lngCount
            tmpJsonData.ctr_b.end_ = tmpPgmData.DataIdxInf.Count(1).lngTo
            tmpJsonData.ctr_b.start = tmpPgmData.DataIdxInf.Count(1).lngFrom
        Else
            If tmpPgmData.DataIdxInf.Count(1).lngCountSet = 1 Then
                tmpJsonData.ctr_b.cycle = 0
                tmpJsonData.ctr_b.end_ = 0
                tmpJsonData.ctr_b.start = 0
            End If
        End If

        tmpJsonData.slot = tmpPgmData.DataIdxInf.lngPgmNo

        tmpLngData = tmpPgmData.DataIdxInf.lngExit
        Select Case tmpLngData
            Case gc_lngIdxExit_PowOff
                '終了モード：OFF
                tmpJsonData.end_mode = cOFF
            Case gc_lngIdxExit_Standby
                '終了モード：停止
                tmpJsonData.end_mode = cSTOP
            Case gc_lngIdxExit_AtReturn
                '終了モード：定置
                tmpJsonData.end_mode = cROOM
            Case gc_lngIdxExit_Hold
                '終了モード：保持
                tmpJsonData.end_mode = cHOLD
            Case gc_lngIdxExit_NextPG
                '終了モード：サイクリック
                tmpJsonData.end_mode = cRUN
            Case gc_lngIdxExit_Constant
                '終了モード：CONSTANT
                tmpJsonData.end_mode = cCONSTANT
            Case Else
                '指定なし
        End Select

        tmpJsonData.h_temp = tmpPgmData.HedDBInf.lngWarnTempMax / 1000
        tmpJsonData.l_temp = tmpPgmData.HedDBInf.lngWarnTempMin / 1000

        tmpLngData = tmpPgmData.DataIdxInf.lngStartInfTemp
        Select Case tmpLngData
            Case enmPGDATA_START.NotSet
                tmpJsonData.pre_mode_temp = cOFF
            Case enmPGDATA_START.ChbData
                tmpJsonData.pre_mode_temp = cPV
            Case enmPGDATA_START.SetData
                tmpJsonData.pre_mode_temp = cSV
            Case Else
        End Select
        tmpJsonData.pre_temp = tmpPgmData.DataIdxInf.lngStart(0) / 1000


        For p = 1 To tmpPgmData.DataIdxInf.lngStepNum
            tmpLngData = tmpPgmData.DataStepInf(p).lngStepInf

            ReDim Preserve tmpJsonData.steps(p)
            tmpJsonData.steps(p) = New JsonPxxStep

            tmpJsonData.steps(p).step_ = tmpPgmData.DataStepInf(p).lngStepNo
            tmpJsonData.steps(p).temp_ctl = GetBitData(tmpLngData, 1)
            tmpJsonData.steps(p).temp = tmpPgmData.DataStepInf(p).lngEndInf(0) / 1000
            tmpJsonData.steps(p).temp_ramp = GetBitData(tmpLngData, 256)

            tmpJsonData.steps(p).hours = tmpPgmData.DataStepInf(p).lngTimeSec \ 3600
            ' Leftover seconds below a full minute are dropped, as in the STD filler.
            tmpJsonData.steps(p).minutes = (tmpPgmData.DataStepInf(p).lngTimeSec - ((tmpJsonData.steps(p).hours) * 3600)) \ 60

            Dim x As Integer = 0
            For k As Integer = 0 To 15
                If GetBitData(tmpPgmData.DataStepInf(p).lngTS, 2 ^ k) Then
                    ReDim Preserve tmpJsonData.steps(p).time_sigs(x)
                    tmpJsonData.steps(p).time_sigs(x) = k + 1
                    x += 1
                End If
            Next

            ' damper and wind are set to empty strings so the writer emits "" for them rather than
            ' null.
            tmpJsonData.steps(p).damper = ""
            tmpJsonData.steps(p).pause = GetBitData(tmpPgmData.DataStepInf(p).lngState, 131072)
            tmpJsonData.steps(p).soak_ctl = GetBitData(tmpPgmData.DataStepInf(p).lngState, 64)
            tmpJsonData.steps(p).wind = ""

        Next
    End Sub

    ''' <summary>
    ''' Backslashes are doubled before quotes are escaped; in the other order the backslash added
    ''' before each quote would itself be doubled. Example: a"b\c becomes a\"b\\c. The writer only
    ''' calls this after checking that the name is not Nothing.
    ''' </summary>
    Private Function JsonEscape(ByVal s As String) As String
        Return s.Replace("\", "\\").Replace("""", "\""")
    End Function

    ''' <summary>
    ''' Only the True branch acts, ORing SetData into TargetData; with a False flag TargetData comes
    ''' back exactly as passed in.
    ''' </summary>
    Private Sub SetBitData(ByRef TargetData As Long, ByVal SetData As Long, ByVal SetFlg As Boolean)
        '----------------------------------------------------------------------
        '機能：元データをセットする
        '引数：Byreg    TargetData  :ビットデータセット先
        '      ByVal    SetData     :セットするビット指定
        '      ByVal    SetFlg      :セットor解除ﾌﾗｸﾞ(True=セット、False=解除)
        '戻値：なし
        '----------------------------------------------------------------------
        If SetFlg = True Then
            TargetData = TargetData Or SetData
        End If
    End Sub

    ''' <summary>
    ''' True only when every bit of targetIdx is also set in TargetData. Callers pass single-bit
    ''' masks, so it works as a plain bit test: (5 And 4) = 4 gives True, (5 And 2) = 2 gives False.
    ''' A mask of 0 always yields True.
    ''' </summary>
    Private Function GetBitData(ByVal TargetData As Long, ByVal targetIdx As Long) As Boolean
        '----------------------------------------------------------------------
        '機能：元データより目的の情報を取得する
        '引数：ByVal    TargetData  :ビットデータ扱いのデータ
        '      ByVal    targetIdx   :チェックしたいビット指定
        '戻値：チェック結果(True=セット、False=解除)
        '----------------------------------------------------------------------

        If (TargetData And targetIdx) = targetIdx Then
            '対象のビットが1なのでTrueにて抜ける
            GetBitData = True
        Else
            GetBitData = False
        End If
    End Function

End Class
