Imports Xunit
Imports P_Editor
Imports P_Editor.Module1

''' <summary>The grid editor FrmEdit (ThermoHygro, Oven, Mta): a program opened from the navigator, its handlers and its jobs.</summary>
Public Class FrmEditTests

    ''' <summary>
    ''' xUnit builds a fresh instance of this class for each test, so the registry value is written
    ''' again before every test, whatever an earlier test left behind.
    ''' </summary>
    Public Sub New()
        ' Behind the editor's registry gate, as a user who may start it.
        SetRegistryValue("Software\FENBENOR\P-Editor", "PGEDIT", 1)
    End Sub

    ''' <summary>Opens a two-step program of the type from the navigator into FrmEdit, FrmInit answered by Cancel.</summary>
    Private Shared Function OpenEdit(Optional ByVal type As enmPGDATA_TYPE = enmPGDATA_TYPE.ThermoHygro, Optional ByVal name As String = "edit.pgm") As FrmEdit
        ' The file carries the settings it was written with: humidity for ThermoHygro and Mta.
        g_PrgInit.PrgInit.lngHumi = 1 : g_PrgInit.PrgInit.lngPress = 0
        ' The settings must be set before WriteProgram runs, because the file records them and
        ' FrmEdit lays out its humidity and pressure cells from what the file carries.
        Dim file As String = WriteProgram(type, name)
        ' The open is wrapped in Answering with OK and must collect nothing, and OpenProgram must
        ' report the same data type the file was written with, or the test fails before the form
        ' is touched.
        Assert.Empty(Answering(DialogResult.OK, Sub() Assert.Equal(type, OpenProgram(file))))
        ' The editor is taken as the My.Forms default instance, the form the open has just shown;
        ' callers hide it in their Finally blocks instead of disposing it, so later tests reach
        ' the same instance.
        Return P_Editor.My.MyProject.Forms.FrmEdit
    End Function

    ''' <summary>
    ''' Reads a private instance field of FrmEdit by reflection and casts it to a control array, one
    ''' element per grid row; a misspelt field name makes GetField return Nothing and the call fails
    ''' with a NullReferenceException.
    ''' </summary>
    Private Shared Function Cells(ByVal frm As FrmEdit, ByVal field As String) As Control()
        Return CType(GetType(FrmEdit).GetField(field, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm), Control())
    End Function

    Private Shared Function Texts(ByVal frm As FrmEdit, ByVal field As String) As String()
        ' Only the first three rows are compared: the two steps of the opened program and the
        ' empty row after them.
        Return Cells(frm, field).Take(3).Select(Function(c) c.Text).ToArray()
    End Function

    ''' <summary>Types text into a list cell and leaves it, as the cell's KeyPress and Leave handlers see it.</summary>
    Private Shared Function Enter(ByVal frm As FrmEdit, ByVal field As String, ByVal row As Integer, ByVal text As String) As List(Of String)
        Dim box As Control = Cells(frm, field)(row)
        ' The order follows a user: KeyPress sees only the first character, then the whole text is
        ' set, then Leave checks and stores it; text must not be empty, or text(0) throws. The
        ' list Answering collects is returned, and accepted input is expected to leave it empty.
        Return Answering(DialogResult.OK, Sub()
                                              CallPrivate(frm, "TextBox_KeyPress", box, New KeyPressEventArgs(text(0)))
                                              box.Text = text
                                              CallPrivate(frm, "TextBox_Leave", box, EventArgs.Empty)
                                          End Sub)
    End Function

    ''' <summary>
    ''' Loads a saved file into a separate structure through a throwaway FrmEdit, disposed by Using,
    ''' so assertions check what reached the disk rather than the editor's in-memory g_PgmData1; the
    ''' load must return Success.
    ''' </summary>
    Private Shared Function ReadBack(ByVal file As String) As g_StruPgmData
        Dim pgm As New g_StruPgmData
        PgmClser(pgm)
        Using f As New FrmEdit()
            Assert.Equal(enmPGREAD.Success, Load_Binnay_PRG(f, file, pgm, False))
        End Using
        Return pgm
    End Function

    <Theory>
    <InlineData(enmPGDATA_TYPE.ThermoHygro)>
    <InlineData(enmPGDATA_TYPE.Oven)>
    <InlineData(enmPGDATA_TYPE.Mta)>
    Public Sub Open_RowsHoldTheSteps(ByVal type As enmPGDATA_TYPE)
        Run(Sub()
                Dim frm As FrmEdit = OpenEdit(type)
                Try
                    Assert.True(frm.Visible)
                    Assert.Equal({"1", "2", "3"}, Texts(frm, "cmd_Step"))
                    ' Temperatures show one decimal, hours four digits and minutes as stored; the
                    ' third row is blank because the program has two steps.
                    Assert.Equal({"25.0", "80.0", ""}, Texts(frm, "txt_Temp"))
                    Assert.Equal({"0000", "0001", ""}, Texts(frm, "txt_TimeH"))
                    Assert.Equal({"10", "30", ""}, Texts(frm, "txt_TimeM"))
                    ' Humidity cells are visible for ThermoHygro and Mta but hidden for Oven, and
                    ' the exit list has one more entry for Mta than for the other two types.
                    Assert.Equal(type <> enmPGDATA_TYPE.Oven, Cells(frm, "txt_Humi")(0).Visible)
                    Assert.Equal(If(type = enmPGDATA_TYPE.Mta, 6, 5), frm.cmb_Exit_Syori.Items.Count)
                    ' The total is the sum of the step times: 0h10 + 1h30 = 1h40.
                    Assert.StartsWith("1 時間 40 分", frm.txt_SumTime.Text)
                Finally
                    frm.Hide()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub EditRow_RangeCheckedStoredAndSaved()
        Run(Sub()
                Dim frm As FrmEdit = OpenEdit()
                Try
                    ' 900 is above the temperature range and is stored and shown as 800.0, still
                    ' without any message being collected.
                    Assert.Empty(Enter(frm, "txt_Temp", 0, "900"))
                    Assert.Empty(Enter(frm, "txt_Humi", 1, "60"))
                    Assert.Empty(Enter(frm, "txt_TimeH", 1, "2"))
                    ' Minutes of 75 are capped: step 2 ends up with hours 2 and minutes 59, stored
                    ' together as "0002:59:00".
                    Assert.Empty(Enter(frm, "txt_TimeM", 1, "75"))
                    ' str_Data is indexed (step, column) with steps counted from 1; column 1 holds
                    ' temperature, column 2 humidity and column 7 the step time.
                    Assert.Equal({"800.0", "60", "0002:59:00"}, {g_PgmData1.str_Data(1, 1), g_PgmData1.str_Data(2, 2), g_PgmData1.str_Data(2, 7)})
                    Assert.Equal("800.0", Cells(frm, "txt_Temp")(0).Text)
                    Assert.True(frm.GetBleChagePrg())
                    ' The new total is 0h10 + 2h59 = 3h09.
                    Assert.Equal("3 時間 09 分", frm.txt_SumTime.Text)
                    ' SaveCheck: a program needs a name of plain characters.
                    frm.txt_PrgName.Text = ""
                    ' An empty name stops the save with exactly one message, and the change flag
                    ' stays set because nothing was written.
                    Assert.Equal(1, Answering(DialogResult.OK, AddressOf frm.cmd_Save.PerformClick).Count)
                    Assert.True(frm.GetBleChagePrg())
                    frm.txt_PrgName.Text = "EDIT-1"
                    ' With a valid name the save writes without any message and then clears the
                    ' change flag.
                    Assert.Empty(Answering(DialogResult.OK, AddressOf frm.cmd_Save.PerformClick))
                    Assert.False(frm.GetBleChagePrg())
                    ' The saved file is read back to show that the clamped temperature, the
                    ' humidity and the capped time reached the disk, not only the grid.
                    Dim back As g_StruPgmData = ReadBack(g_PgmData1.strPgmNameFull)
                    Assert.Equal({"800.0", "60", "0002:59:00"}, {back.str_Data(1, 1), back.str_Data(2, 2), back.str_Data(2, 7)})
                Finally
                    frm.Hide()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub RowMenu_ClearInsertDeleteCopyPaste()
        Run(Sub()
                Dim frm As FrmEdit = OpenEdit()
                Try
                    Dim steps As Control() = Cells(frm, "cmd_Step")
                    ' Each call opens the row menu on one step button, requires the item to be
                    ' enabled, clicks it and closes the menu, so every call starts from a closed
                    ' menu.
                    Dim menu As Action(Of Integer, ToolStripMenuItem) = Sub(row, item)
                                                                            ' A right-click on the step button: the menu learns its source, then opens.
                                                                            GetType(ContextMenuStrip).GetMethod("SetSourceControl", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.CMS_List, {steps(row)})
                                                                            frm.CMS_List.Show(steps(row), Point.Empty)
                                                                            Assert.True(item.Enabled)
                                                                            item.PerformClick()
                                                                            frm.CMS_List.Close()
                                                                        End Sub
                    ' Copy row 1, then paste into the empty row 3, giving {25.0, 80.0, 25.0}.
                    menu(0, frm.TSM_List_Copy)
                    menu(2, frm.TSM_List_Pase)
                    Assert.Equal({"25.0", "80.0", "25.0"}, Texts(frm, "txt_Temp"))
                    ' Inserting at row 2 pushes 80.0 down to row 3 and the pasted 25.0 past the
                    ' three rows compared.
                    menu(1, frm.TSM_List_Add)
                    Assert.Equal({"25.0", "", "80.0"}, Texts(frm, "txt_Temp"))
                    ' Deleting row 1 pulls every row up by one: {"", 80.0, 25.0}.
                    menu(0, frm.TSM_List_Del)
                    Assert.Equal({"", "80.0", "25.0"}, Texts(frm, "txt_Temp"))
                    ' Copy-insert at row 2 puts the still-copied 25.0 there and shifts 80.0 back
                    ' to row 3.
                    menu(1, frm.TSM_List_CopyIns)
                    Assert.Equal({"", "25.0", "80.0"}, Texts(frm, "txt_Temp"))
                    ' Clear empties row 2 in place without shifting any other row.
                    menu(1, frm.TSM_List_Clera)
                    Assert.Equal({"", "", "80.0"}, Texts(frm, "txt_Temp"))
                    Assert.True(frm.GetBleChagePrg())
                Finally
                    frm.Hide()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub Panel_NameMemoExitCountsStartWarnSaved()
        Run(Sub()
                Dim frm As FrmEdit = OpenEdit(enmPGDATA_TYPE.Mta)
                Try
                    ' All panel edits and the update run inside one Answering, so a message raised
                    ' by any of them would appear in the list, which must stay empty.
                    Dim messages As List(Of String) = Answering(DialogResult.OK,
                        Sub()
                            frm.txt_PrgName.Text = "PANEL"
                            frm.txt_PrgMemo.Text = "a memo"
                            ' Index 5 exists only in the six-entry exit list that Mta programs
                            ' get.
                            frm.cmb_Exit_Syori.SelectedIndex = 5
                            frm.cmb_Count1.SelectedIndex = 0
                            ' A repeat count of 3 over steps 1 to 2: the two steps' 1h40 runs once
                            ' and then three more times, so the total becomes 4 × 1h40 = 6h40.
                            frm.NUD_Count1.Value = 3 : frm.NUD_Count1F.Value = 1 : frm.NUD_Count1T.Value = 2
                            frm.cmb_StartTemp.SelectedIndex = 2
                            frm.NUD_StartTemp.Value = 30
                            ' Setting Value does not raise Leave, so the Leave handlers are called
                            ' directly, as a focus change would call them.
                            CallPrivate(frm, "NUD_StartTemp_Leave", frm.NUD_StartTemp, EventArgs.Empty)
                            frm.NUD_WarnTempMax.Value = 120
                            CallPrivate(frm, "NUD_WarnTempMax_Leave", frm.NUD_WarnTempMax, EventArgs.Empty)
                            ' Update writes to the opened file, g_PgmData1.strPgmNameFull, which
                            ' ReadBack loads next.
                            frm.tsmFile_Update.PerformClick()
                        End Sub)
                    Assert.Empty(messages)
                    Dim back As g_StruPgmData = ReadBack(g_PgmData1.strPgmNameFull)
                    With back.DataIdxInf
                        Assert.Equal({"PANEL", "a memo"}, {.strPgmName.TrimEnd(ChrW(0)), .strMemo.TrimEnd(ChrW(0))})
                        ' Start and warning temperatures are stored a thousandfold as whole
                        ' numbers: 30 becomes 30000 and 120 becomes 120000. The start selection
                        ' index 2 is stored unchanged, and the count selection index 0 is stored
                        ' as lngCountSet 0.
                        Assert.Equal({4194304L, 0L, 3L, 1L, 2L, 2L, 30000L, 120000L},
                                     {.lngExit, .Count(0).lngCountSet, .Count(0).lngCount, .Count(0).lngFrom, .Count(0).lngTo, .lngStartInfTemp, .lngStart(0), .lngWarnMax(0)})
                    End With
                    ' Steps 1 and 2 run once and are repeated three times.
                    Assert.StartsWith("6 時間 40 分", frm.txt_SumTime.Text)
                Finally
                    frm.Hide()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub SaveAs_PgmBecomesTheFileAndJsonIsExported()
        Run(Sub()
                Dim frm As FrmEdit = OpenEdit()
                Try
                    ' The JSON writer, as Startup makes it.
                    If g_Json Is Nothing Then g_Json = New clsJson
                    frm.txt_PrgName.Text = "SAVEAS"
                    Dim pgm As String = Scratch("saveas.pgm"), json As String = Scratch("saveas.json")
                    ' Choosing supplies the path the save dialog returns: the .pgm path makes that
                    ' file the program's file, and the .json path in the second save exports
                    ' instead.
                    Assert.Empty(Answering(DialogResult.OK, Sub() Choosing({pgm}, AddressOf frm.tsmFile_Save.PerformClick)))
                    Assert.Empty(Answering(DialogResult.OK, Sub() Choosing({json}, AddressOf frm.tsmFile_Save.PerformClick)))
                    ' After both saves the program file is still the .pgm, so the JSON export does
                    ' not replace it.
                    Assert.Equal(pgm, g_PgmData1.strPgmNameFull)
                    Assert.Equal("SAVEAS", ReadBack(pgm).DataIdxInf.strPgmName.TrimEnd(ChrW(0)))
                    Dim text As String = IO.File.ReadAllText(json)
                    Assert.Contains("SAVEAS", text)
                    ' "80" is step 2's temperature, checked only as text somewhere in the export.
                    Assert.Contains("80", text)
                Finally
                    frm.Hide()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub Save_ProfileOnlyAsksFirst()
        Run(Sub()
                Dim frm As FrmEdit = OpenEdit()
                ' The data type is a global setting, so it is kept here and restored in Finally
                ' for the tests that follow.
                Dim kind As Long = g_PrgInit.PrgInit.lngPrgDataType
                Try
                    g_PrgInit.PrgInit.lngPrgDataType = 1
                    frm.txt_PrgName.Text = "PROFILE"
                    Dim stamp As Date = IO.File.GetLastWriteTimeUtc(g_PgmData1.strPgmNameFull)
                    ' The pause of over a second lets a rewrite move the file's write time even
                    ' where times are stored coarsely, so an unchanged stamp proves nothing was
                    ' written.
                    Threading.Thread.Sleep(1100)
                    ' Type 1 makes the save ask a question first; answering Cancel leaves the file
                    ' untouched.
                    Assert.Equal(1, Answering(DialogResult.Cancel, AddressOf frm.cmd_Save.PerformClick).Count)
                    Assert.Equal(stamp, IO.File.GetLastWriteTimeUtc(g_PgmData1.strPgmNameFull))
                    ' OK on the same single question goes on to write the file with the new name.
                    Assert.Equal(1, Answering(DialogResult.OK, AddressOf frm.cmd_Save.PerformClick).Count)
                    Assert.Equal("PROFILE", ReadBack(g_PgmData1.strPgmNameFull).DataIdxInf.strPgmName.TrimEnd(ChrW(0)))
                    ' Save As asks too, and writes the start temperature typed in.
                    frm = OpenEdit()
                    frm.txt_PrgName.Text = "PROFILE"
                    ' The type is set again after the reopen, before Save As is used.
                    g_PrgInit.PrgInit.lngPrgDataType = 1
                    frm.cmb_StartTemp.SelectedIndex = 2
                    frm.NUD_StartTemp.Value = 30
                    Dim pgm As String = Scratch("profileas.pgm"), asked As List(Of String) = Nothing
                    Choosing({pgm}, Sub() asked = Answering(DialogResult.OK, AddressOf frm.tsmFile_Save.PerformClick))
                    ' The one message collected is the profile question, the resource string
                    ' T_SET_PROFILE.
                    Assert.Equal({rm.getString("T_SET_PROFILE")}, asked)
                    ' The 30 typed into the start temperature is saved as 30000 even though its
                    ' Leave handler is never called here.
                    Assert.Equal(30000, ReadBack(pgm).DataIdxInf.lngStart(0))
                Finally
                    g_PrgInit.PrgInit.lngPrgDataType = kind
                    frm.Hide()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub Graph_OpensEditsWritesBackAndReturns()
        Run(Sub()
                Dim frm As FrmEdit = OpenEdit()
                Try
                    ' Meeting answers the graph-init dialog with OK when cmd_Graph opens it.
                    Meeting(Of frmPgmGraphInit)(Sub(f) f.OK_Button.PerformClick(), AddressOf frm.cmd_Graph.PerformClick)
                    Assert.True(frm.grb_GraphEdit.Visible)
                    ' Graph mode sets the form height to 643; the normal height is 720, as checked
                    ' after OK.
                    Assert.Equal(643, frm.Height)
                    ' Move mode, then drag the end of step 2 from 80 down to 50.
                    CType(Cells(frm, "Cmd_GS")(1), Button).PerformClick()
                    ' The end point of step 2 is GDI(2) of the first graph g_GD(0); GetGraphTime
                    ' and GetGraphData turn its time and value, and the target 50, into picture
                    ' coordinates.
                    Dim x As Integer = GetGraphTime(g_GD(0).GDI(2).sngTime)
                    Dim y As Integer = GetGraphData(g_GD(0).GDI(2).sngData, enmKind.kindTemp)
                    Dim y2 As Integer = GetGraphData(50, enmKind.kindTemp)
                    Assert.Empty(Answering(DialogResult.OK, Sub()
                                                                ' Down at the point, a move to the new height and up
                                                                ' there make one drag; none of them may raise a
                                                                ' message.
                                                                CallPrivate(frm, "Pic_GE_MouseDown", frm.Pic_GE, New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
                                                                CallPrivate(frm, "Pic_GE_MouseMove", frm.Pic_GE, New MouseEventArgs(MouseButtons.Left, 0, x, y2, 0))
                                                                CallPrivate(frm, "Pic_GE_MouseUp", frm.Pic_GE, New MouseEventArgs(MouseButtons.Left, 1, x, y2, 0))
                                                            End Sub))
                    ' Leaving the graph with changes asks first; Cancel stays.
                    Assert.Equal(1, Answering(DialogResult.Cancel, AddressOf frm.cmd_GECancel.PerformClick).Count)
                    Assert.True(frm.grb_GraphEdit.Visible)
                    ' OK writes the graph back to the grid and leaves graph mode, so the dragged
                    ' 50 shows in step 2's str_Data(2, 1) and in the second row's cell.
                    frm.cmd_Ok.PerformClick()
                    Assert.False(frm.grb_GraphEdit.Visible)
                    Assert.Equal(720, frm.Height)
                    Assert.Equal("50.0", g_PgmData1.str_Data(2, 1))
                    Assert.Equal("50.0", Cells(frm, "txt_Temp")(1).Text)
                Finally
                    frm.Hide()
                End Try
            End Sub)
    End Sub

    ''' <summary>Graph edit OK keeps the humidity ramp of a step that was not edited.</summary>
    <Fact>
    Public Sub Graph_KeepsTheHumidityRamp()
        Run(Sub()
                Dim frm As FrmEdit = OpenEdit()
                Try
                    ' Selecting ON_F in step 2's humidity combo is stored in column 13 at once,
                    ' before any graph work.
                    CType(Cells(frm, "cmb_Humi")(1), ComboBox).SelectedItem = rm.getString("ON_F")
                    Assert.Equal(rm.getString("ON_F"), g_PgmData1.str_Data(2, 13))
                    ' A graph round trip with no edit must leave column 13 as it was.
                    Meeting(Of frmPgmGraphInit)(Sub(f) f.OK_Button.PerformClick(), AddressOf frm.cmd_Graph.PerformClick)
                    frm.cmd_Ok.PerformClick()
                    Assert.Equal(rm.getString("ON_F"), g_PgmData1.str_Data(2, 13))
                Finally
                    frm.Hide()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub Print_PagesAreDrawn()
        Run(Sub()
                Dim frm As FrmEdit = OpenEdit()
                Try
                    ' Mono's print dialog, and Mono's PrintDocument.Print with any controller, stop
                    ' without a printer; the pages cmd_Print asks for are drawn here on A4 landscape
                    ' bitmaps through the document's PrintPage handler.
                    Assert.Equal({"No printers are installed."}, Answering(DialogResult.OK, AddressOf frm.Cmd_Print.PerformClick))
                    ' PrintMode is a private field, set directly to 1 for the page handler because
                    ' the print command stopped at the printer message.
                    GetType(FrmEdit).GetField("PrintMode", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(frm, 1)
                    Dim pages As Integer = 0
                    Dim more As Boolean = True
                    ' At most five pages are drawn, so a handler that keeps setting HasMorePages
                    ' cannot loop forever; the test then accepts 1 to 4 pages.
                    While more AndAlso pages < 5
                        Using page As New Bitmap(1169, 827), g As Graphics = Graphics.FromImage(page)
                            g.Clear(Color.White)
                            ' The page is 1169×827, A4 landscape at 100 units per inch, with
                            ' margins 100 in from each side.
                            Dim e As New Drawing.Printing.PrintPageEventArgs(g, New Rectangle(100, 100, 969, 627), New Rectangle(0, 0, 1169, 827), frm.PrintDocument1.DefaultPageSettings)
                            Assert.Empty(Answering(DialogResult.OK, Sub() CallPrivate(frm, "PrintDocument1_PrintPage", frm.PrintDocument1, e)))
                            more = e.HasMorePages
                            pages += 1
                            Dim ink As Integer = 0
                            ' Sampling every third pixel gives 390 × 276 = 107640 points; between
                            ' 100 and 100000 dark samples means the page is neither blank nor
                            ' filled.
                            For x As Integer = 0 To 1168 Step 3
                                For y As Integer = 0 To 826 Step 3
                                    If page.GetPixel(x, y).R < 128 Then ink += 1
                                Next
                            Next
                            Assert.InRange(ink, 100, 100000)
                        End Using
                    End While
                    Assert.InRange(pages, 1, 4)
                Finally
                    frm.Hide()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub InitSettings_AppliedAndRefAndTimeSignalCellsOpenTheirDialogs()
        Run(Sub()
                Dim ini As String = IO.Path.Combine(InitFolder(), "P-Editor.ini")
                ' The ini file and the settings are kept here and restored in Finally; an ini that
                ' did not exist before is deleted.
                Dim saved As String = If(IO.File.Exists(ini), IO.File.ReadAllText(ini), Nothing)
                Dim before As PRG_Init = g_PrgInit.PrgInit.Clone()
                Dim frm As FrmEdit = Nothing
                Try
                    ' The settings that follow the open switch on the refrigerator.
                    Assert.Equal(1, Answering(DialogResult.OK, Sub() OpenProgram(WriteProgram(enmPGDATA_TYPE.ThermoHygro, "refts.pgm"),
                        Sub(f)
                            f.chk_Ref.Checked = True
                            f.cmd_Ok.PerformClick()
                        End Sub)).Count)
                    frm = P_Editor.My.MyProject.Forms.FrmEdit
                    Dim refCell As TextBox = CType(Cells(frm, "txt_Ref")(0), TextBox), tsCell As TextBox = CType(Cells(frm, "txt_TSON")(0), TextBox)
                    ' With the refrigerator on and no time signal, the refrigerator cells are
                    ' enabled and the time-signal cells are not.
                    Assert.True(refCell.Enabled)
                    Assert.False(tsCell.Enabled)
                    ' Time signal 1 as FrmInit stores it, applied as after its OK.
                    g_PrgInit.PrgInit.strTS = "1"
                    ' FrmInitResult is called directly with no sender, so the new strTS reaches
                    ' the grid without FrmInit being shown.
                    frm.FrmInitResult(Nothing, EventArgs.Empty)
                    Assert.True(tsCell.Enabled)
                    ' A double-click on the refrigerator cell opens FrmRefSet; manual mode with
                    ' unit 1's list at index 3 is confirmed with OK.
                    Meeting(Of FrmRefSet)(Sub(f)
                                              f.opt_RefSet_Manu.Checked = True
                                              f.cmb_Ref1.SelectedIndex = 3
                                              f.OK_Button.PerformClick()
                                          End Sub, Sub() CallPrivate(frm, "Txt_Ref_DoubleClick", refCell, EventArgs.Empty))
                    ' Unit 1 at its second level, the others off; the cell shows manual.
                    Assert.Equal({"2,OFF,OFF,OFF", "MANU"}, {g_PgmData1.str_Data(1, 22), refCell.Text})
                    Dim title As String = Nothing
                    Meeting(Of FrmTimeSig)(Sub(f)
                                               title = f.Text
                                               f.OK_Button.PerformClick()
                                           End Sub, Sub() CallPrivate(frm, "Txt_TS_DoubleClick", tsCell, EventArgs.Empty))
                    ' The time-signal dialog's caption ends with the signal number 1 in brackets.
                    Assert.EndsWith("1)", title)
                    Assert.True(frm.GetBleChagePrg())
                Finally
                    g_PrgInit.PrgInit = before
                    If saved Is Nothing Then IO.File.Delete(ini) Else IO.File.WriteAllText(ini, saved)
                    If frm IsNot Nothing Then frm.Hide()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub CloseAndExit_EndTheProgram()
        Run(Sub()
                ' Closed while the navigator shows, the editor goes and the navigator stays.
                Dim navi As frm_FileNavi = P_Editor.My.MyProject.Forms.frm_FileNavi
                Dim frm As FrmEdit = OpenEdit()
                navi.Show()
                ' With the navigator shown, closing the editor disposes it and leaves the
                ' navigator visible.
                frm.Close()
                Assert.True(frm.IsDisposed)
                Assert.True(navi.Visible)
                navi.Hide()
                ' Both ways of ending, closing the form and the File menu's End, must dispose the
                ' editor and leave no open form when the navigator is hidden.
                For Each ending As Action(Of FrmEdit) In {Sub(f As FrmEdit) f.Close(), Sub(f As FrmEdit) f.tsmFile_End.PerformClick()}
                    frm = OpenEdit()
                    ending(frm)
                    Pump(100)
                    Assert.True(frm.IsDisposed)
                    Assert.Empty(Application.OpenForms.Cast(Of Form)())
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub Version_Shows()
        Run(Sub()
                Dim frm As FrmEdit = OpenEdit()
                Try
                    Dim title As String = Nothing
                    Meeting(Of FrmVersion)(Sub(v)
                                               title = v.Text
                                               v.Button1.PerformClick()
                                           End Sub, AddressOf frm.TSM_Help_Ver.PerformClick)
                    ' The version dialog's caption is compared as the Japanese text it shows.
                    Assert.Equal("バージョン情報", title)
                Finally
                    frm.Hide()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub Language_SwitchesCaptionsAndReopens()
        Run(Sub()
                Dim frm As FrmEdit = OpenEdit()
                Dim ini As String = IO.Path.Combine(InitFolder(), "P-Editor.ini")
                Dim saved As String = If(IO.File.Exists(ini), IO.File.ReadAllText(ini), Nothing)
                Try
                    Dim file As String = g_PgmData1.strPgmNameFull
                    ' One Answering holds the whole switch: the language change raises one
                    ' message, Choosing supplies the current file for the reopen, and FrmInit is
                    ' answered by Cancel.
                    Dim asked As List(Of String) = Answering(DialogResult.OK, Sub() Choosing({file}, Sub() Meeting(Of FrmInit)(Sub(f) f.cmd_Cancel.PerformClick(), AddressOf frm.TSM_Language_E.PerformClick)))
                    Assert.Equal(1, asked.Count)
                    Assert.Equal(CLng(enmLANG.English), g_PrgInit.PrgInit.lngLang)
                    ' The choice is kept both as lngLang and as "Language=1" in the ini file.
                    Assert.Contains("Language=1", IO.File.ReadAllText(ini))
                    ' The editor shown after the switch is taken again from My.Forms, because the
                    ' reopen shows a new default instance.
                    frm = P_Editor.My.MyProject.Forms.FrmEdit
                    Assert.True(frm.Visible)
                    Assert.Equal("Step", Cells(frm, "Lab_Hd")(0).Text)
                    ' The menu item of the language now in use is disabled, and the reopened
                    ' program keeps its step data.
                    Assert.False(frm.TSM_Language_E.Enabled)
                    Assert.Equal({"25.0", "80.0", ""}, Texts(frm, "txt_Temp"))
                Finally
                    g_PrgInit.PrgInit.lngLang = enmLANG.Japanese
                    g_PrgInit.SetLanguage()
                    If saved Is Nothing Then IO.File.Delete(ini) Else IO.File.WriteAllText(ini, saved)
                    ' Japanese, the ini file and FrmEdit_Load are restored in this order, so the
                    ' default instance's captions return to Japanese before it is hidden.
                    P_Editor.My.MyProject.Forms.FrmEdit.FrmEdit_Load(Nothing, EventArgs.Empty)
                    P_Editor.My.MyProject.Forms.FrmEdit.Hide()
                End Try
            End Sub)
    End Sub
End Class
