Imports Microsoft.Win32
Imports Xunit
Imports P_Editor
Imports P_Editor.Module1

''' <summary>The Cold editor, FrmEditCold: its program file (UpgmFile), its settings dialog FrmInitCold and its jobs.</summary>
Public Class FrmEditColdTests

    Public Sub New()
        ' The editor starts only behind its registry gate (in the tests' scratch HOME).
        Registry.CurrentUser.CreateSubKey("Software\FENBENOR\P-Editor").SetValue("PGEDIT", 1, RegistryValueKind.DWord)
        ' UpgmFile reads its templates from INIT beside the editor's assembly (xunit runs a shadow copy of it).
        Dim init As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(UpgmFile).Assembly.Location), "INIT")
        IO.Directory.CreateDirectory(init)
        For Each t As String In IO.Directory.GetFiles(InitFolder(), "pgm_index_ini_*.bin")
            IO.File.Copy(t, IO.Path.Combine(init, IO.Path.GetFileName(t)), True)
        Next
    End Sub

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
        Dim u As New UpgmFile
        Dim tsx As String = {"TSA", "TSD", "TSE", "TSB"}(kind)
        Dim f As Integer = FreeFile()
        FileOpen(f, IO.Path.Combine(InitFolder(), "pgm_index_ini_" & tsx & ".bin"), OpenMode.Binary)
        FileGet(f, u.r.pgm_index)
        FileClose(f)
        With u.r.header
            .f_size = 3024 : .f_head_size = 1180 : .f_ver = 1 : .f_type = 16
            .d_chamber_type = enmPGDATA_TYPE.Cold : .d_pattern_type = kind : .d_chamber_type_d = zones - 2
            ReDim .base_sv_min(1, 7) : ReDim .base_sv_max(1, 7)
            .base_sv_min(0, 2) = 0 : .base_sv_max(0, 2) = 200000      ' preheat
            .base_sv_min(0, 0) = 60000 : .base_sv_max(0, 0) = 200000  ' high exposure
            .base_sv_min(1, 0) = -70000 : .base_sv_max(1, 0) = 0      ' low exposure
            .base_sv_min(0, 3) = -75000 : .base_sv_max(0, 3) = 0      ' precool
        End With
        ReDim u.r.pgm_step(7)
        For i As Integer = 0 To 7
            ReDim u.r.pgm_step(i).para.sv(7)
            u.r.pgm_step(i).para.sv(2) = BE(150000) : u.r.pgm_step(i).para.sv(3) = BE(-50000)
        Next
        u.r.pgm_step(0).para.sv(0) = BE(120000) : u.r.pgm_step(0).para.sv_time = BE(5400)
        u.r.pgm_step(1).para.sv_time = BE(If(zones = 3, 300, 0)) : u.r.pgm_step(3).para.sv_time = u.r.pgm_step(1).para.sv_time
        u.r.pgm_step(2).para.sv(0) = BE(-40000) : u.r.pgm_step(2).para.sv_time = BE(3600)
        u.r.pgm_index.para.cycle = BE(20)
        u.r.pgm_index.para.pgm_name = Text.Encoding.ASCII.GetBytes("COLD" & tsx)
        u.r.pgm_index.cmmt = Text.Encoding.ASCII.GetBytes("made by the tests")
        Dim file As String = Scratch(If(name, "cold" & tsx & ".pgm"))
        Assert.True(u.SaveFile(file))
        Return file
    End Function

    ''' <summary>Opens the file through the file navigator; the FrmInitCold that follows is answered by answer (OK when none is given).</summary>
    Private Shared Function OpenCold(ByVal file As String, Optional ByVal answer As Action(Of FrmInitCold) = Nothing) As FrmEditCold
        Dim frm As FrmEditCold = P_Editor.My.MyProject.Forms.FrmEditCold
        Dim answered As Boolean = False
        ' The file is read when the editor is first shown (its Shown event), which the message loop raises.
        Meeting(Of FrmInitCold)(Sub(d)
                                    answered = True
                                    If answer Is Nothing Then d.cmd_Ok.PerformClick() Else answer(d)
                                End Sub,
                                Sub()
                                    Assert.Equal(enmPGDATA_TYPE.Cold, P_Editor.My.MyProject.Forms.frm_FileNavi.fileOpen(Nothing, EventArgs.Empty, file))
                                    Dim until As Date = Now.AddSeconds(10)
                                    Do : Pump(50) : Loop Until answered OrElse frm.IsDisposed OrElse Now > until
                                End Sub)
        Return frm
    End Function

    <Fact>
    Public Sub Open_ShowsTheColdProgram()
        Run(Sub()
                Dim frm As FrmEditCold = Nothing
                Assert.Empty(Answering(DialogResult.OK, Sub() frm = OpenCold(WriteCold(0))))
                Try
                    Assert.True(frm.Visible)
                    Assert.Equal("COLDTSA", frm.Etxt_パターン名称.Text.TrimEnd(ChrW(0)))
                    Assert.Equal({"150", "120", "01:30", "00:00", "-40", "01:00", "20", "-50"},
                                 {frm.Ntxt_予熱温度.Text, frm.Ntxt_高温さらし温度.Text, frm.Ttxt_高温さらし時間.Text, frm.Ttxt_常温さらし時間.Text,
                                  frm.Ntxt_低温さらし温度.Text, frm.Ttxt_低温さらし時間.Text, frm.Ntxt_サイクル数.Text, frm.Ntxt_予冷温度.Text})
                Finally
                    frm.Dispose()
                End Try
            End Sub)
    End Sub
End Class
