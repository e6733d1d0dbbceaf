Imports Xunit
Imports P_Editor
Imports P_Editor.Module1

''' <summary>The editor, P-Editor: its settings, its program files and its editors.</summary>
Public Class PEditorTests

    <Fact>
    Public Sub InitFile_SavesAndLoadsEveryValue()
        Run(Sub()
                Dim file As String = IO.Path.Combine(InitFolder(), "roundtrip.ini")
                ' File.Delete does nothing when the file is absent, and removing any earlier file
                ' makes the new InitFile start from defaults instead of values left by an earlier
                ' run.
                IO.File.Delete(file)
                Dim ini As New InitFile(file)
                Dim fields = GetType(PRG_Init).GetFields()
                ' Every value but the fixed type gets a value other than its default.
                For i As Integer = 0 To fields.Length - 1
                    Dim f = fields(i)
                    ' lngType is skipped, so it keeps the value InitFile gave it.
                    If f.Name = "lngType" Then Continue For
                    If f.FieldType Is GetType(String) Then
                        f.SetValue(ini.PrgInit, "v" & i)
                    Else
                        ' Numeric fields get i + 2 converted to their own type, so the field at
                        ' index 3 gets 5, stored as 5.0F in a Single or 5L in a Long; ChangeType
                        ' throws for a field type it cannot convert to.
                        f.SetValue(ini.PrgInit, Convert.ChangeType(i + 2, f.FieldType))
                    End If
                Next
                ' And, unlike AndAlso, evaluates all four saves even when one returns False, so
                ' every section is written before the single assertion.
                Assert.True(ini.SaveInit() And ini.SaveInit_GraphInf() And ini.SaveInit_FileDialogInf() And ini.SaveInit_LanguageInf())
                Dim back As New InitFile(file)
                ' Only the fields named here are compared after reloading; any other field is
                ' filled above but not checked.
                Dim positional = {"lngTempMin", "lngTempMax", "lngHumiMin", "lngHumiMax", "lngHumi", "lngRef", "lngRefCnt", "strTS",
                    "lngSample", "sngWarnTempMin", "sngWarnTempMax", "lngWarnHumiMin", "lngWarnHumiMax", "lngWind", "lngHeater",
                    "lngDehu", "lngSubHu", "lngAutoDrain", "lngPrgDataType", "lngDspTempMin", "lngDspTempMax", "lngDspHumiMin",
                    "lngDspHumiMax", "lngGridTemp", "lngGridHumi", "intGridTime", "lngCurInfPos_X", "lngCurInfPos_Y",
                    "strFileDialogDir", "lngLang", "lngPressMin", "lngPressMax", "lngWarnPressMin", "lngWarnPressMax", "lngPress",
                    "lngDspPressMin", "lngDspPressMax", "intGridPress", "lngCompact", "lngCngRate"}
                For Each name As String In positional
                    Dim f = GetType(PRG_Init).GetField(name)
                    ' Both values are boxed, so the element type must match as well as the value.
                    Assert.Equal(f.GetValue(ini.PrgInit), f.GetValue(back.PrgInit))
                Next
                ' A missing file gives every default.
                Dim none As New InitFile(file & ".missing")
                ' Nothing exists at this path, so lngTempMin and lngGridTemp come back as -100 and
                ' 5.
                Assert.Equal(-100.0F, none.PrgInit.lngTempMin)
                Assert.Equal(5L, none.PrgInit.lngGridTemp)
            End Sub)
    End Sub

    <Fact>
    Public Sub SaveProgramV_WritesStepsTheReaderReadsBack()
        Run(Sub()
                Dim file As String = WriteProgram(enmPGDATA_TYPE.ThermoHygro)
                ' The written program file has exactly gc_lngPGFileSize bytes.
                Assert.Equal(gc_lngPGFileSize, New IO.FileInfo(file).Length)
                Using frm As New FrmEdit()
                    ' The reader needs a form, which Using disposes afterwards; what it reads
                    ' lands in the shared g_PgmData1, and the next assertions inspect that.
                    Assert.Equal(enmPGREAD.Success, Load_Binnay_PRG(frm, file, g_PgmData1, False))
                End Using
                ' Steps are indexed from 1, and exactly two are read back.
                Assert.Equal(2L, g_PgmData1.DataIdxInf.lngStepNum)
                ' Temperature reads back with one decimal, humidity as a whole number and time in
                ' the four-digit-hours form shown, e.g. 0001:30:00.
                Assert.Equal({"25.0", "50", "0000:10:00", "80.0", "85", "0001:30:00"},
                             {g_PgmData1.str_Data(1, enmPGDATA.Temp), g_PgmData1.str_Data(1, enmPGDATA.Humi), g_PgmData1.str_Data(1, enmPGDATA.Time),
                              g_PgmData1.str_Data(2, enmPGDATA.Temp), g_PgmData1.str_Data(2, enmPGDATA.Humi), g_PgmData1.str_Data(2, enmPGDATA.Time)})
            End Sub)
    End Sub
End Class
