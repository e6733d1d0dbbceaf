' Startup checks whether the program may run and prepares the main editor. It hides the logo
' splash, reads the command-line arguments, and applies the language setting. It then reads a
' DWORD from a per-user registry key. Only a value of 1 lets startup continue: it optionally shows
' the logo, creates the DATA and INIT folders, creates the shared global objects, and activates
' FrmEdit. Any other value shows a refusal message and ends the process.
Imports System.IO

Namespace My
    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            '
            ' アプリケーションの初期設定を行う
            '
            Try
                ' If the splash screen is not a LogoForm, CType throws and the outer Catch reports
                ' it. If there is no splash screen, SetVisible fails on Nothing.
                Dim ls As LogoForm = CType(My.Application.SplashScreen, LogoForm)
                ls.SetVisible(False)
                ' This stays True unless the marker argument is present. While it is True, the
                ' logo is shown for four seconds once the check passes.
                Dim b_SplashOff As Boolean = True

                'コマンドライン引数から起動
                For Each arg As String In My.Application.CommandLineArgs
                    ' Any other argument that Dir resolves to an existing file becomes
                    ' g_strOpenFile. If several qualify, the last one wins.
                    If arg = "P-man" Then
                        'P-man起動の場合には、スプラッシュ処理を行わない
                        b_SplashOff = False
                    ElseIf Dir(arg) <> "" Then
                        'P-manで設定された、選択ファイルを取得するコマンドライン
                        g_strOpenFile = arg
                    End If
                Next

                'レジストリ読み込み
                g_PrgInit.SetLanguage()

                '起動許可チェック
                Dim g_RegPath As String = "Software\FENBENOR\" & asm.GetName.Name.ToString
                ' Failures from here on are reported, but they do not end the process.
                Try
                    Dim chkkey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(g_RegPath, False)
                    Dim startVal As Integer = 0
                    ' A missing key leaves startVal at 0, so startup is refused.
                    If chkkey Is Nothing = True Then
                        startVal = 0
                    Else
                        Dim Values As String() = chkkey.GetValueNames

                        ' The loop looks for the value name before calling GetValueKind, so a
                        ' missing value is never queried. A value of any kind other than DWord
                        ' leaves startVal at 0.
                        For Each Value As String In Values
                            If Value = "PGEDIT" Then
                                If chkkey.GetValueKind("PGEDIT") = Microsoft.Win32.RegistryValueKind.DWord Then
                                    startVal = CType(chkkey.GetValue("PGEDIT"), Integer)
                                    Exit For
                                End If
                            End If
                        Next
                        chkkey.Close()
                    End If

                    ' Only exactly 1 allows startup. For example, 0 or 2 leads to the message and
                    ' End.
                    If startVal = 1 Then
                        If b_SplashOff = True Then
                            ls.SetVisible(True)
                            ' Sleep blocks the startup thread while the logo is visible.
                            Threading.Thread.Sleep(4000)
                        End If

                        'ファイル・フォルダチェック
                        If Directory.Exists(g_AppPath & "\DATA") = False Then
                            'フォルダがないときは作る
                            Directory.CreateDirectory(System.IO.Path.GetFullPath(g_AppPath & "\DATA"))
                        End If
                        If Directory.Exists(g_AppPath & "\INIT") = False Then
                            'フォルダがないときは作る
                            Directory.CreateDirectory(System.IO.Path.GetFullPath(g_AppPath & "\INIT"))
                        End If

                        ' The logo is hidden before the editor form is brought forward.
                        ls.SetVisible(False)

                        g_PrgInitList = New PRG_ItemList

                        g_Json = New clsJson

                        ' Each editor starts with an empty, untitled program (its file name "").
                        PgmClser(g_PgmData1)
                        PgmClser(g_PgmData2)
                        PgmClser(g_PgmData3)

                        FrmEdit.TopMost = True
                        FrmEdit.TopLevel = True
                        g_PrgInit.ActivateForm(FrmEdit)

                        FrmEdit.Focus()
                    Else
                        ' End terminates the process immediately, so the editor is never shown.
                        System.Windows.Forms.MessageBox.Show(MsgStrAdjustment(rm.getString("START_UP_FAIL")),
                rm.getString("TAITL"),
                System.Windows.Forms.MessageBoxButtons.OK,
                System.Windows.Forms.MessageBoxIcon.Exclamation,
                System.Windows.Forms.MessageBoxDefaultButton.Button1,
                System.Windows.Forms.MessageBoxOptions.DefaultDesktopOnly)
                        End
                    End If
                Catch ex As System.Exception
                    System.Windows.Forms.MessageBox.Show(ex.Message, "ERROR",
                        System.Windows.Forms.MessageBoxButtons.OK,
                        System.Windows.Forms.MessageBoxIcon.Error,
                        System.Windows.Forms.MessageBoxDefaultButton.Button1,
                        System.Windows.Forms.MessageBoxOptions.DefaultDesktopOnly)
                End Try
            Catch ex As System.Exception
                System.Windows.Forms.MessageBox.Show(ex.Message, "ERROR",
                    System.Windows.Forms.MessageBoxButtons.OK,
                    System.Windows.Forms.MessageBoxIcon.Error,
                    System.Windows.Forms.MessageBoxDefaultButton.Button1,
                    System.Windows.Forms.MessageBoxOptions.DefaultDesktopOnly)
            End Try
        End Sub

    End Class
End Namespace
