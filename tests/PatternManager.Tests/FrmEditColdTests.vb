Imports Microsoft.Win32
Imports Xunit
Imports P_Editor
Imports P_Editor.Module1

''' <summary>The Cold editor, FrmEditCold: its program file (UpgmFile), its settings dialog FrmInitCold and its jobs.</summary>
Public Class FrmEditColdTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a fresh instance for each test, so this runs before every test and Dispose
    ''' after it. The registry gate is therefore set anew each time, and the Cold templates are in
    ''' place before WriteCold or UpgmFile needs them.
    ''' </summary>
    Public Sub New()
        ' The editor starts only behind its registry gate (in the tests' scratch HOME).
        SetRegistryValue("Software\FENBENOR\P-Editor", "PGEDIT", 1)
        ' UpgmFile reads its templates from INIT beside the editor's assembly (xunit runs a shadow copy of it).
        Dim init As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(UpgmFile).Assembly.Location), "INIT")
        ' CreateDirectory does nothing when the folder already exists, so repeated runs and
        ' repeated constructions do not fail here.
        IO.Directory.CreateDirectory(init)
        ' Only the pgm_index_ini_*.bin templates are copied, with overwrite on. The folder check
        ' skips the copy when InitFolder already is that INIT folder, so a file is never copied
        ' onto itself.
        For Each t As String In IO.Directory.GetFiles(InitFolder(), "pgm_index_ini_*.bin")
            If IO.Path.GetDirectoryName(t) <> init Then IO.File.Copy(t, IO.Path.Combine(init, IO.Path.GetFileName(t)), True)
        Next
    End Sub

    ''' <summary>
    ''' This removes the whole P-Editor key tree, including the PGEDIT gate set in the constructor.
    ''' The False argument keeps it from throwing when the key is already gone.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Registry.CurrentUser.DeleteSubKeyTree("Software\FENBENOR\P-Editor", False)
    End Sub

    ''' <summary>
    ''' BE swaps the four bytes of an Integer whatever the host byte order, so the same call both
    ''' stores and reads the file's multi-byte step values. For example, 20 (&amp;H00000014) becomes
    ''' &amp;H14000000, and BE of that gives 20 back.
    ''' </summary>
    Private Shared Function BE(ByVal v As Integer) As Integer
        Dim b As Byte() = BitConverter.GetBytes(v)
        Array.Reverse(b)
        Return BitConverter.ToInt32(b, 0)
    End Function

    ''' <summary>
    ''' A Cold program of a test schedule (0 TSA, 1 TSD, 2 TSE, 3 TSB), written by UpgmFile.SaveFile: the header
    ''' the reader checks, the schedule and zones as FrmEditCold's SaveFormValue stores them, the schedule's
    ''' template (INIT\pgm_index_ini_*.bin) as its index, and the exposures: preheat 150.0, high 120.0 for 01:30,
    ''' ambient 00:05 (3-zone) or none, low -40.0 for 01:00, precool -50.0, 20 cycles.
    ''' </summary>
    Friend Shared Function WriteCold(ByVal kind As Integer, Optional ByVal name As String = Nothing, Optional ByVal zones As Integer = 2) As String
        ' The program record starts from the schedule's template index, read from InitFolder, and
        ' the header and steps are then filled in over it.
        Dim u As New UpgmFile
        ' kind picks the schedule name by position, 0 to 3. Any other kind throws an index error
        ' before a file is touched.
        Dim tsx As String = {"TSA", "TSD", "TSE", "TSB"}(kind)
        ' FreeFile hands out an unused file number. FileGet in binary mode then fills the whole
        ' pgm_index structure from the start of the template.
        Dim f As Integer = FreeFile()
        FileOpen(f, IO.Path.Combine(InitFolder(), "pgm_index_ini_" & tsx & ".bin"), OpenMode.Binary)
        FileGet(f, u.r.pgm_index)
        FileClose(f)
        With u.r.header
            ' These header values are the ones ReadFile_ChecksSizeHeaderAndPatternType reads back
            ' unchanged. Truncating the file below 3024 bytes makes the reader refuse it.
            .f_size = 3024 : .f_head_size = 1180 : .f_ver = 1 : .f_type = 16
            ' d_chamber_type_d is stored as zones less 2, so the default of 2 zones gives 0 and 3
            ' zones gives 1.
            .d_chamber_type = enmPGDATA_TYPE.Cold : .d_pattern_type = kind : .d_chamber_type_d = zones - 2
            ' The limits are 2 by 8 arrays. They are written here as plain values, not through BE,
            ' and the settings test reads base_sv_max(0, 0) back as 100000 without swapping.
            ReDim .base_sv_min(1, 7) : ReDim .base_sv_max(1, 7)
            ' Temperatures are held in thousandths of a degree. The 200000 upper limit is the 200
            ' that the save test clamps a typed 300 down to.
            .base_sv_min(0, 2) = 0 : .base_sv_max(0, 2) = 200000      ' preheat
            .base_sv_min(0, 0) = 60000 : .base_sv_max(0, 0) = 200000  ' high exposure
            .base_sv_min(1, 0) = -70000 : .base_sv_max(1, 0) = 0      ' low exposure
            .base_sv_min(0, 3) = -75000 : .base_sv_max(0, 3) = 0      ' precool
        End With
        ' Eight steps of eight set values each. Every step gets the preheat 150000 and precool
        ' -50000 in slots 2 and 3, which the editor shows as "150" and "-50".
        ReDim u.r.pgm_step(7)
        For i As Integer = 0 To 7
            ReDim u.r.pgm_step(i).para.sv(7)
            u.r.pgm_step(i).para.sv(2) = BE(150000) : u.r.pgm_step(i).para.sv(3) = BE(-50000)
        Next
        ' Step 0 is the high exposure: 120000 shows as "120", and 5400 seconds shows as "01:30" in
        ' hours and minutes for TSA, TSD and TSE, or as "90:00" in minutes and seconds for TSB.
        u.r.pgm_step(0).para.sv(0) = BE(120000) : u.r.pgm_step(0).para.sv_time = BE(5400)
        ' Steps 1 and 3 share one ambient time: 300 seconds ("00:05") with 3 zones, else 0
        ' ("00:00"). The value is copied after it has already been swapped, so it is not passed
        ' through BE a second time.
        u.r.pgm_step(1).para.sv_time = BE(If(zones = 3, 300, 0)) : u.r.pgm_step(3).para.sv_time = u.r.pgm_step(1).para.sv_time
        ' Step 2 is the low exposure: -40000 for 3600 seconds, shown as "-40" and "01:00".
        u.r.pgm_step(2).para.sv(0) = BE(-40000) : u.r.pgm_step(2).para.sv_time = BE(3600)
        u.r.pgm_index.para.cycle = BE(20)
        ' The name and comment bytes are only as long as their strings. Tests compare them after
        ' TrimEnd(ChrW(0)), since a saved field comes back padded with nulls.
        u.r.pgm_index.para.pgm_name = Text.Encoding.ASCII.GetBytes("COLD" & tsx)
        u.r.pgm_index.cmmt = Text.Encoding.ASCII.GetBytes("made by the tests")
        ' Scratch deletes any earlier file of that name, so SaveFile always writes a new one. The
        ' default names, such as coldTSA.pgm, are the ones the title assertions look for.
        Dim file As String = Scratch(If(name, "cold" & tsx & ".pgm"))
        Assert.True(u.SaveFile(file))
        Return file
    End Function

    ''' <summary>The editor (the default instance, as the navigator opens it) with the file opened through the navigator, its FrmInitCold answered by answer (OK when none is given).</summary>
    Private Shared Function OpenCold(ByVal file As String, Optional ByVal answer As Action(Of FrmInitCold) = Nothing) As FrmEditCold
        ' The default instance is taken before the open, so it is the same form the navigator
        ' shows. Once Editing disposes it, the next access to My.Forms.FrmEditCold yields a new
        ' editor, so each test starts fresh.
        Dim frm As FrmEditCold = P_Editor.My.MyProject.Forms.FrmEditCold
        ' Meeting answers the FrmInitCold that the open shows, while the action asserts that the
        ' navigator reports a Cold program.
        Meeting(Of FrmInitCold)(If(answer, Sub(d) d.cmd_Ok.PerformClick()),
                                Sub() Assert.Equal(enmPGDATA_TYPE.Cold, P_Editor.My.MyProject.Forms.frm_FileNavi.fileOpen(Nothing, EventArgs.Empty, file)))
        Return frm
    End Function

    ''' <summary>Runs body on the editor with the file open, then disposes the editor.</summary>
    Private Shared Sub Editing(ByVal file As String, ByVal body As Action(Of FrmEditCold), Optional ByVal answer As Action(Of FrmInitCold) = Nothing)
        Dim frm As FrmEditCold = Nothing
        ' Answering collects every message box shown during the open, and Assert.Empty demands
        ' there be none. A valid file must therefore open silently.
        Assert.Empty(Answering(DialogResult.OK, Sub() frm = OpenCold(file, answer)))
        ' The Finally disposes the editor even when body fails an assertion, so a failing test
        ' does not leave its editor for the next one.
        Try
            body(frm)
        Finally
            frm.Dispose()
        End Try
    End Sub

    ''' <summary>The program file as UpgmFile reads it (Nothing when it refuses it); texts gets the messages it showed.</summary>
    Private Shared Function Read(ByVal file As String, Optional ByRef texts As List(Of String) = Nothing) As UpgmFile
        Dim u As New UpgmFile
        Dim ok As Boolean
        ' ReadFile's result is turned into a Boolean, and the messages it showed, each answered
        ' OK, are handed back through texts even when the read fails.
        texts = Answering(DialogResult.OK, Sub() ok = CBool(u.ReadFile(file)))
        Return If(ok, u, Nothing)
    End Function

    Private Shared Function Items(ByVal cmb As ExComboBox) As String()
        ' ToString is applied to each item, so the names here are what the combo box shows, in the
        ' current language.
        Return cmb.Items.Cast(Of Object).Select(Function(i) CStr(i.ToString())).ToArray()
    End Function

    <Fact>
    Public Sub Open_ShowsTheColdProgram_OfEachSchedule()
        Run(Sub()
                ' A 2-zone TSA program, so the ambient time is "00:00". The other values follow
                ' from WriteCold's thousandths and seconds.
                Editing(WriteCold(0), Sub(frm)
                                          Assert.True(frm.Visible)
                                          Assert.Equal("COLDTSA", frm.Etxt_パターン名称.Text.TrimEnd(ChrW(0)))
                                          Assert.Equal({"150", "120", "01:30", "00:00", "-40", "01:00", "20", "-50"},
                                                       {frm.Ntxt_予熱温度.Text, frm.Ntxt_高温さらし温度.Text, frm.Ttxt_高温さらし時間.Text, frm.Ttxt_常温さらし時間.Text,
                                                        frm.Ntxt_低温さらし温度.Text, frm.Ttxt_低温さらし時間.Text, frm.Ntxt_サイクル数.Text, frm.Ntxt_予冷温度.Text})
                                      End Sub)
                ' File > Open in the editor reads the next Cold program into it.
                Editing(WriteCold(0), Sub(frm)
                                          Dim tsd As String = WriteCold(1)
                                          ' Choosing answers the open-file dialog with the TSD
                                          ' file, and the FrmInitCold that follows is confirmed.
                                          Meeting(Of FrmInitCold)(Sub(d) d.cmd_Ok.PerformClick(), Sub() Choosing({tsd}, AddressOf frm.tsmFile_Open.PerformClick))
                                          Assert.True(frm.Visible)
                                          Assert.Equal("COLDTSD", frm.Etxt_パターン名称.Text.TrimEnd(ChrW(0)))
                                          ' The editor's title follows the file now open.
                                          Assert.EndsWith("coldTSD.pgm", frm.Text)
                                      End Sub)
                ' TSD and TSE as hours and minutes, TSB as minutes and seconds.
                For Each c In {Tuple.Create(1, "01:30"), Tuple.Create(2, "01:30"), Tuple.Create(3, "90:00")}
                    ' The same 5400 seconds come out as "01:30" for TSD and TSE but as "90:00" for
                    ' TSB.
                    Editing(WriteCold(c.Item1), Sub(frm) Assert.Equal(c.Item2, frm.Ttxt_高温さらし時間.Text))
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub Open_WrongFile_ShowsTheReadErrorAndOpensNothing()
        Run(Sub()
                Dim file As String = WriteCold(0, "short.pgm")
                Using fs As New IO.FileStream(file, IO.FileMode.Open)
                    ' Cutting the file to 3000 bytes, below the 3024 the header claims, makes the
                    ' read fail.
                    fs.SetLength(3000)
                End Using
                Dim navi As frm_FileNavi = P_Editor.My.MyProject.Forms.frm_FileNavi
                ' The navigator is shown first, so the test can check that a failed open leaves it
                ' on screen. The Finally hides it again.
                navi.Show()
                Try
                    Dim frm As FrmEditCold = Nothing
                    ' Exactly one message, the size read error, is shown, and the editor the open
                    ' created ends up disposed.
                    Assert.Equal({MsgStrAdjustment(rm.getString("T_READ_ERR1"))}, Answering(DialogResult.OK, Sub() frm = OpenCold(file)))
                    Assert.True(frm.IsDisposed)
                    Assert.True(navi.Visible)
                Finally
                    navi.Hide()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub ReadFile_ChecksSizeHeaderAndPatternType()
        Run(Sub()
                Dim texts As List(Of String) = Nothing
                Dim u As UpgmFile = Read(WriteCold(1), texts)
                Assert.Empty(texts)
                ' The 2 is the Cold chamber type written by WriteCold and the 1 is TSD. The header
                ' comes back exactly as written.
                Assert.Equal({3024, 1180, 1, 16, 2, 1}, {u.r.header.f_size, u.r.header.f_head_size, CInt(u.r.header.f_ver), u.r.header.f_type, u.r.header.d_chamber_type, u.r.header.d_pattern_type})
                Assert.True(u.TSAinit AndAlso u.TSDinit AndAlso u.TSEinit AndAlso u.TSBinit)
                ' A wrong size, then a wrong version (the Short at byte 8): the read error; a pattern type (byte 148) above 3: its own.
                Dim bad As String = Scratch("bad.pgm")
                ' Each tuple gives the file length, a byte offset, the byte written there and the
                ' resource key of the one message expected. A pattern type of 4 gets its own
                ' message rather than the general read error.
                For Each c In {Tuple.Create(3020L, 8, 1, "T_READ_ERR1"), Tuple.Create(3024L, 8, 2, "T_READ_ERR1"), Tuple.Create(3024L, 148, 4, "T_READ_ERR_CUSTOM")}
                    ' A fresh copy is made for each case, so one case's damage never carries into
                    ' the next.
                    IO.File.Copy(WriteCold(0), bad, True)
                    Using fs As New IO.FileStream(bad, IO.FileMode.Open)
                        fs.SetLength(c.Item1)
                        fs.Position = c.Item2
                        fs.WriteByte(CByte(c.Item3))
                    End Using
                    Assert.Null(Read(bad, texts))
                    Assert.Equal({MsgStrAdjustment(rm.getString(c.Item4))}, texts)
                Next
                ' A file that is not there: the read error too.
                Assert.Null(Read(Scratch("missing.pgm"), texts))
                Assert.Equal({MsgStrAdjustment(rm.getString("T_READ_ERR1"))}, texts)
            End Sub)
    End Sub

    <Fact>
    Public Sub SaveButton_SavesAsTheEditsWithinTheRanges()
        Run(Sub()
                Dim saved As String = Scratch("coldSaved.pgm")
                Editing(WriteCold(0), Sub(frm)
                                          ' The name field holds 16 bytes, so this name is saved
                                          ' cut to "EDITED-NAME-LONG".
                                          frm.Etxt_パターン名称.Text = "EDITED-NAME-LONGER"   ' the file holds 16 bytes of name
                                          frm.txt_備考.Text = "second"
                                          ' The typed 300 is held at once to the settings' upper
                                          ' limit of 200, before any save.
                                          frm.Ntxt_高温さらし温度.Text = "300"   ' above the settings' 200: held at 200
                                          ' 02:15 is stored as 8100 seconds (135 minutes times
                                          ' 60).
                                          frm.Ttxt_低温さらし時間.Text = "02:15"
                                          frm.Ntxt_サイクル数.Text = "5"
                                          frm.Ecmb_タイムシグナル1.SelectedItem = frm.Ecmb_タイムシグナル1.Items(3)  ' high exposure
                                          Assert.Equal("200", frm.Ntxt_高温さらし温度.Text)
                                          ' Choosing supplies the save-as path. The title then
                                          ' switches to the new file.
                                          Choosing({saved}, AddressOf frm.cmd_Save.PerformClick)
                                          Assert.EndsWith("coldSaved.pgm", frm.Text)
                                      End Sub)
                Dim u As UpgmFile = Read(saved)
                Assert.Equal("EDITED-NAME-LONG", Text.Encoding.ASCII.GetString(u.r.pgm_index.para.pgm_name).TrimEnd(ChrW(0)))
                Assert.Equal("second", Text.Encoding.ASCII.GetString(u.r.pgm_index.cmmt).TrimEnd(ChrW(0)))
                ' 200000 is 200 in thousandths and 5400 is the untouched high time. Only the bits
                ' under the &H707 mask of the first time signal word are compared.
                Assert.Equal({200000, 5400, 8100, 5, &H100}, {BE(u.r.pgm_step(0).para.sv(0)), BE(u.r.pgm_step(0).para.sv_time), BE(u.r.pgm_step(2).para.sv_time),
                                                            BE(u.r.pgm_index.para.cycle), BE(u.r.pgm_index.para.time_sig(0)) And &H707})
            End Sub)
    End Sub
    <Fact>
    Public Sub SaveAs_TimesWithSeconds_MoveTheScheduleToTSB()
        Run(Sub()
                ' A profile-only TSD program shows its times with seconds; seconds in the ambient exposure make it TSB.
                Dim saved As String = Scratch("coldTSB.pgm")
                ' 3 zones give an ambient time of 300 seconds to edit. The open's FrmInitCold is
                ' answered with profile only.
                Editing(WriteCold(1, zones:=3), Sub(frm)
                                                    ' A time with seconds cannot be shown as hours and
                                                    ' minutes, so it forces the TSB schedule on save.
                                                    frm.Ttxt_常温さらし時間.Text = "00:05:30"
                                                    Dim texts As List(Of String) = Answering(DialogResult.OK, Sub() Choosing({saved}, AddressOf frm.tsmFile_Save.PerformClick))
                                                    ' Two confirmations come, in this order: the
                                                    ' profile-only warning, then the change to TSB.
                                                    Assert.Equal({rm.getString("T_SET_PROFILE"), rm.getString("CHANGE_TSB")}, texts)
                                                End Sub, Sub(d)
                                                             d.rdb_プロファイルのみ.PerformClick()
                                                             d.cmd_Ok.PerformClick()
                                                         End Sub)
                Dim u As UpgmFile = Read(saved)
                ' Pattern type 3 is TSB, and the ambient time is 5 minutes 30 seconds, which is
                ' 330 seconds.
                Assert.Equal({3, 330}, {u.r.header.d_pattern_type, BE(u.r.pgm_step(1).para.sv_time)})
            End Sub)
    End Sub

    <Fact>
    Public Sub Edit_AmbientExposureSetsTheZones_AndStaysWhileASignalUsesIt()
        Run(Sub()
                Editing(WriteCold(0), Sub(frm)
                                          Dim amb As String = rm.getString("C_AMB_EXP")
                                          ' 2-zone: no ambient signal; an ambient time makes the program 3-zone, which offers it.
                                          Assert.DoesNotContain(amb, Items(frm.Ecmb_タイムシグナル1))
                                          ' Setting Text raises no focus events, so the Enter and
                                          ' Leave handlers are called directly, in the order focus
                                          ' would raise them around the edit.
                                          CallPrivate(frm, "Ttxt_常温さらし時間_Enter", frm.Ttxt_常温さらし時間, EventArgs.Empty)
                                          frm.Ttxt_常温さらし時間.Text = "00:05"
                                          CallPrivate(frm, "Ttxt_常温さらし時間_Leave", frm.Ttxt_常温さらし時間, EventArgs.Empty)
                                          ' Only after the ambient time is set does the signal
                                          ' list hold the ambient choice that SetSelectedItem
                                          ' picks.
                                          frm.Ecmb_タイムシグナル1.SetSelectedItem(amb)
                                          Assert.Equal(amb, frm.Ecmb_タイムシグナル1.Text)
                                          Assert.Equal(rm.getString("C_OFF_AMB"), frm.Ecmb_テストエリア制御.Text)
                                          ' While the signal uses the ambient exposure its time may not go back to zero.
                                          CallPrivate(frm, "Ttxt_常温さらし時間_Enter", frm.Ttxt_常温さらし時間, EventArgs.Empty)
                                          frm.Ttxt_常温さらし時間.Text = "00:00"
                                          CallPrivate(frm, "Ttxt_常温さらし時間_Leave", frm.Ttxt_常温さらし時間, EventArgs.Empty)
                                          ' The Leave handler puts back 00:05 because a time
                                          ' signal still uses the ambient exposure.
                                          Assert.Equal("00:05", frm.Ttxt_常温さらし時間.Text)
                                      End Sub)
            End Sub)
    End Sub

    <Fact>
    Public Sub Save_ProfileOnlyAsksFirst_ThenOverwrites()
        Run(Sub()
                Dim file As String = WriteCold(0, "profile.pgm")
                Editing(file, Sub(frm)
                                  frm.Etxt_パターン名称.Text = "PROFILE"
                                  ' The bytes taken here let the test prove that Cancel writes
                                  ' nothing at all.
                                  Dim before As Byte() = IO.File.ReadAllBytes(file)
                                  Assert.Equal({rm.getString("T_SET_PROFILE")}, Answering(DialogResult.Cancel, AddressOf frm.tsmFile_Update.PerformClick))
                                  Assert.Equal(before, IO.File.ReadAllBytes(file))
                                  ' Update saves to the open file without a save dialog. The
                                  ' profile-only warning is asked again each time, and OK lets the
                                  ' overwrite go ahead.
                                  Assert.Equal({rm.getString("T_SET_PROFILE")}, Answering(DialogResult.OK, AddressOf frm.tsmFile_Update.PerformClick))
                              End Sub, Sub(d)
                                           d.rdb_プロファイルのみ.PerformClick()
                                           d.cmd_Ok.PerformClick()
                                       End Sub)
                Dim u As UpgmFile = Read(file)
                Assert.Equal("PROFILE", Text.Encoding.ASCII.GetString(u.r.pgm_index.para.pgm_name).TrimEnd(ChrW(0)))
                ' A profile-only save stores d_type 1 in the header.
                Assert.Equal(1, u.r.header.d_type)
            End Sub)
    End Sub

    <Fact>
    Public Sub InitialSettings_ScheduleAndLimits_AppliedToTheEditorAndSaved()
        Run(Sub()
                Dim file As String = WriteCold(0, "settings.pgm")
                Editing(file, Sub(frm)
                                  ' TSA leaves the interruption panel disabled, and choosing TSD
                                  ' in the dialog enables it.
                                  Assert.False(frm.Pnl_試験中断.Enabled)
                                  Meeting(Of FrmInitCold)(Sub(d)
                                                              d.rdb_TSD.PerformClick()
                                                              d.Ntxt_高温さらし温度上限.Text = "100"
                                                              d.cmd_Ok.PerformClick()
                                                          End Sub, AddressOf frm.TSM_Edit_Chang.PerformClick)
                                  ' TSD: test interruption and the product temperature trigger; the high exposure held to the new limit.
                                  Assert.True(frm.Pnl_試験中断.Enabled AndAlso frm.grb_試料温度トリガー.Enabled)
                                  Assert.Contains(rm.getString("C_PRODUCT_TEMP_TRIGGER"), Items(frm.Ecmb_さらし制御))
                                  ' The high exposure of 120 is pulled down to the new upper limit
                                  ' of 100 as soon as the dialog's OK is applied.
                                  Assert.Equal("100", frm.Ntxt_高温さらし温度.Text)
                                  ' Cancel puts the dialog back as it was.
                                  Meeting(Of FrmInitCold)(Sub(d)
                                                              d.rdb_TSE.PerformClick()
                                                              d.cmd_Cancel.PerformClick()
                                                          End Sub, AddressOf frm.TSM_Edit_Chang.PerformClick)
                                  ' After the cancelled TSE choice, the trigger group stays
                                  ' enabled, so TSD is still in effect.
                                  Assert.True(frm.grb_試料温度トリガー.Enabled)
                                  ' Update saves to the same file, and the settings read back from
                                  ' it are checked below.
                                  frm.tsmFile_Update.PerformClick()
                              End Sub)
                Dim u As UpgmFile = Read(file)
                ' The limit is read plain and the step value through BE, both 100000. Pattern type
                ' 1 is TSD.
                Assert.Equal({1, 100000, 100000}, {u.r.header.d_pattern_type, u.r.header.base_sv_max(0, 0), BE(u.r.pgm_step(0).para.sv(0)) \ 1})
            End Sub)
    End Sub

    <Fact>
    Public Sub InitialSettings_Cancel_KeepsTheTsbSchedule()
        Run(Sub()
                Editing(WriteCold(3), Sub(frm)
                                          ' TSB keeps this group disabled, and cancelling a TSA
                                          ' choice must not change that.
                                          Assert.False(frm.grb_除霜.Enabled)
                                          Meeting(Of FrmInitCold)(Sub(d)
                                                                      d.rdb_TSA.PerformClick()
                                                                      d.cmd_Cancel.PerformClick()
                                                                  End Sub, AddressOf frm.TSM_Edit_Chang.PerformClick)
                                          Assert.False(frm.grb_除霜.Enabled)
                                          ' The dialog opened again still has TSB chosen.
                                          Dim tsb As Boolean = False
                                          Meeting(Of FrmInitCold)(Sub(d)
                                                                      tsb = d.rdb_TSB.Checked
                                                                      d.cmd_Cancel.PerformClick()
                                                                  End Sub, AddressOf frm.TSM_Edit_Chang.PerformClick)
                                          Assert.True(tsb)
                                      End Sub)
            End Sub)
    End Sub

    <Fact>
    Public Sub Print_DrawsThePage()
        Run(Sub()
                Editing(WriteCold(0), Sub(frm)
                                          ' No printer here (Mono's PrintDocument.Print wants one): the page the program's
                                          ' PrintPage handler draws goes to a bitmap of an A4 page at 100 dpi, as PrintDocument raises it.
                                          Dim page As New Drawing.Bitmap(827, 1169)
                                          Using g As Drawing.Graphics = Drawing.Graphics.FromImage(page)
                                              g.Clear(Drawing.Color.White)
                                              ' The margin rectangle leaves 25 pixels on every
                                              ' side of the 827 by 1169 page.
                                              Dim args As New Drawing.Printing.PrintPageEventArgs(g, New Drawing.Rectangle(25, 25, 777, 1119), New Drawing.Rectangle(0, 0, 827, 1169), Nothing)
                                              ' OnPrintPage is protected, so it is reached through
                                              ' CallPrivate. It raises the PrintPage event that
                                              ' the editor's drawing code handles.
                                              CallPrivate(frm.PrintDocument1, "OnPrintPage", args)
                                              ' The whole program must fit on one page.
                                              Assert.False(args.HasMorePages)
                                          End Using
                                          ' The page holds its lines of text, down to the options (below the middle of the page).
                                          Dim inked As Integer = 0, lowest As Integer = 0
                                          ' Every other row and column is sampled, a quarter of
                                          ' the pixels. A pixel counts as ink when its red channel
                                          ' is below 128.
                                          For y As Integer = 0 To page.Height - 1 Step 2
                                              For x As Integer = 0 To page.Width - 1 Step 2
                                                  ' Rows are scanned top to bottom, so lowest ends up
                                                  ' as the last sampled row with ink.
                                                  If page.GetPixel(x, y).R < 128 Then inked += 1 : lowest = y
                                              Next
                                          Next
                                          Assert.InRange(inked, 500, 100000)
                                          Assert.InRange(lowest, 500, 1169)
                                          ' When COLD_PAGE is set, the drawn page is saved to that
                                          ' path so it can be looked at.
                                          If Environment.GetEnvironmentVariable("COLD_PAGE") IsNot Nothing Then page.Save(Environment.GetEnvironmentVariable("COLD_PAGE"))
                                      End Sub)
            End Sub)
    End Sub

    <Fact>
    Public Sub Language_AsksFirst_AndTheRestartedEditorShowsIt()
        Run(Sub()
                ' The language in effect is noted so the test can choose the menu item that would
                ' change it.
                Dim lang As Long = g_PrgInit.PrgInit.lngLang
                Editing(WriteCold(0), Sub(frm)
                                          ' With lngLang 0 the English item is the change, and
                                          ' otherwise the Japanese one.
                                          Dim item As ToolStripMenuItem = If(lang = 0, frm.TSM_Language_E, frm.TSM_Language_J)
                                          ' Cancel on the confirmation leaves the language and the
                                          ' editor as they were.
                                          Assert.Equal({rm.getString("T_LANGUAGE_CHG")}, Answering(DialogResult.Cancel, AddressOf item.PerformClick))
                                          Assert.Equal(lang, CLng(g_PrgInit.PrgInit.lngLang))
                                          Assert.True(frm.Visible)
                                      End Sub)
                ' OK restarts the program, which reads the language before it opens the file: captions and choices follow it.
                g_PrgInit.PrgInit.lngLang = 1 : g_PrgInit.SetLanguage()
                Try
                    Editing(WriteCold(0), Sub(frm) Assert.Equal({"Program Editor - coldTSA.pgm", "Pattern name", "Basic conditions", "Manual"},
                                                                {frm.Text, frm.lab_パターン名称.Text, frm.grb_基本条件.Text, frm.Ecmb_予熱.Text}),
                            Sub(d)
                                Assert.Equal("Chamber type", d.grb_装置種別.Text)
                                d.cmd_Ok.PerformClick()
                            End Sub)
                Finally
                    ' The Finally puts the noted language back even when an assertion fails.
                    g_PrgInit.PrgInit.lngLang = lang : g_PrgInit.SetLanguage()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub Version_ShowsFrmVersion_AndExitCloses()
        Run(Sub()
                Editing(WriteCold(0), Sub(frm)
                                          Dim shown As Boolean = False
                                          ' The version dialog is closed as soon as it shows, and
                                          ' shown proves it appeared.
                                          Meeting(Of FrmVersion)(Sub(v)
                                                                     shown = True
                                                                     v.Close()
                                                                 End Sub, AddressOf frm.TSM_Help_Ver.PerformClick)
                                          Assert.True(shown)
                                          ' The exit check comes after Pump(100). Editing's
                                          ' Finally then disposes the form again, which a second
                                          ' Dispose call allows.
                                          frm.tsmFile_End.PerformClick()
                                          Pump(100)
                                          Assert.True(frm.IsDisposed)
                                      End Sub)
            End Sub)
    End Sub
End Class
