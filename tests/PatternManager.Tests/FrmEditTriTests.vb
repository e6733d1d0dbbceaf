Imports Xunit
Imports P_Editor
Imports P_Editor.Module1
Imports P_Editor.EditTri

''' <summary>The Tri editor, FrmEditTri: a Tri program opened from the navigator, its handlers and its jobs.</summary>
Public Class FrmEditTriTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so this value is written before
    ''' every test and removed again by Dispose after it.
    ''' </summary>
    Public Sub New()
        ' Behind the editor's registry gate, as a user who may start it.
        SetRegistryValue("Software\FENBENOR\P-Editor", "PGEDIT", 1)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Passing False makes the delete a no-op when the key is already gone, so a test that
        ' removed the key itself does not fail here.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\FENBENOR\P-Editor", False)
    End Sub

    ''' <summary>Opens a two-step Tri program (25.0 for 10 min, 80.0 for 90 min) from the navigator, FrmInit cancelled.</summary>
    Private Shared Function OpenTri(Optional ByVal name As String = "tri.pgm") As FrmEditTri
        ' OpenProgram reports the type it opened, so the assertion stops the test at once if the
        ' written file was not read as a Tri program. The form is then taken from the default
        ' instance, the one the open showed.
        Assert.Equal(enmPGDATA_TYPE.Tri, OpenProgram(WriteProgram(enmPGDATA_TYPE.Tri, name)))
        Return P_Editor.My.MyProject.Forms.FrmEditTri
    End Function

    ''' <summary>Runs body on an opened Tri program and hides the editor after it.</summary>
    Private Shared Sub WithTri(ByVal body As Action(Of FrmEditTri), Optional ByVal name As String = "tri.pgm")
        ' The open, the body and the hide all run inside the same Run call, as every test in this
        ' class does.
        Run(Sub()
                Dim frm As FrmEditTri = OpenTri(name)
                Try
                    body(frm)
                Finally
                    ' Hidden through the default instance rather than frm, so the editor current
                    ' at the end is hidden even when body made the program reopen it, as the
                    ' language test does.
                    P_Editor.My.MyProject.Forms.FrmEditTri.Hide()
                End Try
            End Sub)
    End Sub

    ''' <summary>Runs body and puts INIT\P-Editor.ini and the settings read from it back afterwards.</summary>
    Private Shared Sub KeepingSettings(ByVal body As Action)
        ' The file's bytes are kept, or Nothing when it does not exist, so the Finally block can
        ' tell restoring from deleting.
        Dim ini As String = IO.Path.Combine(InitFolder(), "P-Editor.ini")
        Dim saved As Byte() = If(IO.File.Exists(ini), IO.File.ReadAllBytes(ini), Nothing)
        Try
            body()
        Finally
            ' File.Delete does nothing on a missing file, so a body that never created the ini
            ' leaves nothing behind either way.
            If saved Is Nothing Then IO.File.Delete(ini) Else IO.File.WriteAllBytes(ini, saved)
            ' Reloading from the restored file resets the in-memory settings and the language,
            ' which body may have changed without writing them to the file.
            g_PrgInit = New InitFile(ini)
            g_PrgInit.SetLanguage()
        End Try
    End Sub

    ''' <summary>One of the rows' controls that MakeList builds (a private control array).</summary>
    Private Shared Function Row(Of T As Control)(ByVal frm As FrmEditTri, ByVal field As String, ByVal i As Integer) As T
        ' The field is read by reflection as a Control array and indexed. A wrong field name makes
        ' GetField return Nothing and the call throw, so a renamed array fails the test at once
        ' rather than passing quietly.
        Return CType(CType(frm.GetType().GetField(field, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm), Control())(i), T)
    End Function

    Private Shared Function Cells(ByVal frm As FrmEditTri, ByVal field As String) As String()
        ' Only the first three controls of each array are read. They show whichever steps the
        ' scroll bar starts at, so after scrolling to 93 they hold steps 93 to 95, not 1 to 3.
        Return Enumerable.Range(0, 3).Select(Function(i) Row(Of Control)(frm, field, i).Text).ToArray()
    End Function

    ''' <summary>Types text into a list cell as a user does: a key, the text, then focus leaves.</summary>
    Private Shared Sub Type(ByVal cell As TextBox, ByVal text As String)
        ' The key press goes first, with the text's first character, so text must not be empty.
        ' The leave afterwards is what makes the editor read, check and store the new value.
        CallPrivate(cell, "OnKeyPress", New KeyPressEventArgs(text(0)))
        cell.Text = text
        CallPrivate(cell, "OnLeave", EventArgs.Empty)
    End Sub

    ''' <summary>Right-clicks step row i and picks item from the row menu.</summary>
    Private Shared Sub RowMenu(ByVal frm As FrmEditTri, ByVal i As Integer, ByVal item As ToolStripMenuItem)
        Dim b As Button = Row(Of Button)(frm, "cmd_Step", i)
        Dim at As Point = b.PointToScreen(New Point(2, 2))
        Assert.Empty(Answering(DialogResult.OK, Sub()
                                                     ' The button's screen point is packed into one
                                                     ' value: X in the low 16 bits and Y shifted into the
                                                     ' high 16, so (100, 200) gives 100 Or 13107200 =
                                                     ' 13107300. The item is clicked while the menu is
                                                     ' open, the menu is then closed, and no message may
                                                     ' appear.
                                                     CallPrivate(b, "WndProc", Message.Create(b.Handle, &H7B, b.Handle, New IntPtr(at.X Or (at.Y << 16))))
                                                     item.PerformClick()
                                                     frm.CMS_List.Close()
                                                 End Sub))
    End Sub

    ''' <summary>Opens the graph view (its axes dialog confirmed).</summary>
    Private Shared Sub OpenGraph(ByVal frm As FrmEditTri)
        ' The axes dialog is met when the graph button opens it and confirmed with OK; Answering
        ' must collect no message on the way.
        Assert.Empty(Answering(DialogResult.OK, Sub() Meeting(Of frmPgmGraphInitTri)(Sub(f) f.OK_Button.PerformClick(), AddressOf frm.cmd_Graph.PerformClick)))
    End Sub

    ''' <summary>Clicks the graph at a time (s) and temperature (released at toTime), in the mode of graph button mode.</summary>
    Private Shared Sub ClickGraph(ByVal frm As FrmEditTri, ByVal mode As Integer, ByVal time As Single, ByVal temp As Single, Optional ByVal toTime As Single = -1)
        ' The mode is chosen by clicking the button of that index in the Cmd_GS array; the tests
        ' here use 2, 4, 5, 6 and 7, and 9 to take an edit back.
        Row(Of Button)(frm, "Cmd_GS", mode).PerformClick()
        ' Time goes to a pixel column and temperature to a row through the graph module's own
        ' scaling, so the clicks follow the axes the graph was opened with. Temp is the same for
        ' press and release, so a drag moves only along time.
        Dim at = Function(t As Single) New MouseEventArgs(MouseButtons.Left, 1, CInt(Mdl_GraphEditTri.GetGraphTime(t)), Mdl_GraphEditTri.GetGraphData(temp, 0), 0)
        CallPrivate(frm.Pic_GE, "OnMouseDown", at(time))
        ' A negative toTime, the default, releases where it pressed, which makes a plain click.
        CallPrivate(frm.Pic_GE, "OnMouseUp", at(If(toTime < 0, time, toTime)))
    End Sub

    ' ---- the editor opens laid out, and its handlers ----

    <Fact>
    Public Sub Open_RowsHoldTheSteps()
        ' The file holds step 2 as 90 min, shown as hours 0001 and minutes 30; the third row is
        ' the empty step after the last one.
        WithTri(Sub(frm)
                    Assert.True(frm.Visible)
                    Assert.Equal(New Size(960, 720), frm.Size)
                    Assert.Equal({"1", "2", "3"}, Cells(frm, "cmd_Step"))
                    Assert.Equal({"25.0", "80.0", ""}, Cells(frm, "txt_Temp"))
                    Assert.Equal({"50", "85", ""}, Cells(frm, "txt_Humi"))
                    Assert.Equal({"0000", "0001", ""}, Cells(frm, "txt_TimeH"))
                    Assert.Equal({"10", "30", ""}, Cells(frm, "txt_TimeM"))
                    Assert.Equal(g_PrgInit.PrgInit.lngLang <> enmLANG.Japanese, frm.TSM_Language_J.Enabled)
                    ' Compared with the resource text rather than a literal, so the check holds in
                    ' either language.
                    Assert.Equal(rm.getString("PG_LIST"), frm.grb_List.Text)
                    ' Resize: the graph bitmaps keep their size, so the form goes back to it.
                    frm.Size = New Size(700, 500)
                    Assert.Equal(New Size(960, 720), frm.Size)
                End Sub)
    End Sub

    ''' <summary>
    ''' Each panel control writes into g_PgmData3.DataIdxInf as its value changes, so these
    ''' assertions read the stored program without any save.
    ''' </summary>
    <Fact>
    Public Sub PanelHandlers_StoreStartCounterEndAndMarkChanged()
        WithTri(Sub(frm)
                    frm.cmb_StartTemp.SelectedIndex = 2
                    frm.cmb_StartHumi.SelectedIndex = 2
                    Assert.True(frm.NUD_StartTemp.Enabled AndAlso frm.NUD_StartHumi.Enabled)
                    ' Index 2 of both start lists enables the numeric box beside each one and is
                    ' stored as 2 for temperature and for humidity.
                    Assert.Equal({2L, 2L}, {g_PgmData3.DataIdxInf.lngStartInfTemp, g_PgmData3.DataIdxInf.lngStartInfHumi})
                    frm.cmb_Count1.SelectedIndex = 0
                    frm.NUD_Count1.Value = 3
                    frm.NUD_Count1T.Value = 2
                    frm.NUD_Count1F.Value = 2
                    ' The repeat is set on step 2 only: From 2 and To 2, three repeats.
                    With g_PgmData3.DataIdxInf.Count(0)
                        Assert.Equal({0L, 3L, 2L, 2L}, {.lngCountSet, .lngCount, .lngFrom, .lngTo})
                    End With
                    ' Step 2 (90 min) runs four times: 10 + 4 * 90 minutes.
                    Assert.StartsWith("6 ", frm.txt_SumTime.Text)
                    ' From above To pulls To up with it.
                    frm.NUD_Count1F.Value = 1 : frm.NUD_Count1T.Value = 1 : frm.NUD_Count1F.Value = 2
                    Assert.Equal(2D, frm.NUD_Count1T.Value)
                    ' Exit choice 3 enables the program-number box and is stored in lngExit as
                    ' 256.
                    frm.cmb_Exit_Syori.SelectedIndex = 3
                    Assert.True(frm.NUD_PGMNo.Enabled)
                    Assert.Equal(256L, CLng(g_PgmData3.DataIdxInf.lngExit))
                    ' The changed flag is cleared first, so the leave below is shown to set it by
                    ' itself.
                    frm.SetBleChagePrg(False)
                    frm.NUD_WarnTempMax.Value = 70
                    ' Leave is where the warning limit is taken up; 70 is kept as it is.
                    CallPrivate(frm.NUD_WarnTempMax, "OnLeave", EventArgs.Empty)
                    Assert.Equal(70D, frm.NUD_WarnTempMax.Value)
                    Assert.True(frm.GetBleChagePrg())
                End Sub)
    End Sub

    ' ---- the editor's jobs ----

    <Fact>
    Public Sub EditStep_ClampsStoresSumsAndMarksChanged()
        WithTri(Sub(frm)
                    ' A program just opened counts as unchanged.
                    Assert.False(frm.GetBleChagePrg())
                    ' Out of range: the settings' upper limit is taken.
                    Type(Row(Of TextBox)(frm, "txt_Temp", 0), "999")
                    ' The 999 typed into step 1 is stored as the settings' lngTempMax with one
                    ' decimal. str_Data is indexed by step number, so row 0 is step 1.
                    Assert.Equal(CSng(g_PrgInit.PrgInit.lngTempMax).ToString("0.0"), g_PgmData3.str_Data(1, enmPGDATA.Temp))
                    Type(Row(Of TextBox)(frm, "txt_TimeM", 1), "45")
                    ' Row 1 is step 2: its hours stay 0001 and its minutes become 45, so it runs 1
                    ' h 45 min.
                    Assert.Equal("0001:45:00", g_PgmData3.str_Data(2, enmPGDATA.Time))
                    ' The sum is step 1's 10 min plus step 2's 105 min, 115 min, that is 1 hour
                    ' and 55 minutes.
                    Assert.StartsWith("1 ", frm.txt_SumTime.Text)
                    Assert.Contains("55", frm.txt_SumTime.Text)
                    Assert.True(frm.GetBleChagePrg())
                    ' Seconds typed into an empty step are its seconds.
                    Type(Row(Of TextBox)(frm, "txt_TimeS", 2), "30")
                    ' Row 2 is the empty step 3, which takes the 30 s as its whole time.
                    Assert.Equal("0000:00:30", g_PgmData3.str_Data(3, enmPGDATA.Time))
                    ' The scroll bar shows the last seven of the 99 steps.
                    frm.VSB_List.Value = 93
                    ' Setting Value alone does not move the rows; the EndScroll event is what the
                    ' list follows.
                    CallPrivate(frm.VSB_List, "OnScroll", New ScrollEventArgs(ScrollEventType.EndScroll, 93))
                    Assert.Equal({"93", "94", "95"}, Cells(frm, "cmd_Step"))
                End Sub)
    End Sub

    <Fact>
    Public Sub RowMenu_CopyInsertDeleteAddPasteClear()
        WithTri(Sub(frm)
                    ' Step 2 (80.0) is copied, then inserted above step 1, giving 80, 25, 80.
                    RowMenu(frm, 1, frm.TSM_List_Copy)
                    RowMenu(frm, 0, frm.TSM_List_CopyIns)
                    Assert.Equal({"80.0", "25.0", "80.0"}, Cells(frm, "txt_Temp"))
                    RowMenu(frm, 0, frm.TSM_List_Del)
                    ' Deleting row 0 brings back the original two steps.
                    Assert.Equal({"25.0", "80.0", ""}, Cells(frm, "txt_Temp"))
                    RowMenu(frm, 0, frm.TSM_List_Add)
                    ' Add puts an empty step at row 0 and pushes the others down one row.
                    Assert.Equal({"", "25.0", "80.0"}, Cells(frm, "txt_Temp"))
                    RowMenu(frm, 0, frm.TSM_List_Pase)
                    ' Paste fills row 0 from the copy made first, still 80.0, and Clear then
                    ' empties row 1: 80, blank, 80.
                    RowMenu(frm, 1, frm.TSM_List_Clera)
                    Assert.Equal({"80.0", "", "80.0"}, Cells(frm, "txt_Temp"))
                End Sub)
    End Sub

    <Fact>
    Public Sub Save_PanelAndStepsReopen()
        ' Set inside the first Run and read by the second, so the reopen uses the file the editor
        ' saved to.
        Dim file As String = Nothing
        WithTri(Sub(frm)
                    file = g_PgmData3.strPgmNameFull
                    frm.txt_PrgName.Text = "TRI 1"
                    frm.txt_PrgMemo.Text = "memo"
                    Type(Row(Of TextBox)(frm, "txt_Temp", 1), "60")
                    frm.cmb_Exit_Syori.SelectedIndex = 1
                    frm.cmb_StartTemp.SelectedIndex = 2
                    frm.NUD_StartTemp.Value = 30
                    ' The save must raise no message, and the cleared changed flag after it shows
                    ' it went through.
                    Assert.Empty(Answering(DialogResult.OK, AddressOf frm.cmd_Save.PerformClick))
                    Assert.False(frm.GetBleChagePrg())
                End Sub, "trisave.pgm")
        Run(Sub()
                ' The saved file is opened again, so the values checked below come from the file
                ' rather than from the form that wrote it.
                OpenProgram(file)
                Dim frm As FrmEditTri = P_Editor.My.MyProject.Forms.FrmEditTri
                Try
                    ' The start temperature of 30 is written and shown back with one decimal.
                    Assert.Equal({"TRI 1", "memo", "30.0"}, {frm.txt_PrgName.Text, frm.txt_PrgMemo.Text, frm.NUD_StartTemp.Text})
                    Assert.Equal({1, 2}, {frm.cmb_Exit_Syori.SelectedIndex, frm.cmb_StartTemp.SelectedIndex})
                    Assert.Equal({"25.0", "60.0", ""}, Cells(frm, "txt_Temp"))
                Finally
                    frm.Hide()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub SaveCheck_RejectsWhatTheRulesForbid()
        WithTri(Sub(frm)
                    ' The file's time before any attempt; it must be the same at the end, so none
                    ' of the rejected saves wrote.
                    Dim before As Date = IO.File.GetLastWriteTime(g_PgmData3.strPgmNameFull)
                    ' Single fails an attempt unless exactly one message appears, and returns that
                    ' message for the comparison.
                    Dim save = Function() Answering(DialogResult.OK, AddressOf frm.cmd_Save.PerformClick).Single()
                    ' No name, or one with a character a chamber cannot show.
                    Assert.Equal(MsgStrAdjustment(rm.getString("T_NAME_ERR")), save())
                    frm.txt_PrgName.Text = "TRI é"
                    ' A name with é gets the same message as no name at all.
                    Assert.Equal(MsgStrAdjustment(rm.getString("T_NAME_ERR")), save())
                    frm.txt_PrgMemo.Text = New String("m"c, 64)
                    ' A memo of 64 characters is rejected with its own message.
                    Assert.Equal(MsgStrAdjustment(rm.getString("T_MEMO_ERR")), save())
                    frm.txt_PrgMemo.Text = ""
                    ' A step above the enabled warning limit, which narrows the settings' range.
                    frm.txt_PrgName.Text = "TRI"
                    ' The first warning limit is enabled and set to 50, which puts step 2's 80.0
                    ' above it; the message is matched by its start, so text after it is allowed.
                    g_PgmData3.HedDBInf.blnWarnMax(0) = True
                    frm.NUD_WarnTempMax.Value = 50
                    Assert.StartsWith(MsgStrAdjustment(rm.getString("T_STEP_TEMP_ERR")), save())
                    Assert.Equal(before, IO.File.GetLastWriteTime(g_PgmData3.strPgmNameFull))
                End Sub)
    End Sub

    <Fact>
    Public Sub Save_ProfileOnlyAsksFirst()
        ' KeepingSettings is needed because lngPrgDataType is changed in the loaded settings and
        ' must not outlive the test.
        KeepingSettings(Sub()
                            WithTri(Sub(frm)
                                        frm.txt_PrgName.Text = "TRI"
                                        ' With the data type at 1, saving first asks
                                        ' T_SET_PROFILE, and Cancel must end the save there.
                                        g_PrgInit.PrgInit.lngPrgDataType = 1
                                        Dim before As Date = IO.File.GetLastWriteTime(g_PgmData3.strPgmNameFull)
                                        Assert.Equal({rm.getString("T_SET_PROFILE")}, Answering(DialogResult.Cancel, AddressOf frm.cmd_Save.PerformClick))
                                        ' The unchanged write time shows Cancel stopped before
                                        ' anything was written; the Update item stays enabled
                                        ' after it.
                                        Assert.Equal(before, IO.File.GetLastWriteTime(g_PgmData3.strPgmNameFull))
                                        Assert.True(frm.tsmFile_Update.Enabled)
                                    End Sub)
                        End Sub)
    End Sub

    <Fact>
    Public Sub SaveAs_WritesThePgmAndExportsJson()
        WithTri(Sub(frm)
                    If g_Json Is Nothing Then g_Json = New clsJson() ' as the program's Startup makes it
                    frm.txt_PrgName.Text = "TRI 2"
                    Dim pgm As String = Scratch("trias.pgm"), json As String = Scratch("trias.json")
                    ' Choosing supplies the path the save dialog returns; after it the editor
                    ' works on the new file and shows its name in the caption.
                    Assert.Empty(Answering(DialogResult.OK, Sub() Choosing({pgm}, AddressOf frm.tsmFile_Save.PerformClick)))
                    Assert.Equal(pgm, g_PgmData3.strPgmNameFull)
                    Assert.EndsWith("trias.pgm", frm.Text)
                    Dim back As New g_StruPgmData
                    ' A new structure, cleared with PgmClser, is filled by the program's own
                    ' reader, so the check is of what reached the disk.
                    PgmClser(back)
                    Assert.Equal(enmPGREAD.Success, Load_Binnay_PRG(frm, pgm, back, True))
                    ' Compared by its start, so whatever follows the name in the stored field does
                    ' not matter.
                    Assert.StartsWith("TRI 2", back.DataIdxInf.strPgmName)
                    ' A .json name goes to clsJson's export and leaves the editor on its .pgm.
                    Assert.Empty(Answering(DialogResult.OK, Sub() Choosing({json}, AddressOf frm.tsmFile_Save.PerformClick)))
                    Assert.True(IO.File.Exists(json))
                    Assert.Equal(pgm, g_PgmData3.strPgmNameFull)
                End Sub, "trisaveas.pgm")
    End Sub

    <Fact>
    Public Sub InitRefAndTimeSignal_DialogsApplyToTheProgram()
        KeepingSettings(Sub()
                            WithTri(Sub(frm)
                                        ' Initial settings without humidity: the steps lose theirs.
                                        Assert.Single(Answering(DialogResult.OK, Sub() Meeting(Of FrmInit)(Sub(f)
                                                                                                               f.chk_Humi.Checked = False
                                                                                                               f.cmd_Ok.PerformClick()
                                                                                                           End Sub, AddressOf frm.TSM_Edit_Chang.PerformClick)))
                                        ' The unchecked humidity is kept as 0 in the settings,
                                        ' each step's humidity becomes the NAS text, and the cells
                                        ' show blank.
                                        Assert.Equal(0L, g_PrgInit.PrgInit.lngHumi)
                                        Assert.Equal(rm.getString("NAS"), g_PgmData3.str_Data(1, enmPGDATA.Humi))
                                        Assert.Equal({"", "", ""}, Cells(frm, "txt_Humi"))
                                        ' The refrigerator of step 2, set by hand.
                                        Meeting(Of FrmRefSet)(Sub(f)
                                                                  ' Row 1 is step 2: double-clicking its refrigerator
                                                                  ' cell opens the dialog, and manual is chosen, so
                                                                  ' the stored value is no longer the AUTO_F text.
                                                                  f.opt_RefSet_Manu.Checked = True
                                                                  f.OK_Button.PerformClick()
                                                              End Sub, Sub() CallPrivate(Row(Of TextBox)(frm, "txt_Ref", 1), "OnDoubleClick", EventArgs.Empty))
                                        Assert.NotEqual(rm.getString("AUTO_F"), g_PgmData3.str_Data(2, enmPGDATA.Ref))
                                        ' Time signals of step 1, stored in columns 27 and 28.
                                        Meeting(Of FrmTimeSig)(Sub(f) f.OK_Button.PerformClick(), Sub() CallPrivate(Row(Of TextBox)(frm, "txt_TSON", 0), "OnDoubleClick", EventArgs.Empty))
                                        Assert.True(frm.GetBleChagePrg())
                                    End Sub)
                        End Sub)
    End Sub

    <Fact>
    Public Sub Graph_RoundTripKeepsTheSlopes()
        WithTri(Sub(frm)
                    ' The slopes of steps 1 and 2 are compared as strings, so opening and
                    ' confirming a graph that was not edited must write them back unchanged.
                    Dim slopes = Function() {g_PgmData3.str_Data(1, enmPGDATA.TempK), g_PgmData3.str_Data(1, enmPGDATA.HumiK), g_PgmData3.str_Data(2, enmPGDATA.HumiK)}
                    Dim before = slopes()
                    OpenGraph(frm)
                    Assert.True(frm.grb_GraphEdit.Visible)
                    ' While the graph is open the list is disabled; OK reverses both.
                    Assert.False(frm.grb_List.Enabled)
                    Assert.Empty(Answering(DialogResult.OK, AddressOf frm.cmd_Ok.PerformClick))
                    Assert.False(frm.grb_GraphEdit.Visible)
                    Assert.True(frm.grb_List.Enabled)
                    Assert.Equal(before, slopes())
                End Sub)
    End Sub

    <Fact>
    Public Sub Graph_AddAndDetailsBecomeSteps()
        WithTri(Sub(frm)
                    OpenGraph(frm)
                    ' Add mode, at 45 degrees 30 min into step 2 (10 to 100 min).
                    ClickGraph(frm, 6, 600 + 1800, 45)
                    ' Details of step 1: soak on.
                    Meeting(Of frmPgmGraphInfoTri)(Sub(f)
                                                       f.cmb_Soak.SelectedItem = rm.getString("ON_F")
                                                       f.OK_Button.PerformClick()
                                                   End Sub, Sub() ClickGraph(frm, 5, 600, 25))
                    Assert.Empty(Answering(DialogResult.OK, AddressOf frm.cmd_Ok.PerformClick))
                    Assert.Equal(rm.getString("ON_F"), g_PgmData3.str_Data(1, enmPGDATA.Soak))
                    ' The added point splits step 2: a new 45.0 step ends 30 min in, and the 80.0
                    ' step keeps the other 60 of its 90 min.
                    Assert.Equal({"25.0", "45.0", "80.0"}, Cells(frm, "txt_Temp"))
                    Assert.Equal({"0000:30:00", "0001:00:00"}, {g_PgmData3.str_Data(2, enmPGDATA.Time), g_PgmData3.str_Data(3, enmPGDATA.Time)})
                    Assert.True(frm.GetBleChagePrg())
                End Sub)
    End Sub

    <Fact>
    Public Sub Graph_DeleteUndoAndTimeMove()
        WithTri(Sub(frm)
                    OpenGraph(frm)
                    ClickGraph(frm, 7, 6000, 80)
                    ' The delete click at 6000 s and 80 degrees leaves the temperature series with
                    ' a count of 1; button 9 takes it back to 2.
                    Assert.Equal(1, Mdl_GraphEditTri.g_GD(0).intCnt)
                    Row(Of Button)(frm, "Cmd_GS", 9).PerformClick()
                    Assert.Equal(2, Mdl_GraphEditTri.g_GD(0).intCnt)
                    ' Step 1 dragged to end at 30 min; step 2 keeps its 90 min.
                    ClickGraph(frm, 2, 600, 25, 1800)
                    ' The pressure series moves with the others.
                    Assert.Equal({0F, 1800F, 7200F}, Mdl_GraphEditTri.g_GD(2).GDI.Take(3).Select(Function(p) p.sngTime))
                    ' OK stores the dragged times: step 1 now ends at 1800 s, 30 min, and step 2
                    ' keeps its 5400 s, ending at 7200.
                    Assert.Empty(Answering(DialogResult.OK, AddressOf frm.cmd_Ok.PerformClick))
                    Assert.Equal({"0000:30:00", "0001:30:00"}, {g_PgmData3.str_Data(1, enmPGDATA.Time), g_PgmData3.str_Data(2, enmPGDATA.Time)})
                    ' A deleted step leaves the program.
                    OpenGraph(frm)
                    ' The point at 7200 s, the end of step 2, is deleted this time, and after OK
                    ' only step 1 is left.
                    ClickGraph(frm, 7, 7200, 80)
                    Assert.Empty(Answering(DialogResult.OK, AddressOf frm.cmd_Ok.PerformClick))
                    Assert.Equal({"25.0", "", ""}, Cells(frm, "txt_Temp"))
                End Sub)
    End Sub

    <Fact>
    Public Sub Graph_ChangeRateSetsTheStepTime_CancelAsksFirst()
        WithTri(Sub(frm)
                    ' Step 2 runs at a change rate (1 degree/min from 25 to 80: 55 min).
                    Row(Of ComboBox)(frm, "cmb_Temp", 1).SelectedItem = rm.getString("ON_CR")
                    Assert.Equal("0000:55:00", g_PgmData3.str_Data(2, enmPGDATA.Time))
                    OpenGraph(frm)
                    ' Mode 4 at 3900 s, the end of step 2 (600 + 3300), opens the rate dialog; at
                    ' 5 degrees a minute the 55 degrees take 11 min.
                    Meeting(Of frmPgmGraphRate)(Sub(f)
                                                    f.RateUpDown.Value = 5
                                                    f.OK_Button.PerformClick()
                                                End Sub, Sub() ClickGraph(frm, 4, 600 + 3300, 80))
                    Assert.Empty(Answering(DialogResult.OK, AddressOf frm.cmd_Ok.PerformClick))
                    Assert.Equal({"5", "0000:11:00"}, {g_PgmData3.str_Data(2, enmPGDATA.CngRate), g_PgmData3.str_Data(2, enmPGDATA.Time)})
                    ' An edit on the graph, then Back: asked, and Cancel stays on the graph.
                    OpenGraph(frm)
                    ' Step 2 now ends at 600 + 660 = 1260 s; this adds a 45-degree point 60 min
                    ' after that.
                    ClickGraph(frm, 6, 600 + 660 + 3600, 45)
                    ' A point added inside that step stays where it is put: it takes no change rate.
                    ClickGraph(frm, 6, 600 + 660 + 1800, 60)
                    ' Points 2 to 4 of the temperature series: the end of step 2 at 1260 s, the
                    ' inner point at 3060 s and the first added one at 4860 s, each at its clicked
                    ' time.
                    Assert.Equal({1260F, 3060F, 4860F}, Mdl_GraphEditTri.g_GD(0).GDI.Skip(2).Take(3).Select(Function(p) p.sngTime))
                    ' Back asks T_GRAPH_DEL_Q, and Cancel keeps the graph open with its edits.
                    Assert.Equal({MsgStrAdjustment(rm.getString("T_GRAPH_DEL_Q"))}, Answering(DialogResult.Cancel, AddressOf frm.cmd_GECancel.PerformClick))
                    Assert.True(frm.grb_GraphEdit.Visible)
                    ' OK leaves the graph with one message and the edits dropped, so the list
                    ' still shows the two steps from the file.
                    Assert.Single(Answering(DialogResult.OK, AddressOf frm.cmd_GECancel.PerformClick))
                    Assert.Equal({"25.0", "80.0", ""}, Cells(frm, "txt_Temp"))
                End Sub)
    End Sub

    <Fact>
    Public Sub Print_DrawsListSimulationAndGraphPages()
        WithTri(Sub(frm)
                    ' Step 2 repeated twice, so the simulation page unrolls it.
                    frm.cmb_Count1.SelectedIndex = 0
                    ' Count 2 on step 2, From 2 and To 2, repeats that step.
                    frm.NUD_Count1.Value = 2 : frm.NUD_Count1T.Value = 2 : frm.NUD_Count1F.Value = 2
                    ' The print dialog finds no printer here; the pages are drawn without it.
                    Assert.Single(Answering(DialogResult.OK, AddressOf frm.Cmd_Print.PerformClick))
                    Dim pages As List(Of Bitmap) = Nothing
                    ' Drawing the document gives three pages, list, simulation and graph, without
                    ' any message.
                    Assert.Empty(Answering(DialogResult.OK, Sub() pages = PrintPages(frm.PrintDocument1)))
                    Assert.Equal(3, pages.Count)
                End Sub)
    End Sub

    <Fact>
    Public Sub Language_SwitchesTheCaptionsAndReopens()
        KeepingSettings(Sub()
                            Dim file As String = Nothing
                            ' switch clicks a language item on whichever editor is current,
                            ' cancels FrmInit, and answers the reopen's file dialog with the
                            ' program's own file.
                            Dim switch = Sub(item As Func(Of FrmEditTri, ToolStripMenuItem))
                                             Dim frm As FrmEditTri = P_Editor.My.MyProject.Forms.FrmEditTri
                                             Answering(DialogResult.OK, Sub() Choosing({file}, Sub() Meeting(Of FrmInit)(Sub(f) f.cmd_Cancel.PerformClick(), AddressOf item(frm).PerformClick)))
                                         End Sub
                            WithTri(Sub(frm)
                                        file = g_PgmData3.strPgmNameFull
                                        switch(Function(f) f.TSM_Language_E)
                                        ' The switch reopens the editor, so frm is fetched again
                                        ' from the default instance.
                                        frm = P_Editor.My.MyProject.Forms.FrmEditTri
                                        ' The English captions are literals; the steps come back
                                        ' unchanged after the reopen.
                                        Assert.Equal({"Steps", "Start condition"}, {frm.grb_List.Text, frm.grb_Start.Text})
                                        Assert.Equal({"25.0", "80.0", ""}, Cells(frm, "txt_Temp"))
                                        Assert.Equal(enmLANG.English, CType(g_PrgInit.PrgInit.lngLang, enmLANG))
                                        switch(Function(f) f.TSM_Language_J)
                                        ' Back in Japanese the caption matches the resource text
                                        ' again.
                                        Assert.Equal(rm.getString("PG_LIST"), P_Editor.My.MyProject.Forms.FrmEditTri.grb_List.Text)
                                        Assert.Equal(enmLANG.Japanese, CType(g_PrgInit.PrgInit.lngLang, enmLANG))
                                    End Sub)
                        End Sub)
    End Sub

    <Fact>
    Public Sub Version_ShowsTheDialog()
        WithTri(Sub(frm)
                    Dim seen As String = Nothing
                    ' The caption is read before Close, while the dialog is still open.
                    Meeting(Of FrmVersion)(Sub(v)
                                               seen = v.Text
                                               v.Close()
                                           End Sub, AddressOf frm.TSM_Help_Ver.PerformClick)
                    Assert.False(String.IsNullOrEmpty(seen))
                End Sub)
    End Sub

    <Fact>
    Public Sub ClosingAndExit_EndTheProgram()
        Run(Sub()
                Dim frm As FrmEditTri = OpenTri()
                ' The navigator is hidden first, so the editor is the only one of the two left on
                ' screen when it closes.
                P_Editor.My.MyProject.Forms.frm_FileNavi.Hide()
                frm.Close()
                ' Pump lets the queued close run before IsDisposed is checked.
                Pump(100)
                Assert.True(frm.IsDisposed)
                frm = OpenTri()
                ' The File End item must dispose the form just as closing it does.
                frm.tsmFile_End.PerformClick()
                Pump(100)
                Assert.True(frm.IsDisposed)
            End Sub)
    End Sub

End Class
