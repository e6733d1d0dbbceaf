Imports System.Reflection
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.Win32
Imports Xunit
Imports P_Editor
Imports P_Editor.Module1

''' <summary>The editor's start (registry gate, Startup, FrmStart) and the file navigator opening a program in its editor.</summary>
Public Class PEditorStartTests
    Private Const RegKey As String = "Software\FENBENOR\P-Editor"

    ''' <summary>Runs body and then puts back the settings (values and file) and leaves the navigator and editors closed.</summary>
    Private Shared Sub Keeping(ByVal body As Action)
        Dim ini As String = IO.Path.Combine(InitFolder(), "P-Editor.ini")
        Dim text As String = If(IO.File.Exists(ini), IO.File.ReadAllText(ini), Nothing)
        Dim settings As PRG_Init = g_PrgInit.PrgInit.Clone
        Try
            body()
        Finally
            g_PrgInit.PrgInit = settings
            If text Is Nothing Then IO.File.Delete(ini) Else IO.File.WriteAllText(ini, text)
            g_strOpenFile = Nothing
            With P_Editor.My.MyProject.Forms
                .frm_FileNavi.Hide()
                For Each f As Form In {.FrmEdit, .FrmEditCustom, .FrmEditTri}
                    f.Dispose()
                Next
            End With
            Registry.CurrentUser.DeleteSubKeyTree(RegKey, False)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the Startup handler with the given command line and returns the texts of the message boxes it shows.
    ''' START_UP_FAIL is followed by End, which would end the tests' process: that box is broken off by an
    ''' exception from its message loop instead of being answered, so End is not reached and Startup's own
    ''' Catch reports the exception (that second box is answered).
    ''' </summary>
    Private Shared Function Startup(ParamArray args As String()) As List(Of String)
        Dim app As P_Editor.My.MyApplication = P_Editor.My.MyProject.Application
        app.SplashScreen = New LogoForm
        GetType(ConsoleApplicationBase).GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(app, New ObjectModel.ReadOnlyCollection(Of String)(args))
        Dim texts As New List(Of String)
        Dim tick As EventHandler = Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                           If f.GetType().Name <> "MessageBoxForm" OrElse Not f.Visible Then Continue For
                                           Dim s As String = CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                                           If texts.Contains(s) Then Continue For
                                           texts.Add(s)
                                           If s = MsgStrAdjustment(rm.GetString("START_UP_FAIL")) Then Throw New OperationCanceledException("End")
                                           f.DialogResult = DialogResult.OK
                                       Next
                                   End Sub
        ' The timer whose tick throws stops there; the other one answers what follows.
        Dim timers As Timer() = {New Timer With {.Interval = 20}, New Timer With {.Interval = 20}}
        For Each t As Timer In timers
            AddHandler t.Tick, tick
            t.Start()
        Next
        Try
            CallPrivate(app, "MyApplication_Startup", app, New StartupEventArgs(app.CommandLineArgs))
        Finally
            For Each t As Timer In timers
                t.Dispose()
            Next
        End Try
        Return texts
    End Function

    ''' <summary>Starts as the program does, with PGEDIT = 1, from the program data a new process has.</summary>
    Private Shared Sub Started(ParamArray args As String())
        g_PgmData1 = New g_StruPgmData : g_PgmData2 = New g_StruPgmData : g_PgmData3 = New g_StruPgmData
        Registry.CurrentUser.CreateSubKey(RegKey).SetValue("PGEDIT", 1)
        Assert.Empty(Startup(args))
    End Sub

    <Theory>
    <InlineData(Nothing)>
    <InlineData(0)>
    <InlineData("1")>
    Public Sub Startup_WithoutPGEDIT1AsADword_ShowsStartUpFail(ByVal value As Object)
        Run(Sub()
                Keeping(Sub()
                            If value IsNot Nothing Then Registry.CurrentUser.CreateSubKey(RegKey).SetValue("PGEDIT", value)
                            Assert.Equal({MsgStrAdjustment(rm.GetString("START_UP_FAIL")), "End"}, Startup("P-man"))
                        End Sub)
            End Sub)
    End Sub

    <Fact>
    Public Sub Start_PassesTheGate_AndFrmStartOpensTheCommandLineFile_OrElseTheNavigator()
        Run(Sub()
                Keeping(Sub()
                            Dim file As String = WriteProgram(enmPGDATA_TYPE.ThermoHygro)
                            Dim data As String = IO.Path.Combine(g_AppPath, "DATA")
                            If IO.Directory.Exists(data) Then IO.Directory.Delete(data)
                            Started("P-man", file)
                            Assert.Equal(file, g_strOpenFile)
                            Assert.True(IO.Directory.Exists(data))

                            With P_Editor.My.MyProject.Forms
                                Using start As New FrmStart
                                    Meeting(Of FrmInit)(Sub(f) f.cmd_Cancel.PerformClick(), AddressOf start.Show)
                                    Assert.False(start.Visible)
                                    Assert.False(.frm_FileNavi.Visible)
                                    Assert.True(.FrmEdit.Visible)
                                    Assert.EndsWith(IO.Path.GetFileName(file), .FrmEdit.Text)
                                End Using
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
                            Assert.Equal({editor}, Shown())
                            Dim frm As Form = Application.OpenForms(editor)
                            Assert.EndsWith(IO.Path.GetFileName(file), frm.Text)
                            If TypeOf frm Is FrmEdit Then Assert.Equal(type, CType(frm, FrmEdit).PGDataType)
                        End Sub)
            End Sub)
    End Sub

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
                                Case "size" : bytes = bytes.Take(bytes.Length - 1).ToArray()
                                Case "version" : bytes(8) = 2
                                Case "kind" : bytes(12) = 0
                            End Select
                            IO.File.WriteAllBytes(file, bytes)
                            Started("P-man")
                            Dim navi As frm_FileNavi = P_Editor.My.MyProject.Forms.frm_FileNavi
                            navi.Show()
                            Assert.Equal({MsgStrAdjustment(rm.GetString(message))},
                                         Answering(DialogResult.OK, Sub() Choosing({file}, AddressOf navi.btn_OK.PerformClick)))
                            Assert.Equal({"frm_FileNavi"}, Shown())
                        End Sub)
            End Sub)
    End Sub
End Class
