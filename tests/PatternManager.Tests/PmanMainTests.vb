Imports Microsoft.Win32
Imports Xunit
Imports PmanMain

''' <summary>The launcher, PmanMain: its window, settings and jobs.</summary>
Public Class PmanMainTests

    Private Shared Function IniPath(ByVal name As String) As String
        ' InitFolder also creates the INIT folder, so the path is always writable.
        Return IO.Path.Combine(InitFolder(), name & ".ini")
    End Function

    ''' <summary>Starts the language as the program does: settings file, then the resource set.</summary>
    Private Shared Sub StartWithLanguage(ByVal lang As Integer)
        ' The file is replaced and holds only the LanguageInf section, so every other setting
        ' falls back to its default.
        IO.File.WriteAllText(IniPath("PmanMain"), "[LanguageInf]" & vbLf & "Language=" & lang & vbLf)
        MdlConst.g_PrgInit = New InitFile(IniPath("PmanMain"))
        ' SetLanguage runs only after g_PrgInit is loaded, so it sees the language just written.
        MdlConst.g_PrgInit.SetLanguage()
        MdlConst.g_Title = "TITLE_L"
    End Sub

    ''' <summary>The launcher's window as the program shows it (the default instance, which Startup and the handlers use).</summary>
    Private Shared Function Launcher() As FrmPatternManager
        ' This is the default instance, shared with the program's own code; after Dispose the next
        ' access gives a new form.
        Dim frm As FrmPatternManager = PmanMain.My.MyProject.Forms.FrmPatternManager
        frm.Show()
        Return frm
    End Function

    ''' <summary>Sets the value (Nothing: no key) and reads it as Startup does.</summary>
    Private Shared Sub SetRegistry(ByVal key As String, ByVal name As String, ByVal value As Object, ByVal cmd As enmCMD)
        ' With False, DeleteSubKeyTree does not throw when the key is absent, so a Nothing value
        ' leaves no key at all.
        Registry.CurrentUser.DeleteSubKeyTree(key, False)
        If value IsNot Nothing Then SetRegistryValue(key, name, value)
        ' CallPrivate finds the method by name through reflection, so renaming getRegistry breaks
        ' this only at run time.
        CallPrivate(PmanMain.My.MyProject.Application, "getRegistry", key, name, cmd)
    End Sub

    ''' <summary>The running copies of a program started from the tests' folder, with their arguments.</summary>
    Private Shared Function Started(ByVal name As String) As Dictionary(Of Process, String)
        Dim found As New Dictionary(Of Process, String)
        For Each p As Process In MdlConst.GetProcessesByName(name)
            ' /proc/<pid>/cmdline holds NUL-separated arguments ending in a NUL, which TrimEnd
            ' drops so that Split yields no empty last item; args(0) is the host and args(1) the
            ' program path.
            Dim args As String() = IO.File.ReadAllText("/proc/" & p.Id & "/cmdline").TrimEnd(ChrW(0)).Split(ChrW(0))
            ' Only copies whose path starts in the startup folder count; Skip(2) keeps the
            ' program's own arguments, so "host, …/P-Editor.exe, P-man" gives "P-man".
            If args.Length > 1 AndAlso args(1).StartsWith(Application.StartupPath) Then found.Add(p, String.Join(" ", args.Skip(2)))
        Next
        Return found
    End Function

    ''' <summary>
    ''' Clicks with name.exe beside the tests (the program built there, or else the stand-in copied under that
    ''' name) and returns the arguments the started copy got.
    ''' With poll, the launcher keeps polling while the copy runs and stops when it has ended.
    ''' </summary>
    Private Shared Function Launch(ByVal click As Action, ByVal name As String, Optional ByVal poll As Timer = Nothing) As String
        Dim exe As String = IO.Path.Combine(Application.StartupPath, name & ".exe")
        ' stop_ kills every matching copy, so one left over from a failed run is removed too.
        Dim stop_ As Action = Sub() Started(name).Keys.ToList().ForEach(Sub(p) p.Kill())
        Dim copied As Boolean = Not IO.File.Exists(exe)
        ' With no executable of that name present, the P-Viewer build is copied under it so that
        ' something starts; the Finally block deletes it again.
        If copied Then IO.File.Copy(IO.Path.Combine(Application.StartupPath, "../../../../../bin/P-Viewer.exe"), exe, True)
        Try
            ' The click must show no message box; Answering would close any with OK and return its
            ' text.
            Assert.Empty(Answering(DialogResult.OK, click))
            Pump(1500)
            ' Single throws unless exactly one matching copy is running after the 1.5 s pump.
            Dim args As String = Started(name).Values.Single()
            If poll IsNot Nothing Then
                ' The timer runs while the child runs; after the kill and another pump it must be
                ' off, showing the launcher noticed the exit.
                Assert.True(poll.Enabled)
                stop_()
                Pump(1500)
                Assert.False(poll.Enabled)
            End If
            Return args
        Finally
            ' Killing again here covers assertion failures above, which would otherwise leave the
            ' child running.
            stop_()
            If copied Then IO.File.Delete(exe)
        End Try
    End Function

    <Fact>
    Public Sub Window_ShowsJapaneseCaptions_AndEnglishWithLanguage1()
        Run(Sub()
                For Each c In {New With {.Lang = 0, .Pgm = "エディタ", .Menu = "ファイル(&F)"}, New With {.Lang = 1, .Pgm = "Editor", .Menu = "File(&F)"}}
                    StartWithLanguage(c.Lang)
                    Using frm As New FrmPatternManager()
                        frm.Show()
                        Assert.Equal(c.Pgm, frm.cmdPgm.Text)
                        Assert.Equal(c.Menu, frm.tsmFile.Text)
                        ' The Japanese menu item is disabled only while Japanese, language 0, is
                        ' active.
                        Assert.Equal(c.Lang = 0, Not frm.tsmLanguage_J.Enabled)
                    End Using
                Next
                ' Language 0 is restored so later tests start with Japanese captions.
                StartWithLanguage(0)
            End Sub)
    End Sub

    ''' <summary>
    ''' No UI is touched, so this test runs outside Run.
    ''' </summary>
    <Fact>
    Public Sub InitFile_ReadsAndWritesTheLanguage_FallingBackTo0()
        Dim path As String = IniPath("Rule")
        ' No file, the non-numeric text "x", and "1" give 0, 0 and 1.
        For Each c In {New With {.Text = CStr(Nothing), .Lang = 0L}, New With {.Text = "x", .Lang = 0L}, New With {.Text = "1", .Lang = 1L}}
            IO.File.Delete(path)
            If c.Text IsNot Nothing Then IO.File.WriteAllText(path, "[LanguageInf]" & vbLf & "Language=" & c.Text & vbLf)
            Assert.Equal(c.Lang, New InitFile(path).PrgInit.lngLang)
        Next
        Dim init As New InitFile(path)
        init.PrgInit.lngLang = 0
        ' Saving 0 through a path-backed InitFile succeeds and reads back.
        Assert.True(init.SaveInit_LanguageInf(""))
        Assert.Equal(0L, New InitFile(path).PrgInit.lngLang)
        ' An InitFile made without a path cannot save, so the call returns False.
        Assert.False(New InitFile().SaveInit_LanguageInf(""))
        IO.File.Delete(path)
    End Sub

    <Fact>
    Public Sub Registry_OnlyDword1Enables()
        Run(Sub()
                Dim frm As FrmPatternManager = Launcher()
                Try
                    ' An Integer is written as a DWORD, so only DWORD 1 enables; the string "1",
                    ' DWORD 0 and no value all disable.
                    For Each c In {New With {.Value = CObj(1), .Enabled = True}, New With {.Value = CObj("1"), .Enabled = False},
                                   New With {.Value = CObj(0), .Enabled = False}, New With {.Value = CObj(Nothing), .Enabled = False}}
                        SetRegistry("Software\FENBENOR\P-Editor", "PGEDIT", c.Value, enmCMD.Program)
                        Assert.Equal(c.Enabled, frm.cmdPgm.Enabled)
                        Assert.Equal(c.Enabled, frm.tsmFile_Pgm.Enabled)
                    Next
                Finally
                    ' Disposing makes the next Launcher call build a new default instance.
                    frm.Dispose()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub Editor_StartsWithPman_AndTheLauncherWaitsUntilItEnds()
        Run(Sub()
                StartWithLanguage(0)
                Dim frm As FrmPatternManager = Launcher()
                Try
                    SetRegistry("Software\FENBENOR\P-Editor", "PGEDIT", 1, enmCMD.Program)
                    ' The button and the menu item both start P-Editor with the single argument
                    ' P-man and share showTimer_P.
                    Assert.Equal("P-man", Launch(AddressOf frm.cmdPgm.PerformClick, "P-Editor", frm.showTimer_P))
                    Assert.Equal("P-man", Launch(AddressOf frm.tsmFile_Pgm.PerformClick, "P-Editor", frm.showTimer_P))
                Finally
                    frm.Dispose()
                    ' This removes the parent key left by SetRegistry, which holds both program
                    ' keys.
                    Registry.CurrentUser.DeleteSubKeyTree("Software\FENBENOR", False)
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub LogViewer_StartsWithPman_AndTheLauncherWaitsUntilItEnds()
        Run(Sub()
                StartWithLanguage(0)
                Dim frm As FrmPatternManager = Launcher()
                Try
                    SetRegistry("Software\FENBENOR\P-Viewer", "LOGVIEW", 1, enmCMD.Log)
                    Assert.Equal("P-man", Launch(AddressOf frm.cmdLog.PerformClick, "P-Viewer", frm.showTimer_L))
                Finally
                    frm.Dispose()
                    Registry.CurrentUser.DeleteSubKeyTree("Software\FENBENOR", False)
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub MonitorAndFunction_StartPmanWithChamberAndTarget()
        Run(Sub()
                StartWithLanguage(0)
                Dim frm As FrmPatternManager = Launcher()
                Try
                    ' Unlocked as ChkUsb does with a key (chamber 0 here), so that the handlers run.
                    frm.cmdMonitor.Enabled = True
                    frm.tsmTool_Func.Enabled = True
                    ' The arguments are the chamber number, the mode (Monitor or Setting) and
                    ' P-man.
                    Assert.Equal("0 Monitor P-man", Launch(AddressOf frm.cmdMonitor.PerformClick, "Pman"))
                    Assert.Equal("0 Setting P-man", Launch(AddressOf frm.tsmTool_Func.PerformClick, "Pman"))
                Finally
                    frm.Dispose()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub Convert_ShowsItsErrorWithoutBinJson_AndStartsItWithTheLanguage()
        Run(Sub()
                StartWithLanguage(1)
                Dim frm As FrmPatternManager = Launcher()
                Dim exe As String = IO.Path.Combine(Application.StartupPath, "binJson.exe")
                Try
                    ' With binJson.exe moved away, the click shows the error box in English
                    ' because language 1 is active.
                    IO.File.Move(exe, exe & ".away")
                    Assert.Equal({"The file converter (binJson.exe) was not found and cannot be started."},
                                 Answering(DialogResult.OK, AddressOf frm.tsmTool_Convert.PerformClick))
                    IO.File.Move(exe & ".away", exe)
                    ' A failed start leaves showTimer_PM off.
                    Assert.False(frm.showTimer_PM.Enabled)
                    ' The converter gets the current language number, here 1, as its only
                    ' argument.
                    Assert.Equal("1", Launch(AddressOf frm.tsmTool_Convert.PerformClick, "binJson", frm.showTimer_PM))
                Finally
                    ' This puts the file back if a failure came before it was moved back.
                    If IO.File.Exists(exe & ".away") Then IO.File.Move(exe & ".away", exe)
                    frm.Dispose()
                    StartWithLanguage(0)
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub Language_AsksThenWritesAllThreeSettings_AndSwitchesCaptions()
        Run(Sub()
                StartWithLanguage(0)
                Dim frm As FrmPatternManager = Launcher()
                Dim ini As Func(Of String, String) = Function(n) IO.File.ReadAllText(IniPath(n)).Trim()
                ' Switching writes the P-Editor and P-Viewer settings too, so their texts (Nothing
                ' when absent) are kept for restoring afterwards.
                Dim kept = {"P-Editor", "P-Viewer"}.ToDictionary(Function(n) n, Function(n) If(IO.File.Exists(IniPath(n)), ini(n), Nothing))
                Try
                    ' Cancelling the prompt leaves the captions unchanged.
                    Answering(DialogResult.Cancel, AddressOf frm.tsmLanguage_E.PerformClick)
                    Assert.Equal("エディタ", frm.cmdPgm.Text)
                    For Each c In {New With {.Item = frm.tsmLanguage_E, .Lang = 1, .Pgm = "Editor", .Title = "Pattern Manager Main (no licence)"},
                                   New With {.Item = frm.tsmLanguage_J, .Lang = 0, .Pgm = "エディタ", .Title = "パターンマネージャーメイン（ライセンス未認証）"}}
                        ' The prompt is in the language being left: switching to English asks in
                        ' Japanese.
                        Assert.Equal({If(c.Lang = 1, "表示言語を切り替えます。よろしいですか？", "The display language will be changed. Continue?")},
                                     Answering(DialogResult.OK, AddressOf c.Item.PerformClick))
                        For Each name In {"PmanMain", "P-Editor", "P-Viewer"}
                            ' All three settings files must hold the new language.
                            Assert.Equal(CLng(c.Lang), New InitFile(IniPath(name)).PrgInit.lngLang)
                        Next
                        Assert.Equal(c.Pgm, frm.cmdPgm.Text)
                        Assert.Equal(c.Title, frm.Text)
                        ' The item for the active language is disabled.
                        Assert.False(c.Item.Enabled)
                    Next
                Finally
                    frm.Dispose()
                    For Each k In kept
                        ' A file absent before the test is deleted; otherwise its earlier text is
                        ' rewritten.
                        If k.Value Is Nothing Then IO.File.Delete(IniPath(k.Key)) Else IO.File.WriteAllText(IniPath(k.Key), k.Value)
                    Next
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub Version_ShowsTitleTextsAndVersion()
        Run(Sub()
                StartWithLanguage(0)
                Dim frm As FrmPatternManager = Launcher()
                Dim texts As String() = Nothing
                Try
                    ' Meeting reads the version window once it shows and closes it with Button1;
                    ' without that close the menu click would not return.
                    Meeting(Of FrmVersion)(Sub(v)
                                               ' Only the first three characters of Label4 are
                                               ' compared.
                                               texts = {v.Text, v.Label1.Text, v.Label2.Text, v.Label3.Text, v.Label4.Text.Substring(0, 3)}
                                               v.Button1.PerformClick()
                                           End Sub, AddressOf frm.tsmHelp_Ver.PerformClick)
                    Assert.Equal({"バージョン情報", "パターンマネージャーメイン（ライセンス未認証）", "Version 1.0.0.0", "Copyright (C) FENBENOR", "警告："}, texts)
                Finally
                    frm.Dispose()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub Exit_ClosesTheLauncher()
        Run(Sub()
                StartWithLanguage(0)
                Dim frm As FrmPatternManager = Launcher()
                frm.tsmFile_End.PerformClick()
                ' The pump lets the close finish before IsDisposed is checked.
                Pump(100)
                Assert.True(frm.IsDisposed)
            End Sub)
    End Sub

    <Fact>
    Public Sub Licence_WithoutKey_StaysLockedWithoutABox()
        Run(Sub()
                StartWithLanguage(0)
                ' With no key present, CheckCode returns -1.
                Assert.Equal(-1, New USB_Read().CheckCode())
                ' ChkUsb runs before the window is shown, as at startup.
                CallPrivate(PmanMain.My.MyProject.Application, "ChkUsb")
                Dim frm As FrmPatternManager = Launcher()
                Try
                    ' The title is cleared so the final check proves it was written again during
                    ' the pump.
                    frm.Text = ""
                    ' With no key, 500 ms of messages and timers open no message box.
                    Assert.Empty(Answering(DialogResult.OK, Sub() Pump(500)))
                    Assert.False(frm.cmdMonitor.Enabled OrElse frm.cmdFunction.Enabled OrElse frm.tsmFile_Monitor.Enabled OrElse frm.tsmTool_Func.Enabled)
                    Assert.True(frm.tsmLanguage.Visible)
                    ' usbTimer stays enabled while no key is found.
                    Assert.True(frm.usbTimer.Enabled)
                    Assert.Equal("パターンマネージャーメイン（ライセンス未認証）", frm.Text)
                Finally
                    frm.Dispose()
                End Try
            End Sub)
    End Sub
End Class
