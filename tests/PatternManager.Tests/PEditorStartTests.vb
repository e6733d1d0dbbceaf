Imports System.Reflection
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.Win32
Imports Xunit
Imports P_Editor
Imports P_Editor.Module1

''' <summary>The editor's start (registry gate, Startup, FrmStart) and the file navigator opening a program in its editor.</summary>
Public Class PEditorStartTests
    ''' <summary>
    ''' The key the registry gate reads; Keeping deletes it after each test.
    ''' </summary>
    Private Const RegKey As String = "Software\FENBENOR\P-Editor"

    ''' <summary>Runs body and then puts back the settings (values and file) and leaves the navigator and editors closed.</summary>
    Private Shared Sub Keeping(ByVal body As Action)
        Dim ini As String = IO.Path.Combine(InitFolder(), "P-Editor.ini")
        ' Kept as text, or Nothing when there is no file, so Finally can tell restoring from
        ' deleting.
        Dim text As String = If(IO.File.Exists(ini), IO.File.ReadAllText(ini), Nothing)
        ' A clone, so changes body makes through g_PrgInit.PrgInit do not reach the saved copy.
        Dim settings As PRG_Init = g_PrgInit.PrgInit.Clone
        Try
            body()
        Finally
            g_PrgInit.PrgInit = settings
            If text Is Nothing Then IO.File.Delete(ini) Else IO.File.WriteAllText(ini, text)
            ' Cleared, so a later start sees no file to open.
            g_strOpenFile = Nothing
            With P_Editor.My.MyProject.Forms
                .frm_FileNavi.Hide()
                ' My.Forms creates a disposed default form anew on its next use, so no test meets
                ' an editor another test left behind.
                For Each f As Form In {.FrmEdit, .FrmEditCustom, .FrmEditTri}
                    f.Dispose()
                Next
            End With
            ' False: no exception when the key is already gone.
            Registry.CurrentUser.DeleteSubKeyTree(RegKey, False)
        End Try
    End Sub

    ''' <summary>Runs the Startup handler as the program starts (PGEDIT = 1, the given command line, the program data of a new process).</summary>
    Private Shared Sub Started(ParamArray args As String())
        ' All three program data slots start empty, as in a new process.
        g_PgmData1 = New g_StruPgmData : g_PgmData2 = New g_StruPgmData : g_PgmData3 = New g_StruPgmData
        SetRegistryValue(RegKey, "PGEDIT", 1)
        Dim app As P_Editor.My.MyApplication = P_Editor.My.MyProject.Application
        app.SplashScreen = New LogoForm
        ' CommandLineArgs is read-only, so the internal list behind it is replaced by reflection
        ' and the handler reads args.
        GetType(ConsoleApplicationBase).GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(app, New ObjectModel.ReadOnlyCollection(Of String)(args))
        ' The private Startup handler is called by reflection with those arguments, and no message
        ' may appear.
        Assert.Empty(Answering(DialogResult.OK, Sub() CallPrivate(app, "MyApplication_Startup", app, New StartupEventArgs(app.CommandLineArgs))))
    End Sub

    ''' <summary>
    ''' Without PGEDIT = 1 as a DWORD, Startup shows START_UP_FAIL and then ends the process (End), so here the program
    ''' runs as its own process, as a user starts it (with Language=1); Mono's trace of MessageBox.Show tells what it
    ''' shows, and the process is ended after that (or after a minute if nothing shows).
    ''' </summary>
    <Theory>
    <InlineData(Nothing)>
    <InlineData(0)>
    <InlineData("1")>
    Public Sub Start_WithoutPGEDIT1AsADword_ShowsStartUpFail(ByVal value As Object)
        Run(Sub()
                Keeping(Sub()
                            IO.File.WriteAllText(IO.Path.Combine(InitFolder(), "P-Editor.ini"), "[LanguageInf]" & vbLf & "Language=1" & vbLf)
                            ' Nothing leaves the value absent; 0 gives a wrong value and the
                            ' string "1" a wrong kind.
                            If value IsNot Nothing Then SetRegistryValue(RegKey, "PGEDIT", value)
                            Dim psi As New ProcessStartInfo("mono", """" & IO.Path.Combine(Application.StartupPath, "P-Editor.exe") & """") With {
                                .UseShellExecute = False, .RedirectStandardOutput = True}
                            ' The trace option makes the runtime print each MessageBox.Show call
                            ' with its arguments to standard output, which is redirected here.
                            psi.EnvironmentVariables("MONO_ENV_OPTIONS") = "--trace=M:System.Windows.Forms.MessageBox:Show"
                            Dim shown As String
                            Using p As Process = Process.Start(psi)
                                ' Read on another thread and waited for, not guarded by a timer: no timer is left for the runner's unload.
                                Dim reading As Task(Of String) = Task.Run(Function()
                                                                              Dim line As String
                                                                              Do
                                                                                  line = p.StandardOutput.ReadLine()
                                                                              Loop Until line Is Nothing OrElse line.Contains("ENTER:")
                                                                              Return line
                                                                          End Function)
                                ' Waits at most 60000 ms, one minute.
                                reading.Wait(60000)
                                ' Killing closes the process's output, so ReadLine returns Nothing
                                ' and Result below cannot wait any longer.
                                If Not p.HasExited Then p.Kill()
                                ' Nothing when no message was shown, and the Contains checks then
                                ' fail.
                                shown = reading.Result
                            End Using
                            Dim en As New Resources.ResourceManager("P_Editor.P-Editor_en", GetType(FrmStart).Assembly)
                            ' In the traced line each argument follows a colon: the message must
                            ' be followed by the next string argument, and the caption must appear
                            ' as its own argument.
                            Assert.Contains(":" & MsgStrAdjustment(en.GetString("START_UP_FAIL")) & "], [STRING:", shown)
                            Assert.Contains(":" & en.GetString("TAITL") & "], ", shown)
                        End Sub)
            End Sub)
    End Sub

    <Fact>
    Public Sub Start_PassesTheGate_AndFrmStartOpensTheCommandLineFile_OrElseTheNavigator()
        Run(Sub()
                Keeping(Sub()
                            Dim file As String = WriteProgram(enmPGDATA_TYPE.ThermoHygro)
                            Dim data As String = IO.Path.Combine(g_AppPath, "DATA")
                            ' Directory.Delete without recursion removes only an empty folder;
                            ' with it gone, the check below shows Startup creates it.
                            If IO.Directory.Exists(data) Then IO.Directory.Delete(data)
                            ' "P-man" comes first and the program file second; Startup keeps the
                            ' file as the one to open.
                            Started("P-man", file)
                            Assert.Equal(file, g_strOpenFile)
                            Assert.True(IO.Directory.Exists(data))

                            With P_Editor.My.MyProject.Forms
                                Using start As New FrmStart
                                    ' With a file to open, showing FrmStart goes, after FrmInit is
                                    ' cancelled, to that program's editor and hides itself.
                                    Meeting(Of FrmInit)(Sub(f) f.cmd_Cancel.PerformClick(), AddressOf start.Show)
                                    Assert.False(start.Visible)
                                    Assert.False(.frm_FileNavi.Visible)
                                    Assert.True(.FrmEdit.Visible)
                                    Assert.EndsWith(IO.Path.GetFileName(file), .FrmEdit.Text)
                                End Using
                                ' Cleared, so the next FrmStart has no file and shows the
                                ' navigator.
                                g_strOpenFile = Nothing
                                Using start As New FrmStart
                                    start.Show()
                                    Assert.True(.frm_FileNavi.Visible)
                                End Using
                            End With
                        End Sub)
            End Sub)
    End Sub

    ''' <summary>The P-Editor forms on screen.</summary>
    Private Shared Function Shown() As String()
        ' Only visible forms from the editor's assembly count, so runner windows are left out;
        ' they are compared by Name.
        Return Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible AndAlso f.GetType().Assembly Is GetType(FrmEdit).Assembly) _
            .Select(Function(f) f.Name).ToArray()
    End Function

    <Theory>
    <InlineData(enmPGDATA_TYPE.ThermoHygro, "FrmEdit")>
    <InlineData(enmPGDATA_TYPE.Oven, "FrmEdit")>
    <InlineData(enmPGDATA_TYPE.Custom, "FrmEditCustom")>
    <InlineData(enmPGDATA_TYPE.Tri, "FrmEditTri")>
    <InlineData(enmPGDATA_TYPE.Mta, "FrmEdit")>
    Public Sub Navigator_OpensAProgramInTheEditorOfItsType(ByVal type As enmPGDATA_TYPE, ByVal editor As String)
        Run(Sub()
                Keeping(Sub()
                            ' A new user's settings, as the editor that saves the program has them.
                            g_PrgInit.PrgInit = New PRG_Init(New String() {})
                            Dim file As String = WriteProgram(type)
                            Dim navi As frm_FileNavi = P_Editor.My.MyProject.Forms.frm_FileNavi
                            navi.Show()
                            Assert.Empty(Answering(DialogResult.OK,
                                Sub() Choosing({file}, Sub() Meeting(Of FrmInit)(Sub(f) f.cmd_Cancel.PerformClick(), AddressOf navi.btn_OK.PerformClick))))
                            ' Exactly one form is shown, the editor of the program's type.
                            Assert.Equal({editor}, Shown())
                            Dim frm As Form = Application.OpenForms(editor)
                            Assert.EndsWith(IO.Path.GetFileName(file), frm.Text)
                            ' FrmEdit serves several types, so which one it opened is checked too.
                            If TypeOf frm Is FrmEdit Then Assert.Equal(type, CType(frm, FrmEdit).PGDataType)
                        End Sub)
            End Sub)
    End Sub

    ''' <summary>A wrong file chosen first after the start: one read-error message, and the navigator again.</summary>
    <Theory>
    <InlineData("size", "T_READ_ERR1")>
    <InlineData("version", "T_READ_ERR2")>
    <InlineData("kind", "T_READ_ERR1")>
    Public Sub Navigator_WrongFile_GivesOneReadErrorAndOpensNothing(ByVal wrong As String, ByVal message As String)
        Run(Sub()
                Keeping(Sub()
                            Dim file As String = WriteProgram(enmPGDATA_TYPE.ThermoHygro)
                            Dim bytes As Byte() = IO.File.ReadAllBytes(file)
                            Select Case wrong
                                ' Each case spoils the file one way: here the last byte is cut
                                ' off.
                                Case "size" : bytes = bytes.Take(bytes.Length - 1).ToArray()
                                Case "version" : bytes(8) = 2
                                Case "kind" : bytes(12) = 0
                            End Select
                            IO.File.WriteAllBytes(file, bytes)
                            ' Started with no file, so the navigator is where the file is chosen.
                            Started("P-man")
                            Dim navi As frm_FileNavi = P_Editor.My.MyProject.Forms.frm_FileNavi
                            navi.Show()
                            ' Exactly one message, the read error named for the case.
                            Assert.Equal({MsgStrAdjustment(rm.GetString(message))},
                                         Answering(DialogResult.OK, Sub() Choosing({file}, AddressOf navi.btn_OK.PerformClick)))
                            ' Only the navigator is left on screen.
                            Assert.Equal({"frm_FileNavi"}, Shown())
                        End Sub)
            End Sub)
    End Sub
End Class
