' Saves a JsonPxx program to a UTF-8 text file as hand-built, tab-indented JSON with CRLF line
' breaks, and loads one back through DataContractJsonSerializer. The writer picks its layout from
' headder.style. "STD" puts the program fields at top level and adds humidity and product members.
' "VAC" wraps them in an "index" object, adds pressure and inert-gas members and names the array
' "v_steps". Any other style gets the index wrapper without those extras. The reader renames the
' keys "end", "step" and "seconds" to the member names end_, step_ and secs, which reverses the
' names the writer uses for those members.
Imports System.Runtime.Serialization.Json
Imports System.IO


Module JsonPxxAccessor
    ''' <summary>
    ''' Builds the whole document in one string, then writes it in a single call. jsonObj,
    ''' jsonObj.headder and jsonObj.steps are dereferenced unconditionally, so none of them may be
    ''' Nothing. When the style is not "STD", or the version is "1.3", jsonObj.v_steps must hold at
    ''' least as many entries as steps, because per-step values are read from it by the same index.
    ''' VB string comparison treats Nothing as an empty string, so a Nothing style takes the same
    ''' path as any non-STD, non-VAC style.
    ''' </summary>
    Sub JsonPxxToFile(ByVal filePath As String, ByVal jsonObj As JsonPxx)
        Dim st1 As String
        Dim str As String
        Dim steps_index As Integer
        Dim time_index As Integer
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("UTF-8")
        ' Replaces the encoding above with a UTF-8 encoder that writes no byte-order mark, so the
        ' file starts directly with "{".
        enc = New System.Text.UTF8Encoding(False)
        ' Opening with append False creates the file, or truncates an existing one, here, before
        ' any of the content is built.
        Dim sw As New System.IO.StreamWriter(filePath, False, enc)
        str = ""

        str = "{" + vbCr & vbLf ' -------------------------------- file start

        str = str + vbTab + """headder"": {" + vbCr & vbLf
        ' Header strings are written quoted as they stand, and a Nothing value becomes the literal
        ' null. version is the last header member, so it takes no trailing comma.
        str = str + vbTab + vbTab + """device"": "
        If IsNothing(jsonObj.headder.device) Then
            st1 = "null"
        Else
            st1 = """" + jsonObj.headder.device + """"
        End If
        str = str + st1 + "," + vbCr & vbLf
        str = str + vbTab + vbTab + """app"": "
        If IsNothing(jsonObj.headder.app) Then
            st1 = "null"
        Else
            st1 = """" + jsonObj.headder.app + """"
        End If
        str = str + st1 + "," + vbCr & vbLf
        str = str + vbTab + vbTab + """type"": "
        If IsNothing(jsonObj.headder.type) Then
            st1 = "null"
        Else
            st1 = """" + jsonObj.headder.type + """"
        End If
        str = str + st1 + "," + vbCr & vbLf
        str = str + vbTab + vbTab + """style"": "
        If IsNothing(jsonObj.headder.style) Then
            st1 = "null"
        Else
            st1 = """" + jsonObj.headder.style + """"
        End If
        str = str + st1 + "," + vbCr & vbLf
        str = str + vbTab + vbTab + """version"": "
        If IsNothing(jsonObj.headder.version) Then
            st1 = "null"
        Else
            st1 = """" + jsonObj.headder.version + """"
        End If
        str = str + st1 + vbCr & vbLf
        str = str + vbTab + "}," + vbCr & vbLf

        ' For any style other than "STD" the program fields go inside an "index" object, and each
        ' of them gets one extra leading tab so the nesting shows in the indentation.
        If jsonObj.headder.style <> "STD" Then
            str = str + vbTab + """index"": {" + vbCr & vbLf
        End If
        If jsonObj.headder.style <> "STD" Then
            str = str + vbTab
        End If
        str = str + vbTab + """name"": "
        If IsNothing(jsonObj.name) Then
            st1 = "null"
        Else
            ' Backslashes are doubled first so that the backslashes added for quotes, CR and LF
            ' are not doubled again; a name a"b\c becomes "a\"b\\c".
            st1 = """" + jsonObj.name.Replace("\", "\\").Replace("""", "\""").Replace(vbCr, "\r").Replace(vbLf, "\n") + """"
        End If
        str = str + st1 + "," + vbCr & vbLf

        If jsonObj.headder.style <> "STD" Then
            str = str + vbTab
        End If
        str = str + vbTab + """next_program"": "
        If IsNothing(jsonObj.next_program) Then
            st1 = "null"
        Else
            st1 = """" + jsonObj.next_program + """"
        End If
        str = str + st1 + "," + vbCr & vbLf

        If jsonObj.headder.style <> "STD" Then
            str = str + vbTab
        End If
        str = str + vbTab + """ctr_a"": {" + vbCr & vbLf

        If jsonObj.headder.style <> "STD" Then
            str = str + vbTab
        End If
        str = str + vbTab + vbTab + """cycle"": "
        ' When ctr_a is Nothing, each of cycle, start and end is written as null, so the object
        ' keeps all three keys; ctr_b below follows the same pattern.
        If IsNothing(jsonObj.ctr_a) Then
            st1 = "null"
        Else
            st1 = jsonObj.ctr_a.cycle.ToString
        End If
        str = str + st1 + "," + vbCr & vbLf

        If jsonObj.headder.style <> "STD" Then
            str = str + vbTab
        End If
        str = str + vbTab + vbTab + """start"": "
        If IsNothing(jsonObj.ctr_a) Then
            st1 = "null"
        Else
            st1 = jsonObj.ctr_a.start.ToString
        End If
        str = str + st1 + "," + vbCr & vbLf

        If jsonObj.headder.style <> "STD" Then
            str = str + vbTab
        End If
        str = str + vbTab + vbTab + """end"": "
        If IsNothing(jsonObj.ctr_a) Then
            st1 = "null"
        Else
            ' The end_ member is written under the key "end"; JsonPxxFromFile renames that key
            ' back to end_ when reading.
            st1 = jsonObj.ctr_a.end_.ToString
        End If
        str = str + st1 + vbCr & vbLf

        If jsonObj.headder.style <> "STD" Then
            str = str + vbTab
        End If
        str = str + vbTab + "}," + vbCr & vbLf

        If jsonObj.headder.style <> "STD" Then
            str = str + vbTab
        End If
        str = str + vbTab + """ctr_b"": {" + vbCr & vbLf

        If jsonObj.headder.style <> "STD" Then
            str = str + vbTab
        End If
        str = str + vbTab + vbTab + """cycle"": "
        If IsNothing(jsonObj.ctr_b) Then
            st1 = "null"
        Else
            st1 = jsonObj.ctr_b.cycle.ToString
        End If
        str = str + st1 + "," + vbCr & vbLf

        If jsonObj.headder.style <> "STD" Then
            str = str + vbTab
        End If
        str = str + vbTab + vbTab + """start"": "
        If IsNothing(jsonObj.ctr_b) Then
            st1 = "null"
        Else
            st1 = jsonObj.ctr_b.start.ToString
        End If
        str = str + st1 + "," + vbCr & vbLf

        If jsonObj.headder.style <> "STD" Then
            str = str + vbTab
        End If
        str = str + vbTab + vbTab + """end"": "
        If IsNothing(jsonObj.ctr_b) Then
            st1 = "null"
        Else
            st1 = jsonObj.ctr_b.end_.ToString
        End If
        str = str + st1 + vbCr & vbLf

        If jsonObj.headder.style <> "STD" Then
            str = str + vbTab
        End If
        str = str + vbTab + "}," + vbCr & vbLf

        If jsonObj.headder.style <> "STD" Then
            str = str + vbTab
        End If
        str = str + vbTab + """slot"": "
        st1 = jsonObj.slot.ToString
        str = str + st1 + "," + vbCr & vbLf

        If jsonObj.headder.style <> "STD" Then
            str = str + vbTab
        End If
        str = str + vbTab + """end_mode"": "
        If IsNothing(jsonObj.end_mode) Then
            st1 = "null"
        Else
            st1 = """" + jsonObj.end_mode + """"
        End If
        str = str + st1 + "," + vbCr & vbLf

        If jsonObj.headder.style <> "STD" Then
            str = str + vbTab
        End If
        str = str + vbTab + """h_temp"": "
        ' Temperatures use the invariant culture, so the decimal separator is always a point: 25.5
        ' stays 25.5 rather than 25,5 under a comma-decimal culture.
        st1 = jsonObj.h_temp.ToString(System.Globalization.CultureInfo.InvariantCulture)
        str = str + st1 + "," + vbCr & vbLf

        If jsonObj.headder.style <> "STD" Then
            str = str + vbTab
        End If
        str = str + vbTab + """l_temp"": "
        st1 = jsonObj.l_temp.ToString(System.Globalization.CultureInfo.InvariantCulture)
        str = str + st1 + "," + vbCr & vbLf

        ' Humidity limits appear only for "STD" and come from top-level members.
        If jsonObj.headder.style = "STD" Then
            If jsonObj.headder.style <> "STD" Then
                str = str + vbTab
            End If
            str = str + vbTab + """h_humi"": "
            st1 = jsonObj.h_humi.ToString
            str = str + st1 + "," + vbCr & vbLf

            If jsonObj.headder.style <> "STD" Then
                str = str + vbTab
            End If
            str = str + vbTab + """l_humi"": "
            st1 = jsonObj.l_humi.ToString
            str = str + st1 + "," + vbCr & vbLf
        End If

        ' Pressure limits appear only for "VAC" and are read from jsonObj.index, which must then
        ' not be Nothing.
        If jsonObj.headder.style = "VAC" Then
            ' Inside this "VAC"-only block the style is never "STD", so the extra index tab is
            ' always added.
            If jsonObj.headder.style <> "STD" Then
                str = str + vbTab
            End If
            str = str + vbTab + """h_pres"": "
            st1 = jsonObj.index.h_pres.ToString
            str = str + st1 + "," + vbCr & vbLf

            If jsonObj.headder.style <> "STD" Then
                str = str + vbTab
            End If
            str = str + vbTab + """l_pres"": "
            st1 = jsonObj.index.l_pres.ToString
            str = str + st1 + "," + vbCr & vbLf
        End If

        If jsonObj.headder.style <> "STD" Then
            str = str + vbTab
        End If
        str = str + vbTab + """pre_mode_temp"": "
        If IsNothing(jsonObj.pre_mode_temp) Then
            st1 = "null"
        Else
            st1 = """" + jsonObj.pre_mode_temp + """"
        End If
        str = str + st1 + "," + vbCr & vbLf

        If jsonObj.headder.style <> "STD" Then
            str = str + vbTab
        End If
        str = str + vbTab + """pre_temp"": "
        st1 = jsonObj.pre_temp.ToString(System.Globalization.CultureInfo.InvariantCulture)
        ' For TSA, pre_temp is the last member of the index object and takes no comma.
        str = str + st1 + If(jsonObj.headder.style = "STD" OrElse jsonObj.headder.style = "VAC", ",", "") + vbCr & vbLf

        ' Only "STD" writes the humidity pre-control mode and value; sensor follows them, so both
        ' carry commas.
        If jsonObj.headder.style = "STD" Then
            If jsonObj.headder.style <> "STD" Then
                str = str + vbTab
            End If
            str = str + vbTab + """pre_mode_humi"": "
            If IsNothing(jsonObj.pre_mode_humi) Then
                st1 = "null"
            Else
                st1 = """" + jsonObj.pre_mode_humi + """"
            End If
            str = str + st1 + "," + vbCr & vbLf

            If jsonObj.headder.style <> "STD" Then
                str = str + vbTab
            End If
            str = str + vbTab + """pre_humi"": "
            st1 = jsonObj.pre_humi.ToString
            str = str + st1 + "," + vbCr & vbLf
        End If

        ' For "VAC", pre_pres is the last member of the index object, so it has no comma; both
        ' values come from jsonObj.index.
        If jsonObj.headder.style = "VAC" Then
            If jsonObj.headder.style <> "STD" Then
                str = str + vbTab
            End If
            str = str + vbTab + """pre_mode_pres"": "
            If IsNothing(jsonObj.index.pre_mode_pres) Then
                st1 = "null"
            Else
                st1 = """" + jsonObj.index.pre_mode_pres + """"
            End If
            str = str + st1 + "," + vbCr & vbLf

            If jsonObj.headder.style <> "STD" Then
                str = str + vbTab
            End If
            str = str + vbTab + """pre_pres"": "
            st1 = jsonObj.index.pre_pres.ToString
            str = str + st1 + vbCr & vbLf
        End If

        ' sensor is written only for "STD". It keeps its comma because the steps array follows at
        ' the same level.
        If jsonObj.headder.style = "STD" Then
            If jsonObj.headder.style <> "STD" Then
                str = str + vbTab
            End If
            str = str + vbTab + """sensor"": "
            If IsNothing(jsonObj.sensor) Then
                st1 = "null"
            Else
                st1 = """" + jsonObj.sensor + """"
            End If
            str = str + st1 + "," + vbCr & vbLf
        End If

        ' Closes the index object for non-STD layouts; the comma separates it from the steps
        ' array.
        If jsonObj.headder.style <> "STD" Then
            str = str + vbTab + "}," + vbCr & vbLf
        End If

        '--------------------------------------------------------------
        If jsonObj.headder.style = "VAC" Then
            ' "VAC" names the array "v_steps" and all other styles "steps", but the step count
            ' always comes from jsonObj.steps.
            str = str + vbTab + """v_steps"": [" + vbCr & vbLf
        Else
            str = str + vbTab + """steps"": [" + vbCr & vbLf
        End If

        ' Each step becomes one object. An empty steps array writes the opening and closing
        ' brackets with nothing between them.
        For steps_index = 0 To jsonObj.steps.Length - 1
            str = str + vbTab + vbTab + "{" + vbCr & vbLf
            str = str + vbTab + vbTab + vbTab + """step"": "
            ' step_ is written under the key "step", which the reader maps back to step_.
            st1 = jsonObj.steps(steps_index).step_.ToString
            str = str + st1 + "," + vbCr & vbLf

            If jsonObj.headder.style <> "STD" Then
                str = str + vbTab + vbTab + vbTab + """temp_ctl"": "
                ' For every non-STD style, temp_ctl is taken from v_steps at the same index, not
                ' from steps.
                Dim sw1 As Boolean = jsonObj.v_steps(steps_index).temp_ctl
                ' Boolean.ToString gives "True" or "False"; lowercasing turns it into the JSON
                ' literal true or false.
                st1 = sw1.ToString.ToLower
                str = str + st1 + "," + vbCr & vbLf
            End If

            str = str + vbTab + vbTab + vbTab + """temp"": "
            st1 = jsonObj.steps(steps_index).temp.ToString(System.Globalization.CultureInfo.InvariantCulture)
            str = str + st1 + "," + vbCr & vbLf
            str = str + vbTab + vbTab + vbTab + """temp_ramp"": "
            st1 = jsonObj.steps(steps_index).temp_ramp.ToString.ToLower
            str = str + st1 + "," + vbCr & vbLf

            If jsonObj.headder.style = "STD" Then
                ' Humidity control, target and ramp are step fields only in "STD".
                str = str + vbTab + vbTab + vbTab + """humi_ctl"": "
                Dim sw1 As Boolean = jsonObj.steps(steps_index).humi_ctl
                st1 = sw1.ToString.ToLower
                str = str + st1 + "," + vbCr & vbLf
                str = str + vbTab + vbTab + vbTab + """humi"": "
                st1 = jsonObj.steps(steps_index).humi.ToString
                str = str + st1 + "," + vbCr & vbLf
                str = str + vbTab + vbTab + vbTab + """humi_ramp"": "
                sw1 = jsonObj.steps(steps_index).humi_ramp
                st1 = sw1.ToString.ToLower
                str = str + st1 + "," + vbCr & vbLf
            End If

            If jsonObj.headder.style = "VAC" Then
                str = str + vbTab + vbTab + vbTab + """pres_ctl"": "
                ' pres_ctl has no null check. VB concatenation treats a Nothing string as empty,
                ' so it would be written as an empty quoted string.
                st1 = """" + jsonObj.v_steps(steps_index).pres_ctl + """"
                str = str + st1 + "," + vbCr & vbLf
                str = str + vbTab + vbTab + vbTab + """pres"": "
                st1 = jsonObj.v_steps(steps_index).pres.ToString
                str = str + st1 + "," + vbCr & vbLf
                str = str + vbTab + vbTab + vbTab + """pres_ramp"": "
                Dim sw1 As Boolean = jsonObj.v_steps(steps_index).pres_ramp
                st1 = sw1.ToString.ToLower
                str = str + st1 + "," + vbCr & vbLf
            End If

            str = str + vbTab + vbTab + vbTab + """hours"": "
            st1 = jsonObj.steps(steps_index).hours.ToString
            str = str + st1 + "," + vbCr & vbLf
            str = str + vbTab + vbTab + vbTab + """minutes"": "
            st1 = jsonObj.steps(steps_index).minutes.ToString
            str = str + st1 + "," + vbCr & vbLf
            ' seconds is written for "VAC" or for version "1.3" and is always read from
            ' v_steps.secs, so a 1.3 STD program also needs v_steps filled.
            If jsonObj.headder.style = "VAC" OrElse jsonObj.headder.version = "1.3" Then
                str = str + vbTab + vbTab + vbTab + """seconds"": "
                st1 = jsonObj.v_steps(steps_index).secs.ToString
                str = str + st1 + "," + vbCr & vbLf
            End If

            If jsonObj.headder.style = "STD" Then
                ' Product control and refrigeration fields exist only in "STD"; prod_pos and
                ' prod_neg use the invariant culture for the decimal point.
                str = str + vbTab + vbTab + vbTab + """prod_ctl"": "
                Dim sw1 As Boolean = jsonObj.steps(steps_index).prod_ctl
                st1 = sw1.ToString.ToLower
                str = str + st1 + "," + vbCr & vbLf
                str = str + vbTab + vbTab + vbTab + """prod_pos"": "
                st1 = jsonObj.steps(steps_index).prod_pos.ToString(System.Globalization.CultureInfo.InvariantCulture)
                str = str + st1 + "," + vbCr & vbLf
                str = str + vbTab + vbTab + vbTab + """prod_neg"": "
                st1 = jsonObj.steps(steps_index).prod_neg.ToString(System.Globalization.CultureInfo.InvariantCulture)
                str = str + st1 + "," + vbCr & vbLf
                str = str + vbTab + vbTab + vbTab + """refrig"": "
                If IsNothing(jsonObj.steps(steps_index).refrig) Then
                    st1 = "null"
                Else
                    st1 = """" + jsonObj.steps(steps_index).refrig + """"
                End If
                str = str + st1 + "," + vbCr & vbLf
            End If

            '--------------------------------------
            str = str + vbTab + vbTab + vbTab + """time_sigs"": "
            ' Nothing becomes an empty array rather than null. Otherwise each value is followed by
            ' a comma and the trailing one is trimmed: values 1 and 2 build [1,2, and end as
            ' [1,2]. An empty array leaves just [ and gives [].
            If IsNothing(jsonObj.steps(steps_index).time_sigs) Then
                st1 = "[]"
            Else
                st1 = "["
                For time_index = 0 To jsonObj.steps(steps_index).time_sigs.Length - 1 'time_sigs
                    st1 = st1 + (jsonObj.steps(steps_index).time_sigs(time_index)).ToString + ","
                Next
                st1 = st1.TrimEnd(CChar(","))
                st1 = st1 + "]"
            End If
            str = str + st1 + "," + vbCr & vbLf

            '----------------------------------------
            str = str + vbTab + vbTab + vbTab + """X1"": "
            ' Version "1.3" stores X1 as a number array with one decimal place, for example 3
            ' becomes 3.0, and Nothing and an empty array both give []. Other versions write the
            ' values as they stand, and Nothing as null.
            If jsonObj.headder.version <> "1.3" Then
                If IsNothing(jsonObj.steps(steps_index).X1) Then
                    st1 = "null"
                Else
                    ' Each value is formatted with the invariant culture, so decimals use a point.
                    st1 = "[" + String.Join(",", Array.ConvertAll(jsonObj.steps(steps_index).X1, Function(x) x.ToString(System.Globalization.CultureInfo.InvariantCulture))) + "]"
                End If
            Else
                '--------------------------------
                If IsNothing(jsonObj.steps(steps_index).X1) OrElse 0 = jsonObj.steps(steps_index).X1.Length Then
                    st1 = "[]"
                Else
                    st1 = "["
                    For time_index = 0 To jsonObj.steps(steps_index).X1.Length - 1
                        ' The format 0.0 rounds to one decimal place, so 2.46 is written as 2.5.
                        st1 = st1 + (jsonObj.steps(steps_index).X1(time_index)).ToString("0.0", System.Globalization.CultureInfo.InvariantCulture) + ","
                    Next
                    st1 = st1.TrimEnd(CChar(","))
                    st1 = st1 + "]"
                End If
            End If
            str = str + st1 + "," + vbCr & vbLf

            '----------------------------------------------
            str = str + vbTab + vbTab + vbTab + """X2"": "
            ' X2 and X3 are joined using each element's default ToString, and Nothing is written
            ' as null rather than [].
            If IsNothing(jsonObj.steps(steps_index).X2) Then
                st1 = "null"
            Else
                st1 = "[" + String.Join(",", jsonObj.steps(steps_index).X2) + "]"
            End If
            str = str + st1 + "," + vbCr & vbLf

            '----------------------------------------------
            str = str + vbTab + vbTab + vbTab + """X3"": "
            If IsNothing(jsonObj.steps(steps_index).X3) Then
                st1 = "null"
            Else
                st1 = "[" + String.Join(",", jsonObj.steps(steps_index).X3) + "]"
            End If
            str = str + st1 + "," + vbCr & vbLf

            ' damper and wind are step fields for every style except "VAC"; wind is then the last
            ' member, so it takes no comma.
            If jsonObj.headder.style <> "VAC" Then
                str = str + vbTab + vbTab + vbTab + """damper"": "
                If IsNothing(jsonObj.steps(steps_index).damper) Then
                    st1 = "null"
                Else
                    st1 = """" + jsonObj.steps(steps_index).damper + """"
                End If
                str = str + st1 + "," + vbCr & vbLf
            End If

            str = str + vbTab + vbTab + vbTab + """pause"": "
            ' pause and soak_ctl are written for every style.
            Dim sw_pause As Boolean = jsonObj.steps(steps_index).pause
            st1 = sw_pause.ToString.ToLower
            str = str + st1 + "," + vbCr & vbLf
            str = str + vbTab + vbTab + vbTab + """soak_ctl"": "
            Dim sw_soak_ctl As Boolean = jsonObj.steps(steps_index).soak_ctl
            st1 = sw_soak_ctl.ToString.ToLower
            str = str + st1 + "," + vbCr & vbLf

            If jsonObj.headder.style <> "VAC" Then
                str = str + vbTab + vbTab + vbTab + """wind"": "
                If IsNothing(jsonObj.steps(steps_index).wind) Then
                    st1 = "null"
                Else
                    st1 = """" + jsonObj.steps(steps_index).wind + """"
                End If
                str = str + st1 + vbCr & vbLf
            End If

            ' For "VAC" the ventilation and inert-gas members close the step object, so
            ' inert_pres_l has no comma.
            If jsonObj.headder.style = "VAC" Then
                str = str + vbTab + vbTab + vbTab + """ventilation"": "
                Dim sw_ventilation As Boolean = jsonObj.v_steps(steps_index).ventilation
                st1 = sw_ventilation.ToString.ToLower
                str = str + st1 + "," + vbCr & vbLf
                str = str + vbTab + vbTab + vbTab + """inert_count"": "
                st1 = jsonObj.v_steps(steps_index).inert_count.ToString
                str = str + st1 + "," + vbCr & vbLf
                str = str + vbTab + vbTab + vbTab + """inert_pres_h"": "
                st1 = jsonObj.v_steps(steps_index).inert_pres_h.ToString
                str = str + st1 + "," + vbCr & vbLf
                str = str + vbTab + vbTab + vbTab + """inert_pres_l"": "
                st1 = jsonObj.v_steps(steps_index).inert_pres_l.ToString
                str = str + st1 + vbCr & vbLf
            End If
            str = str + vbTab + vbTab + "}"
            ' Only the last step's closing brace omits the separating comma.
            If steps_index = jsonObj.steps.Length - 1 Then
                str = str + vbCr & vbLf
            Else
                str = str + "," + vbCr & vbLf
            End If
        Next

        str = str + vbTab + "]" + vbCr & vbLf
        ' The document ends with the closing brace and no trailing line break.
        str = str + "}"

        '--------------------------------------------------------------

        sw.Write(str)
        ' The text is written in one call just before closing, and closing flushes it to the file.
        sw.Close()
    End Sub

    ''' <summary>
    ''' Replaces the caller's jsonObj with the object read from filePath, or with Nothing if the
    ''' JSON cannot be deserialized. Errors from reading the file itself happen before the Try block
    ''' and reach the caller.
    ''' </summary>
    Sub JsonPxxFromFile(ByVal filePath As String, ByRef jsonObj As JsonPxx)
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("UTF-8")
        Dim vbytes() As Byte

        Dim jsonString As String
        ' ReadAllText still honours a byte-order mark if the file has one, so UTF-8 files load
        ' with or without a BOM.
        jsonString = File.ReadAllText(filePath, enc)

        ' Renames the keys end, step and seconds to end_, step_ and secs to match the member
        ' names. Each pattern needs the closing quote right after the word and then a colon, so
        ' "steps", "v_steps" and a string value "end" are left alone; whitespace before the colon
        ' is dropped.
        jsonString = System.Text.RegularExpressions.Regex.Replace(jsonString, """end""\s*:", """end_"":")
        jsonString = System.Text.RegularExpressions.Regex.Replace(jsonString, """step""\s*:", """step_"":")
        jsonString = System.Text.RegularExpressions.Regex.Replace(jsonString, """seconds""\s*:", """secs"":")

        Dim stream As MemoryStream
        ' The serializer reads from a stream, so the edited string is encoded back to UTF-8 bytes
        ' in a memory stream.
        Dim ser As New DataContractJsonSerializer(GetType(JsonPxx))
        vbytes = enc.GetBytes(jsonString)
        stream = New MemoryStream(vbytes)

        Try
            ' Any failure, whether a SerializationException or another exception, leaves jsonObj
            ' as Nothing, so callers detect a bad file by testing it for Nothing.
            jsonObj = DirectCast(ser.ReadObject(stream), JsonPxx)
        Catch ex As System.Runtime.Serialization.SerializationException
            jsonObj = Nothing
        Catch ex As Exception
            jsonObj = Nothing
        End Try

        ' Reached on both the success and failure paths, since every exception from ReadObject is
        ' caught above.
        stream.Close()
    End Sub
End Module
