' At startup the splash is hidden while settings are applied, and the language is set. Registry
' flags then enable or disable the Program and Log commands on FrmPatternManager, and an INIT
' folder is created if it is missing. A USB check enables or disables the Monitor and Function
' commands and picks the title key. Only after that is the splash shown for four seconds, and the
' main form is made topmost. Any exception is reported in a message box, and startup continues.
Imports Microsoft.Win32

Namespace My
Partial Class MyApplication

    Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup

        Try
            CType(Me.SplashScreen, LogoForm).SetVisible(False)
            g_PrgInit.SetLanguage()
            ' Each registry key is paired with a value name and an enmCMD, so one routine drives
            ' both the Program and Log command pairs.
            getRegistry("Software\FENBENOR\P-Editor", "PGEDIT", enmCMD.Program)
            getRegistry("Software\FENBENOR\P-Viewer", "LOGVIEW", enmCMD.Log)

            If Not System.IO.Directory.Exists(g_AppPath & "\INIT") Then
                System.IO.Directory.CreateDirectory(IO.Path.GetFullPath(g_AppPath & "\INIT"))
            End If

            ChkUsb()
            CType(Me.SplashScreen, LogoForm).SetVisible(True)
            ' This blocks the startup thread for four seconds while the splash is visible.
            Threading.Thread.Sleep(4000)
            CType(Me.SplashScreen, LogoForm).SetVisible(False)
            Forms.FrmPatternManager.TopMost = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
        End Try


    End Sub
    ''' <summary>
    ''' The flag counts only if the key opens, the value name exists, its kind is DWord and it
    ''' equals exactly 1. A missing key, a missing name, another kind or a value such as 2 all leave
    ''' value at 0 and disable the pair.
    ''' </summary>
    Private Sub getRegistry(ByVal regKeyName As String, ByVal strRegKey As String, ByVal cmdType As enmCMD)
        Try
            Dim myKey As RegistryKey
            Dim value As Integer = 0
            myKey = Registry.CurrentUser.OpenSubKey(regKeyName, False)
            If myKey Is Nothing Then
                value = 0
            Else
                'Read RegistryValue 
                Dim ary() As String = myKey.GetValueNames
                For i As Integer = 0 To ary.Length - 1
                    ' Matching the name first means GetValueKind is only asked about a value that
                    ' exists.
                    If ary(i) = strRegKey AndAlso myKey.GetValueKind(strRegKey) = RegistryValueKind.DWord Then
                        value = CInt(myKey.GetValue(strRegKey))
                        Exit For
                    End If
                Next
                myKey.Close()
            End If

            If value = 1 Then
                If cmdType = enmCMD.Program Then
                    Forms.FrmPatternManager.cmdPgm.Enabled = True
                    Forms.FrmPatternManager.tsmFile_Pgm.Enabled = True
                ElseIf cmdType = enmCMD.Log Then
                    Forms.FrmPatternManager.cmdLog.Enabled = True
                    Forms.FrmPatternManager.tsmFile_Log.Enabled = True
                End If
            Else
                If cmdType = enmCMD.Program Then
                    Forms.FrmPatternManager.cmdPgm.Enabled = False
                    Forms.FrmPatternManager.tsmFile_Pgm.Enabled = False
                ElseIf cmdType = enmCMD.Log Then
                    Forms.FrmPatternManager.cmdLog.Enabled = False
                    Forms.FrmPatternManager.tsmFile_Log.Enabled = False
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
        End Try
    End Sub
    ''' <summary>
    ''' A positive CheckCode from USB_Read selects the "TITLE" key and unlocks Monitor and Function.
    ''' Otherwise they stay disabled, the language menu is shown, and the "TITLE_L" key is used.
    ''' </summary>
    Private Sub ChkUsb()

        Dim cls As New USB_Read
        If cls.CheckCode > 0 Then
            Forms.FrmPatternManager.cmdMonitor.Enabled = True
            Forms.FrmPatternManager.cmdFunction.Enabled = True
            Forms.FrmPatternManager.tsmFile_Monitor.Enabled = True
            Forms.FrmPatternManager.tsmTool_Func.Enabled = True
            Forms.FrmPatternManager.tsmLanguage.Visible = False
            g_Title = "TITLE"

            ' Language index 0 is forced and saved in all three init objects, so the editor and
            ' viewer settings match the main program.
            g_PrgInit.PrgInit.lngLang = 0
            g_PrgInit.SaveInit_LanguageInf("")
            
            g_PrgInitEditor.PrgInit.lngLang = 0
            g_PrgInitEditor.SaveInit_LanguageInf("")
            
            g_PrgInitViewer.PrgInit.lngLang = 0
            g_PrgInitViewer.SaveInit_LanguageInf("")

            ' This reapplies the language, because the earlier SetLanguage call in Startup ran
            ' before the reset.
            g_PrgInit.SetLanguage()
        Else
            Forms.FrmPatternManager.cmdMonitor.Enabled = False
            Forms.FrmPatternManager.cmdFunction.Enabled = False
            Forms.FrmPatternManager.tsmFile_Monitor.Enabled = False
            Forms.FrmPatternManager.tsmTool_Func.Enabled = False
            Forms.FrmPatternManager.tsmLanguage.Visible = True
            g_Title = "TITLE_L"
        End If
        ' The title key chosen above is resolved through rm.
        Forms.FrmPatternManager.Text = rm.getString(g_Title)
    End Sub
End Class
End Namespace
