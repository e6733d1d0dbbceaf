Imports Xunit
Imports P_Editor
Imports P_Editor.Module1
Imports P_Editor.EditCustom
Imports GE = P_Editor.EditCustom.Mdl_GraphEditCustom

''' <summary>The Custom editor, FrmEditCustom: a program opened from the file navigator and edited as a user does.</summary>
Public Class FrmEditCustomTests

    ''' <summary>The two-step Custom program (25.0/50 for 10 min, 80.0/85 for 90 min) opened from the navigator.</summary>
    Private Shared Function OpenCustom(Optional ByVal answer As Action(Of FrmInit) = Nothing) As FrmEditCustom
        ' Writes PGEDIT = 1 under the editor's registry key before every open, so each test starts
        ' the program with the same value of that setting.
        SetRegistryValue("Software\FENBENOR\P-Editor", "PGEDIT", 1)
        ' g_Json is created only when missing, so one left by an earlier test is reused rather
        ' than replaced.
        If g_Json Is Nothing Then g_Json = New clsJson   ' as the editor's Startup makes it
        ' The test fails here if the written file opens as any other program type. answer, when
        ' given, goes to OpenProgram, and tests use it to fill in FrmInit and click its OK before
        ' the editor shows.
        Assert.Equal(enmPGDATA_TYPE.Custom, OpenProgram(WriteProgram(enmPGDATA_TYPE.Custom, "custom.pgm"), answer))
        ' Returns the default instance from My.Forms. Tests that reopen the program, by saving and
        ' opening again or by switching language, read this property again instead of keeping the
        ' old reference.
        Return P_Editor.My.MyProject.Forms.FrmEditCustom
    End Function

    ''' <summary>The cell of a visible list row (0 to 6) in the column MakeList names name.</summary>
    Private Shared Function Cell(ByVal frm As FrmEditCustom, ByVal name As String, ByVal row As Integer) As Control
        ' A cell is matched by Name and by a Tag holding the visible row index. First throws when
        ' nothing matches, so a wrong name or row fails the test right here.
        Return frm.grb_List.Controls.Cast(Of Control)().First(Function(c) c.Name = name AndAlso CInt(c.Tag) = row)
    End Function

    ''' <summary>Types text into a cell key by key (what KeyPress lets through) and leaves it.</summary>
    Private Shared Sub Type(ByVal c As Control, ByVal text As String)
        ' Clears first, so the typed text replaces the cell's value instead of being appended to
        ' it.
        c.Text = ""
        For Each ch As Char In text
            ' Each character goes through the control's own OnKeyPress. A character the handler
            ' marks Handled is dropped, just as the form's key filter drops it for a user, e.g.
            ' the minus of "-5.5" in humidity.
            Dim e As New KeyPressEventArgs(ch)
            CallPrivate(c, "OnKeyPress", e)
            If Not e.Handled Then c.Text &= ch
        Next
        ' OnLeave is raised last, as when a user moves focus away. Whatever the form does on
        ' leaving a cell, such as clamping, storing into g_PgmData2 or updating the sum time,
        ' therefore runs before the test reads the results.
        CallPrivate(c, "OnLeave", EventArgs.Empty)
    End Sub

    ''' <summary>Right-clicks a row's step button, as a user opens CMS_List, and clicks item.</summary>
    Private Shared Sub RowMenu(ByVal frm As FrmEditCustom, ByVal row As Integer, ByVal item As ToolStripMenuItem)
        ' The step button of a row is the Button in grb_List whose Tag equals the row;
        ' LoadResizeAndClose counts seven of them, one per visible row.
        Dim stepButton As Control = frm.grb_List.Controls.OfType(Of Button)().First(Function(b) CInt(b.Tag) = row)
        ' Handle creates the window if needed. lParam &H20002 packs x = 2 in the low word and y =
        ' 2 in the high word, so the button sees a right-button release just inside its corner.
        CallPrivate(stepButton, "WndProc", Message.Create(stepButton.Handle, &H205, IntPtr.Zero, New IntPtr(&H20002)))   ' WM_RBUTTONUP
        ' PerformClick on a disabled item does nothing, so this assert keeps a silent no-op from
        ' passing as the action.
        Assert.True(item.Enabled)
        item.PerformClick()
        ' Closes the menu so the next RowMenu call opens it fresh for another row.
        frm.CMS_List.Close()
    End Sub

    ''' <summary>
    ''' Joins the given columns of steps 1 to count with "/", e.g. Rows({1, 2, 7}, 1) gives
    ''' "25.0/50/0000:10:00". str_Data is indexed from step 1, so list row 0 is step 1.
    ''' </summary>
    Private Shared Function Rows(ByVal cols As Integer(), ByVal count As Integer) As String()
        Return Enumerable.Range(1, count).Select(Function(r) String.Join("/", cols.Select(Function(c) g_PgmData2.str_Data(r, c)))).ToArray()
    End Function

    ''' <summary>
    ''' Whole hours come from integer division and the rest is padded to two digits, each followed
    ''' by its localized unit, e.g. 100 gives "1 HOUR 40 MIN" with the unit texts from rm.
    ''' </summary>
    Private Shared Function SumText(ByVal minutes As Integer) As String
        Return (minutes \ 60) & " " & rm.getString("HOUR") & " " & (minutes Mod 60).ToString("00") & " " & rm.getString("MIN")
    End Function

    ''' <summary>
    ''' Opens the two-step file and compares the first three visible rows cell by cell.
    ''' </summary>
    <Fact>
    Public Sub Opens_ItsRowsHoldingTheSteps()
        Run(Sub()
                Dim frm As FrmEditCustom = OpenCustom()
                Try
                    Assert.True(frm.Visible)
                    Assert.Equal(rm.getString("EDIT_TI") & " - custom.pgm", frm.Text)
                    ' Three rows of four cells would give twelve values; Take(10) keeps rows 0 and
                    ' 1 whole plus temperature and humidity of row 2, both empty. Step 2's 90
                    ' minutes show as hours "0001" and minutes "30".
                    Assert.Equal({"25.0", "50", "0000", "10", "80.0", "85", "0001", "30", "", ""},
                                 {0, 1, 2}.SelectMany(Function(r) {"txt_Temp", "txt_Humi", "txt_TimeH", "txt_TimeM"}.Select(Function(n) Cell(frm, n, r).Text)).Take(10).ToArray())
                    ' 10 + 90 = 100 minutes in all.
                    Assert.Equal(SumText(100), frm.txt_SumTime.Text)
                Finally
                    ' Disposed in Finally, so a failed assert does not leave the shared default
                    ' instance open for the next test.
                    frm.Dispose()
                End Try
            End Sub)
    End Sub

    ''' <summary>The form's handlers: Load builds the rows, graph buttons and captions; Resize keeps each view's size; closing ends the program.</summary>
    <Fact>
    Public Sub LoadResizeAndClose()
        Run(Sub()
                Dim frm As FrmEditCustom = OpenCustom()
                ' The Japanese item is disabled and the English one enabled; after switching to
                ' English the Language test finds this the other way round, so the item of the
                ' current language is the disabled one.
                Assert.Equal(9.0F, frm.Font.Size)
                Assert.False(frm.TSM_Language_J.Enabled)
                Assert.True(frm.TSM_Language_E.Enabled)
                Assert.Equal(rm.getString("PG_LIST"), frm.grb_List.Text)
                ' One step button per visible row, rows 0 to 6.
                Assert.Equal(7, frm.grb_List.Controls.OfType(Of Button)().Count())
                ' Graph buttons sorted by Tag, leaving out Tag 7; the captions come out in this
                ' order, which is why GraphEdit picks move with 1, add with 5, delete with 6 and
                ' restore with 8.
                Assert.Equal({rm.getString("MOVE"), rm.getString("TIMEEDIT"), rm.getString("SLOPEUM"), rm.getString("DETAIL"), rm.getString("ADD"), rm.getString("DEL"), rm.getString("RESTORE")},
                             frm.grb_GraphShori.Controls.OfType(Of Button)().Where(Function(b) CInt(b.Tag) <> 7).OrderBy(Function(b) CInt(b.Tag)).Select(Function(b) b.Text).ToArray())
                ' Asking for a smaller size is overridden: in list view the form stays at 960×720.
                frm.Size = New Drawing.Size(500, 400)
                Assert.Equal(New Drawing.Size(960, 720), frm.Size)
                ' Accepting frmPgmGraphInitCustom with OK switches to the graph edit view, whose
                ' fixed size is 960×643.
                Meeting(Of frmPgmGraphInitCustom)(Sub(f) f.OK_Button.PerformClick(), AddressOf frm.cmd_Graph.PerformClick)
                frm.Size = New Drawing.Size(500, 400)
                Assert.Equal(New Drawing.Size(960, 643), frm.Size)
                ' Any question the cancel raises is answered OK, which leaves graph edit and hides
                ' its panel again.
                Answering(DialogResult.OK, AddressOf frm.cmd_GECancel.PerformClick)
                Assert.False(frm.grb_GraphEdit.Visible)
                ' The navigator is hidden while the editor is open: closing the editor ends the program.
                Assert.False(P_Editor.My.MyProject.Forms.frm_FileNavi.Visible)
                ' Pump lets the queued close messages run before IsDisposed is read.
                frm.Close()
                Pump(100)
                Assert.True(frm.IsDisposed)
            End Sub)
    End Sub

    <Fact>
    Public Sub EditSteps_RangesStorageSumTimeAndChangeFlag()
        Run(Sub()
                Dim frm As FrmEditCustom = OpenCustom()
                Try
                    ' The expected value is lngTempMax cut to one decimal by GetRoundDownVal and
                    ' written as "0.0".
                    Type(Cell(frm, "txt_Temp", 0), "999")        ' above the settings' maximum: held at it
                    Type(Cell(frm, "txt_Humi", 1), "-5.5")       ' no minus in humidity: 5.5
                    Type(Cell(frm, "txt_TimeM", 0), "40")
                    Type(Cell(frm, "txt_TimeH", 1), "2.5")       ' no point in hours: 25
                    ' Columns 1, 2 and 7 are temperature, humidity and time. Step 1 becomes 40
                    ' minutes at hour 0 ("0000:40:00"). Step 2 takes hours 25 and keeps its 30
                    ' minutes ("0025:30:00"), and its humidity typed as 5.5 is stored as 5.
                    Assert.Equal({GetRoundDownVal(g_PrgInit.PrgInit.lngTempMax, 1).ToString("0.0") & "/50/0000:40:00", "80.0/5/0025:30:00"}, Rows({1, 2, 7}, 2))
                    ' The cell shows the same clamped text as the stored step.
                    Assert.Equal(Cell(frm, "txt_Temp", 0).Text, g_PgmData2.str_Data(1, 1))
                    ' 40 + 1500 + 30 = 1570 minutes, shown as 26 hours 10.
                    Assert.Equal(SumText(40 + 25 * 60 + 30), frm.txt_SumTime.Text)
                    ' The change flag: opening another file first asks to discard the edits.
                    Dim asked = Answering(DialogResult.Cancel, AddressOf frm.tsmFile_Open.PerformClick)
                    Assert.Equal({rm.getString("T_NOT_DEL")}, asked)
                Finally
                    frm.Dispose()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub RowMenu_ClearInsertDeleteCopyPasteAndCopyInsert()
        Run(Sub()
                Dim frm As FrmEditCustom = OpenCustom()
                Try
                    ' Starts from steps 25.0, 80.0, empty, empty. Copy takes step 1, and
                    ' copy-insert at row 1 puts it before 80.0.
                    RowMenu(frm, 0, frm.TSM_List_Copy)
                    RowMenu(frm, 1, frm.TSM_List_CopyIns)
                    Assert.Equal({"25.0", "25.0", "80.0", ""}, Rows({1}, 4))
                    ' Paste overwrites row 2 (80.0) with 25.0. Add at row 0 then inserts an empty
                    ' step and pushes the rest down.
                    RowMenu(frm, 2, frm.TSM_List_Past)
                    RowMenu(frm, 0, frm.TSM_List_Add)
                    Assert.Equal({"", "25.0", "25.0", "25.0"}, Rows({1}, 4))
                    ' Delete row 0 removes the empty step again. Clear row 1 empties step 2 in
                    ' place, so the later steps do not move.
                    RowMenu(frm, 0, frm.TSM_List_Del)
                    RowMenu(frm, 1, frm.TSM_List_Clear)
                    Assert.Equal({"25.0", "", "25.0", ""}, Rows({1}, 4))
                    ' Clearing empties the visible cell as well as the stored step.
                    Assert.Equal("", Cell(frm, "txt_Temp", 1).Text)
                Finally
                    frm.Dispose()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub ProgramPanel_SavedByTheSaveButton_ReopensWithTheSameValues()
        Run(Sub()
                Dim frm As FrmEditCustom = OpenCustom()
                frm.txt_PrgName.Text = "CUSTOM-1"
                frm.txt_PrgMemo.Text = "memo of the program"
                ' Exit index 5 is saved as lngExit 8, as checked after the reopen.
                frm.cmb_Exit_Syori.SelectedIndex = 5                ' at return
                ' Counter 1 repeats steps 1 (NUD_Count1F) to 2 (NUD_Count1T) twice (NUD_Count1):
                ' 100 minutes × 3 runs = 300.
                frm.cmb_Count1.SelectedIndex = 0
                frm.NUD_Count1.Value = 2
                frm.NUD_Count1T.Value = 2
                frm.NUD_Count1F.Value = 1
                frm.cmb_StartTemp.SelectedIndex = 2
                frm.NUD_StartTemp.Value = 30
                frm.NUD_WarnTempMax.Value = 100
                Assert.Equal(SumText(300), frm.txt_SumTime.Text)    ' steps 1 to 2 run three times
                ' Editing enables the overwrite item of the File menu.
                Assert.True(frm.tsmFile_Update.Enabled)
                ' At return is offered only where the settings enable it.
                Assert.Equal({MsgStrAdjustment(rm.getString("ERROR_ATRETURN"))}, Answering(DialogResult.OK, AddressOf frm.cmd_Save.PerformClick))
                ' lngAtReturn is kept and put back in Finally, so later tests see the setting
                ' unchanged.
                Dim atReturn As Long = g_PrgInit.PrgInit.lngAtReturn
                g_PrgInit.PrgInit.lngAtReturn = 1
                Try
                    ' With lngAtReturn = 1 the save shows no message at all.
                    Assert.Empty(Answering(DialogResult.OK, AddressOf frm.cmd_Save.PerformClick))
                    ' Reopens the file just written; the form is read again from My.Forms because
                    ' the open may give a new instance.
                    OpenProgram(g_PgmData2.strPgmNameFull)
                    frm = P_Editor.My.MyProject.Forms.FrmEditCustom
                    ' The expected order is: name, memo, exit index, count, from, to, start
                    ' temperature mode, start temperature, alarm maximum.
                    Assert.Equal({"CUSTOM-1", "memo of the program", "5", "2", "1", "2", "2", "30", "100"},
                                 {frm.txt_PrgName.Text, frm.txt_PrgMemo.Text, CStr(frm.cmb_Exit_Syori.SelectedIndex), CStr(frm.NUD_Count1.Value), CStr(frm.NUD_Count1F.Value),
                                  CStr(frm.NUD_Count1T.Value), CStr(frm.cmb_StartTemp.SelectedIndex), CStr(frm.NUD_StartTemp.Value), CStr(frm.NUD_WarnTempMax.Value)})
                    Assert.Equal(8L, g_PgmData2.DataIdxInf.lngExit)
                    ' The counter survives the round trip: still 300 minutes.
                    Assert.Equal(SumText(300), frm.txt_SumTime.Text)
                Finally
                    g_PrgInit.PrgInit.lngAtReturn = atReturn
                    frm.Dispose()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub SaveAs_WritesPgmAndJson_AndProfileOnlyAsksFirst()
        Run(Sub()
                Dim frm As FrmEditCustom = OpenCustom()
                ' Scratch paths keep the program's own file untouched.
                Dim pgm As String = Scratch("customAs.pgm"), json As String = Scratch("customAs.json")
                Try
                    frm.txt_PrgName.Text = "AS"
                    ' Choosing supplies the path for the save dialog. The written .pgm has the
                    ' fixed size gc_lngPGFileSize, and the title takes the new file name.
                    Choosing({pgm}, AddressOf frm.tsmFile_Save.PerformClick)
                    Assert.Equal(gc_lngPGFileSize, New IO.FileInfo(pgm).Length)
                    Assert.Equal(rm.getString("EDIT_TI") & " - customAs.pgm", frm.Text)
                    ' Saving as .json writes that file, but the editor keeps the .pgm as its
                    ' current file.
                    Choosing({json}, AddressOf frm.tsmFile_Save.PerformClick)
                    Assert.True(IO.File.Exists(json))
                    Assert.Equal(pgm, g_PgmData2.strPgmNameFull)    ' a .json is no file to edit on
                    ' With lngPrgDataType = 1, cmd_Save first asks T_SET_PROFILE; answering Cancel
                    ' writes nothing, so the deleted .pgm stays absent.
                    g_PrgInit.PrgInit.lngPrgDataType = 1
                    IO.File.Delete(pgm)
                    Assert.Equal({rm.getString("T_SET_PROFILE")}, Answering(DialogResult.Cancel, AddressOf frm.cmd_Save.PerformClick))
                    Assert.False(IO.File.Exists(pgm))
                Finally
                    ' Put back to 0 so later tests save without the profile question.
                    g_PrgInit.PrgInit.lngPrgDataType = 0
                    frm.Dispose()
                End Try
            End Sub)
    End Sub

    ''' <summary>SaveCheck: each broken rule gives its message and the file is left as it was.</summary>
    <Fact>
    Public Sub SaveCheck_RefusesBrokenPrograms()
        Run(Sub()
                Dim frm As FrmEditCustom = OpenCustom()
                Try
                    Dim file As String = g_PgmData2.strPgmNameFull
                    ' The write time taken before any attempt lets the last assert prove that no
                    ' refused save touched the file.
                    Dim written As Date = IO.File.GetLastWriteTimeUtc(file)
                    ' A valid name is set first, so each case breaks only the rule its setup
                    ' breaks. StartsWith allows the message to carry more text after the key's
                    ' own.
                    Dim refused = Sub(setup As Action, key As String)
                                      frm.txt_PrgName.Text = "OK"
                                      setup()
                                      Dim texts = Answering(DialogResult.OK, AddressOf frm.tsmFile_Update.PerformClick)
                                      Assert.StartsWith(MsgStrAdjustment(rm.getString(key)), texts.Single())
                                  End Sub
                    refused(Sub() frm.txt_PrgName.Text = "", "T_NAME_ERR")
                    ' A name of non-ASCII characters is refused like an empty one.
                    refused(Sub() frm.txt_PrgName.Text = "名前", "T_NAME_ERR")
                    ' 70 is below step 2's temperature of 80.0, so the step is out of the alarm
                    ' range.
                    refused(Sub() frm.NUD_WarnTempMax.Value = 70, "T_STEP_TEMP_ERR")   ' step 2 is 80.0
                    ' Back to 100 so the cases below fail only on their own rule.
                    frm.NUD_WarnTempMax.Value = 100
                    ' Row 3 is step 4. A time there while row 2 (step 3) is empty leaves a gap in
                    ' the steps.
                    refused(Sub() Type(Cell(frm, "txt_TimeH", 3), "1"), "T_STEP_OP_TEMP")  ' step 3 empty under a used step 4
                    refused(Sub() Type(Cell(frm, "txt_Temp", 3), "30"), "T_STEP_OP_TEMP")
                    ' Clears step 4's hours. The step 3 case below then has a temperature but no
                    ' time.
                    Type(Cell(frm, "txt_TimeH", 3), "")
                    refused(Sub() Type(Cell(frm, "txt_Temp", 2), "30"), "T_STEP_OP_TIME")
                    Assert.Equal(written, IO.File.GetLastWriteTimeUtc(file))
                Finally
                    frm.Dispose()
                End Try
            End Sub)
    End Sub

    ''' <summary>Edit › initial settings applied by the editor, keeping typed alarm limits, and the per-step refrigerator and time-signal dialogs.</summary>
    <Fact>
    Public Sub InitialSettings_RefrigeratorAndTimeSignals_AppliedToTheSteps()
        Run(Sub()
                ' FrmInit's OK changes and saves the settings, so a clone is restored and saved
                ' again in Finally.
                Dim saved As PRG_Init = g_PrgInit.PrgInit.Clone()
                Dim frm As FrmEditCustom = Nothing
                Try
                    ' Opening with the refrigerator and pressure options checked brings a message,
                    ' which Answering accepts.
                    Answering(DialogResult.OK, Sub() frm = OpenCustom(Sub(f)
                                                                          f.chk_Ref.Checked = True
                                                                          f.chk_Press.Checked = True
                                                                          f.cmd_Ok.PerformClick()
                                                                      End Sub))
                    Assert.True(Cell(frm, "txt_Press", 0).Enabled AndAlso frm.cmb_StartPress.Enabled AndAlso Cell(frm, "txt_Ref", 0).Enabled)
                    ' 5000 is above the settings' maximum, so the stored pressure is lngPressMax
                    ' cut to one decimal.
                    Type(Cell(frm, "txt_Press", 0), "5000")
                    Assert.Equal(GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, 1).ToString("0.0"), g_PgmData2.str_Data(1, 3))
                    Dim title As String = Nothing
                    ' Double-clicking step 2's refrigerator cell opens FrmRefSetCustom; the title
                    ' ending "2)" shows which step it edits.
                    Meeting(Of FrmRefSetCustom)(Sub(f)
                                                    title = f.Text
                                                    f.opt_RefSet_Manu.Checked = True
                                                    f.OK_Button.PerformClick()
                                                End Sub, Sub() CallPrivate(Cell(frm, "txt_Ref", 1), "OnDoubleClick", EventArgs.Empty))
                    Assert.EndsWith("2)", title)
                    Assert.Equal(rm.getString("MANU_F"), Cell(frm, "txt_Ref", 1).Text)
                    ' Column 22 of step 2 no longer holds the automatic setting.
                    Assert.NotEqual(rm.getString("AUTO_F"), g_PgmData2.str_Data(2, 22))
                    Dim tag As String = Nothing
                    ' FrmTimeSig receives step 1's columns 27 and 28 joined by "|" in its Tag;
                    ' Cancel leaves them as they were.
                    Meeting(Of FrmTimeSig)(Sub(f)
                                               tag = CStr(f.Tag)
                                               f.Cancel_Button.PerformClick()
                                           End Sub, Sub() CallPrivate(Cell(frm, "txt_TSON", 0), "OnDoubleClick", EventArgs.Empty))
                    Assert.Equal(g_PgmData2.str_Data(1, 27) & "|" & g_PgmData2.str_Data(1, 28), tag)
                    ' Edit › settings once more: the alarm limits typed meanwhile stay.
                    frm.NUD_WarnTempMax.Value = 100
                    frm.NUD_WarnTempMin.Value = -10
                    ' TSM_Edit_Chang opens FrmInit again, and its OK brings a message that is
                    ' accepted as well.
                    Answering(DialogResult.OK, Sub() Meeting(Of FrmInit)(Sub(f) f.cmd_Ok.PerformClick(), AddressOf frm.TSM_Edit_Chang.PerformClick))
                    Assert.Equal({100D, -10D}, {frm.NUD_WarnTempMax.Value, frm.NUD_WarnTempMin.Value})
                Finally
                    If frm IsNot Nothing Then frm.Dispose()
                    ' Restores and saves the original settings even when an assert failed.
                    g_PrgInit.PrgInit = saved
                    g_PrgInit.SaveInit()
                End Try
            End Sub)
    End Sub

    ''' <summary>Graph editing: move, add, delete and restore through the mouse, written back to the steps by OK.</summary>
    <Fact>
    Public Sub GraphEdit_WrittenBackToTheSteps_CancelAsks()
        Run(Sub()
                Dim frm As FrmEditCustom = OpenCustom()
                Try
                    ' Presses the graph-processing button whose Tag is m; the Tags match the
                    ' caption order checked in LoadResizeAndClose.
                    Dim mode = Sub(m As Integer) frm.grb_GraphShori.Controls.OfType(Of Button)().First(Function(b) CInt(b.Tag) = m).PerformClick()
                    ' Graph time is in seconds, e.g. 600 is step 1's end at 10 minutes. The helper
                    ' presses at (time, temp), drags straight up or down to toTemp at the same x,
                    ' and releases.
                    Dim click = Sub(time As Single, temp As Single, toTemp As Single)
                                    Dim x As Integer = GE.GetGraphTime(time), y As Integer = GE.GetGraphData(temp, GE.enmKind.kindTemp)
                                    CallPrivate(frm.Pic_GE, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
                                    y = GE.GetGraphData(toTemp, GE.enmKind.kindTemp)
                                    CallPrivate(frm.Pic_GE, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
                                    CallPrivate(frm.Pic_GE, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
                                End Sub
                    Meeting(Of frmPgmGraphInitCustom)(Sub(f) f.OK_Button.PerformClick(), AddressOf frm.cmd_Graph.PerformClick)
                    Assert.True(frm.grb_GraphEdit.Visible)
                    mode(1)
                    ' 6000 s is 100 minutes, the end of step 2 at 80.0.
                    click(6000, 80, 60)                 ' step 2's end point down to 60
                    mode(5)
                    ' 2400 s is 40 minutes, 30 minutes after step 1's end at 600 s.
                    click(2400, 50, 50)                   ' a point 30 min into step 2
                    mode(6)
                    click(600, 25, 25)                    ' step 1's end point deleted ...
                    mode(8)                             ' ... and restored
                    frm.cmd_Ok.PerformClick()
                    Assert.False(frm.grb_GraphEdit.Visible)
                    ' The new point splits step 2 into 30 and 100 − 40 = 60 minutes; it gets step
                    ' 2's humidity of 85, and the moved end reads 60.0. Restore brought step 1
                    ' back, so the total stays 100.
                    Assert.Equal({"25.0/50/0000:10:00", "50.0/85/0000:30:00", "60.0/85/0001:00:00", "//"}, Rows({1, 2, 7}, 4))
                    Assert.Equal(SumText(100), frm.txt_SumTime.Text)
                    Meeting(Of frmPgmGraphInitCustom)(Sub(f) f.OK_Button.PerformClick(), AddressOf frm.cmd_Graph.PerformClick)
                    ' Deletes step 3's end, then cancels. Answering OK to T_GRAPH_DEL_Q discards
                    ' the deletion, and step 3 keeps 60.0.
                    mode(6)
                    click(6000, 60, 60)
                    Assert.Equal({MsgStrAdjustment(rm.getString("T_GRAPH_DEL_Q"))}, Answering(DialogResult.OK, AddressOf frm.cmd_GECancel.PerformClick))
                    Assert.Equal("60.0", g_PgmData2.str_Data(3, 1))
                Finally
                    frm.Dispose()
                End Try
            End Sub)
    End Sub

    ''' <summary>A point added through the add dialog (right click) with wall temperature on: the dialog shows and stores the wall temperature apart from the temperature.</summary>
    <Fact>
    Public Sub GraphEdit_AddDialogKeepsTheWallTemperature()
        Run(Sub()
                Dim saved As PRG_Init = g_PrgInit.PrgInit.Clone()
                Dim frm As FrmEditCustom = Nothing
                Try
                    Answering(DialogResult.OK, Sub() frm = OpenCustom(Sub(f)
                                                                          f.chk_WallTemp.Checked = True
                                                                          f.cmd_Ok.PerformClick()
                                                                      End Sub))
                    ' Wall temperatures of steps 1 and 2 are set to 60 and 70.
                    Type(Cell(frm, "txt_WallTemp", 0), "60")
                    Type(Cell(frm, "txt_WallTemp", 1), "70")
                    Meeting(Of frmPgmGraphInitCustom)(Sub(f) f.OK_Button.PerformClick(), AddressOf frm.cmd_Graph.PerformClick)
                    frm.grb_GraphShori.Controls.OfType(Of Button)().First(Function(b) CInt(b.Tag) = 5).PerformClick()
                    Dim shown As Decimal() = Nothing
                    ' The same point as in GraphEdit: 40 minutes, 50 degrees, inside step 2.
                    Dim x As Integer = GE.GetGraphTime(2400), y As Integer = GE.GetGraphData(50, GE.enmKind.kindTemp)
                    ' A right-button release on the graph opens frmPgmGraphDataCustom. It shows
                    ' the clicked temperature 50 and wall temperature 70, the value of step 2,
                    ' whose segment holds the point.
                    Meeting(Of frmPgmGraphDataCustom)(Sub(f)
                                                          shown = {f.NUD_DataTemp.Value, f.NUD_DataWallTemp.Value}
                                                          f.NUD_DataTemp.Value = 50
                                                          f.chk_WallTempOff.Checked = False
                                                          f.NUD_DataWallTemp.Value = 40
                                                          f.OK_Button.PerformClick()
                                                      End Sub, Sub() CallPrivate(frm.Pic_GE, "OnMouseUp", New MouseEventArgs(MouseButtons.Right, 1, x, y, 0)))
                    Assert.Equal({50D, 70D}, shown)
                    frm.cmd_Ok.PerformClick()
                    ' Columns 1 and 4: the new step keeps wall temperature 40 apart from its
                    ' temperature of 50, and step 2's values move to step 3.
                    Assert.Equal({"25.0/60.0", "50.0/40.0", "80.0/70.0"}, Rows({1, 4}, 3))
                Finally
                    If frm IsNot Nothing Then frm.Dispose()
                    g_PrgInit.PrgInit = saved
                    g_PrgInit.SaveInit()
                End Try
            End Sub)
    End Sub

    ''' <summary>Graph edit OK keeps the ramp flags of the steps it did not change (humidity in column 13).</summary>
    <Fact>
    Public Sub GraphEdit_KeepsTheHumidityRamp()
        Run(Sub()
                Dim frm As FrmEditCustom = OpenCustom()
                Try
                    ' Turning on the humidity ramp of step 2 stores ON_F in its column 13 at once.
                    CType(Cell(frm, "cmb_Humi", 1), ComboBox).SelectedItem = rm.getString("ON_F")
                    Assert.Equal(rm.getString("ON_F"), g_PgmData2.str_Data(2, 13))
                    Meeting(Of frmPgmGraphInitCustom)(Sub(f) f.OK_Button.PerformClick(), AddressOf frm.cmd_Graph.PerformClick)
                    ' OK without any graph change must write the steps back with the flag kept.
                    frm.cmd_Ok.PerformClick()
                    Assert.Equal(rm.getString("ON_F"), g_PgmData2.str_Data(2, 13))
                Finally
                    frm.Dispose()
                End Try
            End Sub)
    End Sub

    ''' <summary>Each counter row reads "from ～ to, count 回", as in FrmEdit.</summary>
    <Fact>
    Public Sub CounterRows_ReadFromToCountTimes()
        Run(Sub()
                Dim frm As FrmEditCustom = OpenCustom()
                Try
                    For Each row As Control() In {New Control() {frm.NUD_Count1F, frm.Label8, frm.NUD_Count1T, frm.NUD_Count1, frm.Label12},
                                                  New Control() {frm.NUD_Count2F, frm.Label9, frm.NUD_Count2T, frm.NUD_Count2, frm.Label13}}
                        ' Sorting by Left gives back the declared order, so on screen each row
                        ' reads from, label, to, count, label.
                        Assert.Equal(row, row.OrderBy(Function(c) c.Left))
                        ' Items 1 and 4 of each row are the two labels.
                        Assert.Equal({rm.getString("PG_CNT3"), rm.getString("PG_CNT4")}, {row(1).Text, row(4).Text})
                    Next
                Finally
                    frm.Dispose()
                End Try
            End Sub)
    End Sub

    ''' <summary>
    ''' Print: no printer here (Mono's PrintDocument.Print wants one), so the pages the program's PrintPage handler
    ''' draws go to A4 landscape bitmaps, raised as PrintDocument raises them until HasMorePages is False.
    ''' </summary>
    <Fact>
    Public Sub Print_DrawsTheListTheStepDiagramAndTheGraph()
        Run(Sub()
                Dim frm As FrmEditCustom = OpenCustom()
                Try
                    Dim pages As List(Of Drawing.Bitmap) = PrintPages(frm.PrintDocument1)
                    ' One page each for the list, the step diagram and the graph.
                    Assert.Equal(3, pages.Count)
                    For Each page In pages   ' each page carries a drawing, not just its title
                        ' Samples a grid of 110 × 78 points 10 pixels apart, from (10, 40) to
                        ' (1100, 810), and counts those that are not opaque white (ToArgb -1). At
                        ' least 30 must carry ink.
                        Assert.InRange(Enumerable.Range(0, 78 * 110).Count(Function(k) page.GetPixel(10 + (k Mod 110) * 10, 40 + (k \ 110) * 10).ToArgb() <> -1), 30, 78 * 110)
                    Next
                    ' Printing leaves the sum time unchanged.
                    Assert.Equal(SumText(100), frm.txt_SumTime.Text)
                Finally
                    frm.Dispose()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub Language_AsksWritesTheSettingAndSwitchesCaptions()
        Run(Sub()
                Dim ini As String = IO.Path.Combine(InitFolder(), "P-Editor.ini")
                ' The ini file is kept as bytes, or noted as missing, and put back in Finally,
                ' because switching writes the language into it.
                Dim before As Byte() = If(IO.File.Exists(ini), IO.File.ReadAllBytes(ini), Nothing)
                Dim frm As FrmEditCustom = OpenCustom()
                Dim file As String = g_PgmData2.strPgmNameFull
                ' Clicking a language item brings a message, answered OK, whose texts are
                ' returned. The editor then reopens: FrmInit is cancelled and Choosing supplies
                ' the same program file.
                Dim switch = Function(item As ToolStripMenuItem) As List(Of String)
                                 Dim texts As List(Of String) = Nothing
                                 Choosing({file}, Sub() Meeting(Of FrmInit)(Sub(f) f.cmd_Cancel.PerformClick(),
                                                                            Sub() texts = Answering(DialogResult.OK, AddressOf item.PerformClick)))
                                 Return texts
                             End Function
                Try
                    Dim ja As String = frm.grb_List.Text
                    Assert.Equal({rm.getString("T_LANGUAGE_CHG")}, switch(frm.TSM_Language_E))
                    ' The switch reopens the program, so the form is read again from My.Forms.
                    frm = P_Editor.My.MyProject.Forms.FrmEditCustom
                    ' English is stored as lngLang 1 in the ini file.
                    Assert.Equal(1L, New InitFile(ini).PrgInit.lngLang)
                    Assert.Equal(rm.getString("PG_LIST"), frm.grb_List.Text)
                    Assert.NotEqual(ja, frm.grb_List.Text)
                    Assert.True(frm.Visible AndAlso frm.TSM_Language_J.Enabled AndAlso Not frm.TSM_Language_E.Enabled)
                    ' Step 2 still shows 80.0 after the reload.
                    Assert.Equal("80.0", Cell(frm, "txt_Temp", 1).Text)
                    switch(frm.TSM_Language_J)
                    Assert.Equal(ja, frm.grb_List.Text)
                Finally
                    P_Editor.My.MyProject.Forms.FrmEditCustom.Dispose()
                    P_Editor.My.MyProject.Forms.FrmEdit.Dispose()      ' SetLanguage reloaded the other editors too
                    P_Editor.My.MyProject.Forms.FrmEditTri.Dispose()
                    ' Restores or removes the ini file, then sets Japanese back in the running
                    ' settings.
                    If before Is Nothing Then IO.File.Delete(ini) Else IO.File.WriteAllBytes(ini, before)
                    g_PrgInit.PrgInit.lngLang = enmLANG.Japanese
                    g_PrgInit.SetLanguage()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub Version_ShowsFrmVersion_AndExitCloses()
        Run(Sub()
                Dim frm As FrmEditCustom = OpenCustom()
                Dim shown As Boolean = False
                ' Help › Version opens FrmVersion; it is closed at once, and shown proves it
                ' appeared.
                Meeting(Of FrmVersion)(Sub(v)
                                           shown = True
                                           v.Close()
                                       End Sub, AddressOf frm.TSM_Help_Ver.PerformClick)
                Assert.True(shown)
                ' File › End disposes the form after the queued messages are pumped.
                frm.tsmFile_End.PerformClick()
                Pump(100)
                Assert.True(frm.IsDisposed)
            End Sub)
    End Sub
End Class
