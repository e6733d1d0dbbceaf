''' <summary>The converter, binJson: its jobs through its window, and its conversion rules.</summary>
Public Class BinJsonTests

    ''' <summary>A two-step program of each style as the converter writes it (no white space, ' for ").</summary>
    Private Shared ReadOnly Programs As New Dictionary(Of String, String) From {
        {"STD", "{'headder':{'device':'','app':'','type':'','style':'STD','version':'1.2'},'name':'STD-TEST','next_program':'2','ctr_a':{'cycle':3,'start':1,'end':2},'ctr_b':{'cycle':0,'start':0,'end':0},'slot':5,'end_mode':'HOLD','h_temp':190,'l_temp':-50,'h_humi':100,'l_humi':0,'pre_mode_temp':'SV','pre_temp':23.5,'pre_mode_humi':'PV','pre_humi':60,'sensor':null,'steps':[{'step':1,'temp':25.5,'temp_ramp':true,'humi_ctl':true,'humi':65,'humi_ramp':false,'hours':1,'minutes':30,'prod_ctl':true,'prod_pos':5,'prod_neg':-5,'refrig':'REF1','time_sigs':[1,3],'X1':null,'X2':null,'X3':null,'damper':'','pause':false,'soak_ctl':true,'wind':''},{'step':2,'temp':85,'temp_ramp':false,'humi_ctl':true,'humi':85,'humi_ramp':true,'hours':2,'minutes':0,'prod_ctl':false,'prod_pos':0,'prod_neg':0,'refrig':'REF9','time_sigs':[],'X1':null,'X2':null,'X3':null,'damper':'','pause':true,'soak_ctl':false,'wind':''}]}"},
        {"VAC", "{'headder':{'device':'','app':'','type':'','style':'VAC','version':'1.2'},'index':{'name':'VAC-TEST','next_program':'1','ctr_a':{'cycle':2,'start':1,'end':2},'ctr_b':{'cycle':0,'start':0,'end':0},'slot':7,'end_mode':'STANDBY','h_temp':200,'l_temp':0,'h_pres':1100,'l_pres':0,'pre_mode_temp':'PV','pre_temp':30,'pre_mode_pres':'SV','pre_pres':1013},'v_steps':[{'step':1,'temp_ctl':true,'temp':120.5,'temp_ramp':true,'pres_ctl':'1','pres':500,'pres_ramp':true,'hours':0,'minutes':10,'seconds':30,'time_sigs':[2],'X1':null,'X2':null,'X3':null,'pause':false,'soak_ctl':true,'ventilation':true,'inert_count':5,'inert_pres_h':1013,'inert_pres_l':3},{'step':2,'temp_ctl':false,'temp':0,'temp_ramp':false,'pres_ctl':'3','pres':10,'pres_ramp':false,'hours':1,'minutes':2,'seconds':3,'time_sigs':[],'X1':null,'X2':null,'X3':null,'pause':true,'soak_ctl':false,'ventilation':false,'inert_count':10,'inert_pres_h':1000,'inert_pres_l':5}]}"},
        {"TSA", "{'headder':{'device':'','app':'','type':'','style':'TSA','version':'1.2'},'index':{'name':'TSA-TEST','next_program':'3','ctr_a':{'cycle':0,'start':0,'end':0},'ctr_b':{'cycle':5,'start':1,'end':2},'slot':9,'end_mode':'RUN','h_temp':100,'l_temp':-70,'pre_mode_temp':'OFF','pre_temp':0},'steps':[{'step':1,'temp_ctl':true,'temp':-40,'temp_ramp':true,'hours':3,'minutes':15,'time_sigs':[4,5],'X1':null,'X2':null,'X3':null,'damper':'','pause':false,'soak_ctl':true,'wind':''},{'step':2,'temp_ctl':true,'temp':25,'temp_ramp':false,'hours':0,'minutes':30,'time_sigs':[],'X1':null,'X2':null,'X3':null,'damper':'','pause':true,'soak_ctl':false,'wind':''}]}"}}

    ''' <summary>
    ''' Json turns a stored program into real JSON by turning every ' into ", which works because
    ''' none of the sample values holds an apostrophe.
    ''' </summary>
    Private Shared Function Json(ByVal style As String) As String
        Return Programs(style).Replace("'", """")
    End Function

    ''' <summary>
    ''' Flat drops every white-space character, so output from the JSON writer, whatever its layout,
    ''' can be compared with the compact samples.
    ''' </summary>
    Private Shared Function Flat(ByVal json As String) As String
        Return System.Text.RegularExpressions.Regex.Replace(json, "\s", "")
    End Function

    ''' <summary>
    ''' Expected texts come from the same resource manager the program uses, so the assertions
    ''' follow the active language instead of holding literal wording.
    ''' </summary>
    Private Shared Function Msg(ByVal key As String) As String
        Return CStr(binJson.Module1.rm.GetString(key))
    End Function

    ''' <summary>A path in a scratch folder, holding text if given and no file otherwise.</summary>
    Private Shared Function ScratchFile(ByVal name As String, Optional ByVal text As String = Nothing) As String
        ' Each call deletes any file left at the path by an earlier run, so tests start clean.
        ' With no text, the result is a path with no file, used as an output target or as a
        ' missing input.
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "binJsonTests")
        IO.Directory.CreateDirectory(folder)
        Dim path As String = IO.Path.Combine(folder, name)
        IO.File.Delete(path)
        If text IsNot Nothing Then IO.File.WriteAllText(path, text)
        Return path
    End Function

    ''' <summary>The style's program as a .pgm, written by the program's own JtoB and SaveProgramV.</summary>
    Private Shared Function PgmFile(ByVal style As String) As String
        ' The program's own path from JSON to .pgm. It uses and overwrites the shared g_PgmData,
        ' so earlier tests leave nothing in it. The output path is put in strPgmNameFull before
        ' SaveProgramV, and that same field is returned as the saved file.
        Dim jsf As binJson.JsonPxx = Nothing
        binJson.JsonPxxAccessor.JsonPxxFromFile(ScratchFile(style & ".json", Json(style)), jsf)
        binJson.Module1.mkChamberTable()
        binJson.Module1.PgmClser(binJson.Module1.g_PgmData)
        Xunit.Assert.True(binJson.Module1.JtoB(jsf, binJson.Module1.g_PgmData))
        binJson.Module1.g_PgmData.strPgmNameFull = ScratchFile(style & ".pgm")
        Xunit.Assert.True(binJson.Module1.SaveProgramV(binJson.Module1.g_PgmData, True))
        Return binJson.Module1.g_PgmData.strPgmNameFull
    End Function

    ''' <summary>The window as the program opens it; the test runner passes no language, so Japanese.</summary>
    Private Shared Function Started() As binJson.fbinJson
        ' Showing the form runs its load-time setup, so the window starts with Japanese captions,
        ' as LanguageMenu_SwitchesEveryCaption checks.
        Dim frm As New binJson.fbinJson()
        frm.Show()
        Return frm
    End Function

    <Xunit.Fact>
    Public Sub ConvertButton_ConvertsAPgmToJson()
        Run(Sub()
                ' Choosing is given the input .pgm first and then the output .json. Every
                ' confirmation is answered Yes. The three expected texts are one built on the
                ' input path, one built around the output path, and a fixed closing one.
                Dim pgm As String = PgmFile("STD")
                Dim jsonFile As String = ScratchFile("STD.out.json")
                Using frm As binJson.fbinJson = Started()
                    Dim texts = Answering(DialogResult.Yes, Sub() Choosing({pgm, jsonFile}, Sub() frm.Button13.PerformClick()))
                    Xunit.Assert.Equal({pgm & Msg("M_002_0122"), Msg("M_002_0126") & jsonFile & Msg("M_002_0127"), Msg("M_002_0128")}, texts)
                End Using
                ' The output must match the source text once spaces are removed, so key order and
                ' number forms such as 23.5 and 85 must survive the trip.
                Xunit.Assert.Equal(Json("STD"), Flat(IO.File.ReadAllText(jsonFile)))
            End Sub)
    End Sub

    <Xunit.Fact>
    Public Sub FileConvert_ConvertsJsonToAPgmTheEditorReadsAlike()
        Run(Sub()
                Dim jsonFile As String = ScratchFile("VAC.json", Json("VAC"))
                Dim pgm As String = ScratchFile("VAC.out.pgm")
                Using frm As binJson.fbinJson = Started()
                    ' The menu route runs JSON to .pgm for a VAC program. Only the last message is
                    ' checked here.
                    Dim texts = Answering(DialogResult.Yes, Sub() Choosing({jsonFile, pgm}, Sub() frm.ConvertToolStripMenuItem.PerformClick()))
                    Xunit.Assert.Equal(Msg("M_002_0128"), texts.Last)
                End Using
                ' The written file is read back with the editor's loader into a freshly cleared
                ' structure. This checks the file itself, not the converter's memory.
                Dim pgmData As binJson.Module1.g_StruPgmData
                binJson.Module1.PgmClser(pgmData)
                Xunit.Assert.Equal(binJson.Module1.enmPGREAD.Success, binJson.Module1.Load_Binnay_PRG(pgm, pgmData))
                With pgmData
                    ' A VAC program is expected to be stored with the Oven data type.
                    Xunit.Assert.Equal(binJson.Module1.enmPGDATA_TYPE.Oven, CType(.HedDBInf.lngType, binJson.Module1.enmPGDATA_TYPE))
                    ' The stored name is padded with Chr(0), so the padding is trimmed before
                    ' comparing.
                    Xunit.Assert.Equal("VAC-TEST", .DataIdxInf.strPgmName.TrimEnd(Chr(0)))
                    ' Values are kept in thousandths. A step temp of 120.5 becomes 120500, h_pres
                    ' 1100 becomes 1100000, and pre_pres 1013 becomes 1013000 in lngStart(6). Step
                    ' arrays are indexed from 1.
                    Xunit.Assert.Equal({2L, 120500L, 1100000L, 1013000L}, {.DataIdxInf.lngStepNum, .DataStepInf(1).lngEndInf(0), .HedDBInf.lngWarnPressMax, .DataIdxInf.lngStart(6)})
                    ' pres_ctl '1' shows as USUALCTRL and '3' as VACUUMING. Hours, minutes and
                    ' seconds 0,10,30 format as 0000:10:30, and 1,2,3 as 0001:02:03.
                    Xunit.Assert.Equal({Msg("USUALCTRL"), "0000:10:30", Msg("VACUUMING"), "0001:02:03"}, {.str_Data(1, 5), .str_Data(1, 7), .str_Data(2, 5), .str_Data(2, 7)})
                End With
            End Sub)
    End Sub

    <Xunit.Fact>
    Public Sub DroppedFile_IsConfirmedAndConverted_AMalformedJsonGetsItsMessage()
        Run(Sub()
                ' The JSON is cut off mid-object, so it fails to parse.
                Dim bad As String = ScratchFile("bad.json", "{ ""headder"": { ""style"": ""STD"", oops")
                Using frm As binJson.fbinJson = Started()
                    Dim data As New DataObject(DataFormats.FileDrop, New String() {bad})
                    ' The enter event starts with effect None, so Copy afterwards shows the form
                    ' accepted the file drop.
                    Dim enter As New DragEventArgs(data, 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
                    CallPrivate(frm, "OnDragEnter", enter)
                    Xunit.Assert.Equal(DragDropEffects.Copy, enter.Effect)
                    Dim texts = Answering(DialogResult.Yes, Sub() CallPrivate(frm, "OnDragDrop", New DragEventArgs(data, 0, 0, 0, DragDropEffects.All, DragDropEffects.Copy)))
                    ' Two texts name the dropped file and the last is fixed. The failed conversion
                    ' must also clear bcanGo.
                    Xunit.Assert.Equal({bad & Msg("M_002_0117"), bad & Msg("M_002_0121"), Msg("M_002_0133")}, texts)
                    Xunit.Assert.False(frm.bcanGo)
                End Using
            End Sub)
    End Sub

    <Xunit.Fact>
    Public Sub LanguageMenu_SwitchesEveryCaption()
        Run(Sub()
                Using frm As binJson.fbinJson = Started()
                    ' A lambda, so each call reads the captions as they are at that moment.
                    Dim captions = Function() {frm.Text, frm.Button13.Text, frm.Button5.Text, frm.FileToolStripMenuItem.Text, frm.ConvertToolStripMenuItem.Text,
                                               frm.EndToolStripMenuItem.Text, frm.HelpToolStripMenuItem.Text, frm.DescriptionToolStripMenuItem.Text, frm.AboutToolStripMenuItem.Text}
                    Dim japanese As String() = captions()
                    Xunit.Assert.Equal("変換する", frm.Button13.Text)
                    ' Arguments are evaluated left to right, so Msg runs before the click switches
                    ' the language.
                    Xunit.Assert.Equal({Msg("M_004_0201")}, Answering(DialogResult.OK, Sub() frm.EnglishToolStripMenuItem.PerformClick()))
                    Xunit.Assert.Equal({"Program Pattern File Conversion Tool", "Convert", "Exit", "File(&F)", "Convert(&C)", "Exit(&X)", "Help(&H)", "Description(&D)", "About(&A)"}, captions())
                    ' After English is chosen, CurrentLangID is 1 and the English item is
                    ' disabled.
                    Xunit.Assert.Equal({1, 0}, {binJson.Module1.CurrentLangID, If(frm.EnglishToolStripMenuItem.Enabled, 1, 0)})
                    Answering(DialogResult.OK, Sub() frm.JapaneseToolStripMenuItem.PerformClick())
                    ' Switching back must restore exactly the captions captured at start.
                    Xunit.Assert.Equal(japanese, captions())
                End Using
            End Sub)
    End Sub

    <Xunit.Fact>
    Public Sub HelpMenu_ShowsTheDescriptionAndTheVersion()
        Run(Sub()
                Using frm As binJson.fbinJson = Started()
                    Xunit.Assert.Equal({Msg("M_003_0101") & vbCrLf & Msg("M_003_0102")}, Answering(DialogResult.OK, Sub() frm.DescriptionToolStripMenuItem.PerformClick()))
                    Dim shown As String() = Nothing
                    ' A Windows Forms timer ticks on the UI thread's message loop, which keeps
                    ' running while the About window is open. The tick records that window's texts
                    ' once and clicks OK so that PerformClick returns.
                    Dim t As New Windows.Forms.Timer With {.Interval = 20}
                    AddHandler t.Tick, Sub()
                                           Dim v As binJson.frmVersion = Application.OpenForms.OfType(Of binJson.frmVersion)().FirstOrDefault()
                                           If shown Is Nothing AndAlso v IsNot Nothing AndAlso v.Visible Then
                                               shown = {v.Text, v.Label1.Text, v.Label2.Text}
                                               v.btn_OK.PerformClick()
                                           End If
                                       End Sub
                    t.Start()
                    frm.AboutToolStripMenuItem.PerformClick()
                    t.Dispose()
                    Xunit.Assert.Equal({Msg("M_004_0100"), Msg("TITLE_L"), "Version 1.0.0.0"}, shown)
                End Using
            End Sub)
    End Sub

    <Xunit.Fact>
    Public Sub BtoJAndJtoB_RoundTripEveryStyle()
        Run(Sub()
                ' Each style goes JSON to .pgm, is loaded, then goes .pgm to JSON again. The final
                ' text must equal the source, so JtoB and BtoJ must lose no field used by the
                ' samples.
                For Each style As String In {"STD", "VAC", "TSA"}
                    Dim pgmData As binJson.Module1.g_StruPgmData
                    binJson.Module1.PgmClser(pgmData)
                    Xunit.Assert.Equal(binJson.Module1.enmPGREAD.Success, binJson.Module1.Load_Binnay_PRG(PgmFile(style), pgmData))
                    Dim jsf As binJson.JsonPxx = Nothing
                    Xunit.Assert.True(binJson.Module1.BtoJ(pgmData, jsf))
                    Dim jsonFile As String = ScratchFile(style & ".out.json")
                    binJson.JsonPxxAccessor.JsonPxxToFile(jsonFile, jsf)
                    Xunit.Assert.Equal(Json(style), Flat(IO.File.ReadAllText(jsonFile)))
                Next
            End Sub)
    End Sub

    ''' <summary>A JSON read and written again: a name with quotes, a backslash, a line break and the key words stays, and X1 to X3 stay arrays.</summary>
    <Xunit.Fact>
    Public Sub JsonReadAndWritten_KeepsNamesAndArrays()
        ' The name gains escaped quotes, a backslash and a CRLF, and X1 to X3 become arrays,
        ' including the non-integer 1.5.
        Dim text As String = Json("STD").Replace("""STD-TEST""", """say \""end\"" \\ step\r\nseconds""").Replace("""X1"":null,""X2"":null,""X3"":null", """X1"":[1.5,2],""X2"":[3],""X3"":[4,5]")
        Dim jsf As binJson.JsonPxx = Nothing
        binJson.JsonPxxAccessor.JsonPxxFromFile(ScratchFile("names.json", text), jsf)
        ' After reading, the escapes are resolved into real characters.
        Xunit.Assert.Equal("say ""end"" \ step" & vbCrLf & "seconds", jsf.name)
        Dim jsonFile As String = ScratchFile("names.out.json")
        binJson.JsonPxxAccessor.JsonPxxToFile(jsonFile, jsf)
        Xunit.Assert.Equal(Flat(text), Flat(IO.File.ReadAllText(jsonFile)))
    End Sub

    <Xunit.Fact>
    Public Sub BrokenPgm_GetsTheReadersMessage()
        Run(Sub()
                ' The cases are a file cut to its first 1000 bytes, two copies with one byte
                ' changed, and a path with no file. The empty key marks the missing file.
                Dim good As Byte() = IO.File.ReadAllBytes(PgmFile("TSA"))
                Dim version As Byte() = good.Clone() : version(8) = 2
                Dim kind As Byte() = good.Clone() : kind(12) = 17
                Using frm As binJson.fbinJson = Started()
                    For Each c In {New With {.Bytes = good.Take(1000).ToArray(), .Key = "M_002_0131"},
                                   New With {.Bytes = version, .Key = "M_002_0130"},
                                   New With {.Bytes = kind, .Key = "M_002_0130"},
                                   New With {.Bytes = CType(Nothing, Byte()), .Key = ""}}
                        Dim pgm As String = ScratchFile("broken.pgm")
                        If c.Bytes IsNot Nothing Then IO.File.WriteAllBytes(pgm, c.Bytes)
                        frm.txtBinFile.Text = pgm
                        ' bcanGo is set to True before every case, so its reset to False after
                        ' each failure can be seen.
                        frm.bcanGo = True
                        ' dobtoj is called directly on the path typed into txtBinFile, skipping
                        ' the file dialogs.
                        Dim texts = Answering(DialogResult.OK, Sub() CallPrivate(frm, "dobtoj"))
                        ' A file that is not there gets the read's own message, which names it.
                        Xunit.Assert.Contains(If(c.Key = "", pgm, Msg(c.Key)), texts.Single)
                        Xunit.Assert.False(frm.bcanGo)
                    Next
                End Using
            End Sub)
    End Sub
End Class
