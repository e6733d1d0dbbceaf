' Runs a launcher menu that starts companion programs (the editor, the viewer, Pman in two modes
' and binJson) and hides itself while they run. Each launch handler checks that the executable
' exists, starts it, minimizes this form and enables a one-second timer. That timer's tick polls
' the process list by name, and once no match remains it stops itself and brings the form back to
' the front. A separate 100 ms timer calls ChkUsb, which reads a chamber number through USB_Read
' into the shared m_ChamberNum. A positive number enables the Monitor and Setting entries; a fall
' to zero disables them and ends every Pman process.
Option Strict Off
Option Explicit On

Public Class FrmPatternManager

    ''' <summary>
    ''' Polling interval in milliseconds for the launch timers, so the running-process check happens
    ''' once a second.
    ''' </summary>
    Private Const pc_timer As Integer = 1000
    ''' <summary>
    ''' Interval in milliseconds for usbTimer, so ChkUsb runs about ten times a second.
    ''' </summary>
    Private Const pc_UsbTimer As Integer = 100

    ''' <summary>
    ''' ボタン System.EventArgs
    ''' </summary>
    ''' <param name="sender">イベント送信元</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub Program_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs _
        ) Handles cmdPgm.Click, _
                  tsmFile_Pgm.Click
        'P_Editor起動
        Dim app As New Process
        ' Any exception from building or starting the process is caught below and its message is
        ' shown, leaving the form as it was.
        Try
            '起動に渡す引数の設定
            app.StartInfo.Arguments = "P-man"

            '起動するアプリケーションの設定
            ' Joined with the system's separator: Mono finds the program's .config only under the name it is started by.
            app.StartInfo.FileName = System.IO.Path.Combine(gc_Path, "P-Editor.exe")

            '起動を試みる
            If System.IO.File.Exists(app.StartInfo.FileName) Then

                ' The form is minimized and the timer started only after Start returns, so a
                ' failed start never hides the form.
                app.Start()
                '最小化
                Me.WindowState = FormWindowState.Minimized
                '呼び出し元を非表示にする
                showTimer_P.Interval = pc_timer
                ' showTimer_Tick restores the form on the first tick with no process named
                ' P-Editor, so the editor must stay running for the form to stay minimized.
                showTimer_P.Enabled = True

            Else
                ' If the executable is missing, no timer is started and the form stays in its
                ' normal state.
                MessageBox.Show(rm.getString("T_START_P_ERR"), _
                         rm.getString(g_Title), _
                         MessageBoxButtons.OK, _
                         MessageBoxIcon.Exclamation, _
                         MessageBoxDefaultButton.Button1)

            End If

        Catch ex As Exception
            '起動できない場合
            MessageBox.Show(ex.Message, _
                            "ERROR", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' ボタン System.EventArgs
    ''' </summary>
    ''' <param name="sender">イベント送信元</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub Log_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs _
        ) Handles cmdLog.Click, _
                  tsmFile_Log.Click
        'P_Viewer起動
        Dim app As New Process
        ' Same launch pattern as Program_Click; the file name here is gc_Path joined to the
        ' program name with a literal backslash.
        Try
            '起動に渡す引数の設定
            app.StartInfo.Arguments = "P-man"

            '起動するアプリケーションの設定
            app.StartInfo.FileName = gc_Path & "\P-Viewer.exe"

            '起動を試みる
            If System.IO.File.Exists(app.StartInfo.FileName) Then

                ' Started only after the existence check; showTimer_L_Tick then watches for
                ' processes named P-Viewer.
                app.Start()
                '最小化
                Me.WindowState = FormWindowState.Minimized
                '呼び出し元を非表示にする
                showTimer_L.Interval = pc_timer
                ' showTimer_L is used only by this handler, so its state does not affect the other
                ' launches.
                showTimer_L.Enabled = True

            Else
                ' Missing viewer executable: message only, no minimize and no timer.
                MessageBox.Show(rm.getString("T_START_L_ERR"), _
                         rm.getString(g_Title), _
                         MessageBoxButtons.OK, _
                         MessageBoxIcon.Exclamation, _
                         MessageBoxDefaultButton.Button1)

            End If

        Catch ex As Exception
            '起動できない場合
            MessageBox.Show(ex.Message, _
                            "ERROR", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' ボタン System.EventArgs
    ''' </summary>
    ''' <param name="sender">イベント送信元</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub Monitor_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs _
        ) Handles cmdMonitor.Click, _
                  tsmFile_Monitor.Click
        'Monitor用Pman起動
        Dim app As New Process
        ' Launches Pman in monitor mode, passing the current chamber number as the first argument.
        Try
            '起動に渡す引数の設定
            Dim strTarget As String = "Monitor"
            ' Each argument is wrapped in double quotes; for chamber 3 the string is "3" "Monitor"
            ' "P-man".
            app.StartInfo.Arguments = """" & m_ChamberNum.ToString & """ """ & strTarget & """ ""P-man"""

            '起動するアプリケーションの設定
            app.StartInfo.FileName = gc_Path & "\Pman.exe"

            '起動を試みる
            If System.IO.File.Exists(app.StartInfo.FileName) Then

                ' m_ChamberNum is read at click time, so it carries whatever value the last USB
                ' poll stored.
                app.Start()
                '最小化
                Me.WindowState = FormWindowState.Minimized
                '呼び出し元を非表示にする
                showTimer_PM.Interval = pc_timer
                ' showTimer_PM is shared with Function_Click and Convert_Click; showTimer_PM_Tick
                ' decides when the form comes back.
                showTimer_PM.Enabled = True

            Else
                ' Same error key as Function_Click, because both start the same Pman executable.
                MessageBox.Show(rm.getString("T_START_PM_ERR"), _
                         rm.getString(g_Title), _
                         MessageBoxButtons.OK, _
                         MessageBoxIcon.Exclamation, _
                         MessageBoxDefaultButton.Button1)

            End If

        Catch ex As Exception
            '起動できない場合
            MessageBox.Show(ex.Message, _
                            "ERROR", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' ボタン System.EventArgs
    ''' </summary>
    ''' <param name="sender">イベント送信元</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub Function_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs _
        ) Handles cmdFunction.Click, tsmTool_Func.Click
        'SETTING用Pman起動
        Dim app As New Process
        ' Same as Monitor_Click except for the mode argument.
        Try
            '起動に渡す引数の設定
            Dim strTarget As String = "Setting"
            ' For chamber 3 this builds "3" "Setting" "P-man".
            app.StartInfo.Arguments = """" & m_ChamberNum.ToString & """ """ & strTarget & """ ""P-man"""

            '起動するアプリケーションの設定
            app.StartInfo.FileName = gc_Path & "\Pman.exe"

            '起動を試みる
            If System.IO.File.Exists(app.StartInfo.FileName) Then

                ' Re-enabling showTimer_PM while it already runs keeps the single shared timer
                ' going.
                app.Start()
                '最小化
                Me.WindowState = FormWindowState.Minimized
                '呼び出し元を非表示にする
                showTimer_PM.Interval = pc_timer
                showTimer_PM.Enabled = True

            Else
                ' Shown only when Pman.exe is absent from gc_Path.
                MessageBox.Show(rm.getString("T_START_PM_ERR"), _
                         rm.getString(g_Title), _
                         MessageBoxButtons.OK, _
                         MessageBoxIcon.Exclamation, _
                         MessageBoxDefaultButton.Button1)

            End If

        Catch ex As Exception
            '起動できない場合
            MessageBox.Show(ex.Message, _
                            "ERROR", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' 処理の終わりをタイマーで監視 System.EventArgs
    ''' </summary>
    ''' <param name="sender">イベント送信元</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub showTimer_Tick( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs _
        ) Handles showTimer_P.Tick

        'P_Editorプロセス確認
        If GetProcessesByName("P-Editor").Length = 0 Then
            ' The timer is stopped first so the restore sequence runs once per launch.
            showTimer_P.Enabled = False
            Me.WindowState = FormWindowState.Normal
            ' Setting TopMost and then clearing it below raises the window above others without
            ' leaving it pinned on top.
            Me.TopMost = True
            g_PrgInit.ActivateForm()
            Me.Focus()
            Me.TopMost = False
        End If

    End Sub

    ''' <summary>
    ''' 処理の終わりをタイマーで監視 System.EventArgs
    ''' </summary>
    ''' <param name="sender">イベント送信元</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub showTimer_L_Tick( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs _
        ) Handles showTimer_L.Tick

        'P_Viewerプロセス確認
        If GetProcessesByName("P-Viewer").Length = 0 Then
            ' Same restore sequence as showTimer_Tick, triggered when no P-Viewer process remains.
            showTimer_L.Enabled = False
            Me.WindowState = FormWindowState.Normal
            Me.TopMost = True
            g_PrgInit.ActivateForm()
            Me.Focus()
            Me.TopMost = False
        End If

    End Sub

    ''' <summary>
    ''' 処理の終わりをタイマーで監視 System.EventArgs
    ''' </summary>
    ''' <param name="sender">イベント送信元</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub showTimer_PM_Tick( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs _
        ) Handles showTimer_PM.Tick

        'binJsonプロセス確認
        If GetProcessesByName("binJson").Length = 0 Then
            ' Same restore sequence, triggered when GetProcessesByName finds no process named
            ' binJson.
            showTimer_PM.Enabled = False
            Me.WindowState = FormWindowState.Normal
            Me.TopMost = True
            g_PrgInit.ActivateForm()
            Me.Focus()
            Me.TopMost = False
        End If

    End Sub

    ''' <summary>
    ''' USBON/OFF確認
    ''' </summary>
    ''' <param name="sender">イベント送信元</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub usbTimer_Tick( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs _
        ) Handles usbTimer.Tick
        ' Called on every usbTimer tick; all licence-dependent state changes happen inside ChkUsb.
        ChkUsb()
    End Sub

    ''' <summary>
    ''' 言語設定（日本語）
    ''' </summary>
    ''' <param name="sender">イベント送信元</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub tsmLanguage_J_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs _
        ) Handles tsmLanguage_J.Click

        ' Both language menu items route through SetLanguage with their own enum value.
        SetLanguage(sender, e, enmLANG.Japanese)

    End Sub

    ''' <summary>
    ''' 言語設定（英語）
    ''' </summary>
    ''' <param name="sender">イベント送信元</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub tsmLanguage_E_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs _
        ) Handles tsmLanguage_E.Click

        ' English counterpart of tsmLanguage_J_Click.
        SetLanguage(sender, e, enmLANG.English)

    End Sub

    ''' <summary>
    ''' 言語設定
    ''' </summary>
    ''' <param name="sender">イベント送信元</param>
    ''' <param name="e">イベントデータ</param>
    ''' <param name="lngLang">設定言語</param>
    Private Sub SetLanguage( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs, _
        ByVal lngLang As enmLANG _
        )

        ' Holds the dialog result compared against DialogResult.Cancel.
        Dim result As Integer
        ' The default button is Button2 (Cancel), so pressing Enter abandons the change.
        result = MessageBox.Show( _
                    rm.getString("T_LANGUAGE_CHG"), _
                    rm.getString(g_Title), _
                    MessageBoxButtons.OKCancel, _
                    MessageBoxIcon.Question, _
                    MessageBoxDefaultButton.Button2)

        ' On Cancel nothing is stored and the menus keep their state.
        If result = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        g_PrgInit.PrgInit.lngLang = lngLang
        ' Code 0 or 1 disables the item for the active language; any other value leaves both items
        ' as they were.
        If g_PrgInit.PrgInit.lngLang = 0 Then
            tsmLanguage_J.Enabled = False
            tsmLanguage_E.Enabled = True
        ElseIf g_PrgInit.PrgInit.lngLang = 1 Then
            tsmLanguage_J.Enabled = True
            tsmLanguage_E.Enabled = False
        End If

        'INIファイルに言語設定
        g_PrgInit.SaveInit_LanguageInf("")
        ' The language is saved first and then applied, so the SetMenuDisp call below reads its
        ' labels in the new language.
        g_PrgInit.SetLanguage()
        'メニュー表示変更
        Me.Visible = False
        ' The form is hidden while every label is reassigned and is shown and activated again
        ' afterwards.
        SetMenuDisp()
        Me.Visible = True
        Me.TopLevel = True
        Me.Activate()

        ' The same choice is also given to the editor and viewer settings objects and saved
        ' through each of them.
        g_PrgInitEditor.PrgInit.lngLang = lngLang
        g_PrgInitEditor.SaveInit_LanguageInf("")
        g_PrgInitViewer.PrgInit.lngLang = lngLang
        g_PrgInitViewer.SaveInit_LanguageInf("")

    End Sub

    ''' <summary>
    ''' 起動時の初期設定
    ''' </summary>
    ''' <param name="sender">イベント送信元</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub FrmPatternManager_Load( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs _
        ) Handles MyBase.Load
        'アクティブにする
        SetMenuDisp()
        ' Same TopMost on, then off, sequence as the timer handlers, to bring the form to the
        ' front at start-up.
        Me.Activate()
        Me.TopMost = True
        Me.TopLevel = True
        g_PrgInit.ActivateForm()
        Me.Focus()
        Me.TopMost = True
        Me.TopMost = False
        'USB確認タイマー
        usbTimer.Interval = pc_UsbTimer
        ' Licence polling starts only here, so ChkUsb never runs before the form has loaded.
        usbTimer.Enabled = True

        '言語設定
        If g_PrgInit.PrgInit.lngLang = 0 Then
            ' Mirrors the menu state logic in SetLanguage: the item for the current language code
            ' is disabled.
            tsmLanguage_J.Enabled = False
            tsmLanguage_E.Enabled = True
        ElseIf g_PrgInit.PrgInit.lngLang = 1 Then
            tsmLanguage_J.Enabled = True
            tsmLanguage_E.Enabled = False
        End If

        'フォント設定
        Me.Font = New System.Drawing.Font(rm.getString("FONT_DEF").ToString(), 9)
        ' The menu takes the same 9-point font, so that all four menus fit the window (Mono's menu font is 11 points).
        MenuStrip1.Font = Me.Font

    End Sub

    ''' <summary>
    ''' Reassigns every caption and tooltip from the resource strings; called at load and after each
    ''' language change.
    ''' </summary>
    Private Sub SetMenuDisp()
        'メニュー機能名表示
        cmdMonitor.Text = rm.getString("MONITOR") 'モニター
        cmdPgm.Text = rm.getString("PROGRAM")     'エディタ
        cmdLog.Text = rm.getString("LOG")         'ログ
        cmdFunction.Text = rm.getString("FUNC")   '機能設定
        tsmFile.Text = rm.getString("M_FILE")     'ファイル
        tsmFile_End.Text = rm.getString("M_END")  '終了
        tsmFile_Log.Text = rm.getString("M_LOG")  'ログビューア
        tsmFile_Monitor.Text = rm.getString("M_MONITOR") 'モニター
        tsmFile_Pgm.Text = rm.getString("M_PROGRAM")     'プログラム編集
        tsmHelp.Text = rm.getString("M_HELP")     'ヘルプ
        tsmHelp_Ver.Text = rm.getString("M_VER")  'バージョン情報
        tsmLanguage.Text = rm.getString("M_LANGUAGE") '言語
        tsmLanguage_E.Text = rm.getString("M_LANG_E") '言語
        tsmLanguage_J.Text = rm.getString("M_LANG_J") '言語
        tsmTool.Text = rm.getString("M_TOOL")     'ツール
        tsmTool_Func.Text = rm.getString("M_FUNC") '機能設定
        ' The title key is g_Title, which ChkUsb switches between TITLE and TITLE_L.
        Me.Text = rm.getString(g_Title)
        tsmTool_Convert.Text = rm.getString("M_CONV") 'プログラムパターンファイル変換

        'ツールチップ
        ToolTip1.SetToolTip(Me.cmdMonitor, rm.getString("TT_MONITOR_1") & vbCrLf & rm.getString("TT_MONITOR_2") & vbCrLf & rm.getString("TT_MONITOR_3"))
        ' The monitor and function tooltips join several resource lines with vbCrLf; the editor
        ' and log tooltips use one each.
        ToolTip1.SetToolTip(Me.cmdPgm, rm.getString("TT_EDITOR_1"))
        ToolTip1.SetToolTip(Me.cmdLog, rm.getString("TT_LOG_1"))
        ToolTip1.SetToolTip(Me.cmdFunction, rm.getString("TT_FUNCTION_1") & vbCrLf & rm.getString("TT_FUNCTION_2"))

    End Sub

    ''' <summary>
    ''' ボタン System.EventArgs
    ''' </summary>
    ''' <param name="sender">イベント送信元</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub tsmHelp_Ver_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs _
        ) Handles tsmHelp_Ver.Click

        Try
            ' Modal, so the menu cannot be used until the version dialog closes.
            FrmVersion.ShowDialog()
        Catch ex As Exception
            '起動できない場合
            MessageBox.Show(ex.Message, _
                            "ERROR", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' ボタン System.EventArgs
    ''' </summary>
    ''' <param name="sender">イベント送信元</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub tsmFile_End_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs _
        ) Handles tsmFile_End.Click
        'アプリケーション終了
        Application.Exit()

    End Sub

    ''' <summary>
    ''' チャンバーNo.
    ''' </summary>
    Private Shared m_ChamberNum As Integer = 0
    ''' <summary>
    ''' Last chamber number seen; ChkUsb compares against it so the licence dialog appears only on a
    ''' change to zero.
    ''' </summary>
    Private Shared m_BeforeChamberNum As Integer = 0

    ''' <summary>
    ''' チャンバーNo.
    ''' </summary>
    Public Shared WriteOnly Property ChamberNum() As Integer
        Set(ByVal value As Integer)
            ' Storing the same value in both fields means the next poll sees no change unless the
            ' USB result differs; setting 0 here suppresses the dialog if no key is present.
            m_ChamberNum = value
            ' For example, setting 2 followed by a poll returning 0 gives 2 versus 0, so the
            ' dialog is shown once.
            m_BeforeChamberNum = m_ChamberNum
        End Set
    End Property

    Private Sub ChkUsb()

        ' A new reader is created on each poll; CheckCode supplies the chamber number.
        Dim usb As New USB_Read
        '現在USB挿されているかチェックする
        m_ChamberNum = usb.CheckCode()

        ' Any positive result counts as licensed; while it stays positive, this branch repeats on
        ' each 100 ms tick.
        If m_ChamberNum > 0 Then
            'ライセンス認証OK
            m_BeforeChamberNum = m_ChamberNum
            'ボタンEnable
            cmdMonitor.Enabled = True
            ' Monitor and Setting entries exist in both the button and the menu, so both are
            ' enabled together.
            cmdFunction.Enabled = True
            tsmFile_Monitor.Enabled = True
            tsmTool_Func.Enabled = True
            ' The language menu is hidden while licensed, and language code 0 is stored and
            ' applied.
            tsmLanguage.Visible = False
            g_Title = "TITLE"

            '言語設定
            g_PrgInit.PrgInit.lngLang = 0
            g_PrgInit.SaveInit_LanguageInf("")
            g_PrgInit.SetLanguage()
        Else
            ' Zero or negative results are both stored as 0, so a result of -1 is handled exactly
            ' like 0.
            m_ChamberNum = 0
            ' Example: previous 2, now 0, so the dialog shows; on the next tick both are 0, so
            ' nothing happens.
            If m_BeforeChamberNum <> m_ChamberNum Then
                'ライセンス認証できない
                m_BeforeChamberNum = m_ChamberNum
                'ダイアログ表示
                g_PrgInit.ActivateForm()
                Dim pcToolMsg As String = "ライセンスが認証できませんでした。"
                ' OK button with the exclamation icon, combined by adding the two style flags.
                Dim style As Integer = MsgBoxStyle.OkOnly +     ' OKボタン
                                       MsgBoxStyle.Exclamation  ' 「！」アイコン
                Dim Title As Object = rm.getString(g_Title)
                Dim response As MsgBoxResult
                response = MsgBox(pcToolMsg, style, Title)
                ' With only an OK button, a normal close returns OK and leads into the lockout
                ' below.
                If response = MsgBoxResult.Ok Then
                    'TitleMenuの場合、英語に移行
                    cmdMonitor.Enabled = False
                    cmdFunction.Enabled = False
                    tsmFile_Monitor.Enabled = False
                    tsmTool_Func.Enabled = False
                    tsmLanguage.Visible = True
                    ' Switches the title key; Me.Text is refreshed from it at the end of the
                    ' method.
                    g_Title = "TITLE_L"
                    Dim ary() As Process
                    ' Every process named Pman is ended, covering both the monitor and setting
                    ' instances started from this form.
                    ary = GetProcessesByName("Pman")
                    Dim i As Integer
                    For i = 0 To ary.Length - 1
                        ary(i).Kill()
                    Next
                End If
            End If
        End If

        ' The title is reassigned on every poll from the current g_Title key.
        Me.Text = rm.getString(g_Title)

    End Sub

    ''' <summary>
    ''' ボタン System.EventArgs
    ''' </summary>
    ''' <param name="sender">イベント送信元</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub Convert_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs _
        ) Handles tsmTool_Convert.Click
        'BinJson起動
        Dim app As New Process
        ' Launches binJson from the application's own folder rather than gc_Path, passing the
        ' language code as its only argument.
        Try
            '起動に渡す引数の設定
            app.StartInfo.Arguments = g_PrgInit.PrgInit.lngLang.ToString

            '起動するアプリケーションの設定
            ' Joined with the system's separator: Mono finds the program's .config only under the name it is started by.
            app.StartInfo.FileName = System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "binJson.exe")

            '起動を試みる
            If System.IO.File.Exists(app.StartInfo.FileName) Then

                ' Reuses showTimer_PM, whose tick looks for binJson, the program started here.
                app.Start()
                '最小化
                Me.WindowState = FormWindowState.Minimized
                '呼び出し元を非表示にする
                showTimer_PM.Interval = pc_timer
                ' Enabled only after a successful start, as in the other launch handlers.
                showTimer_PM.Enabled = True

            Else
                ' The caption is an empty string, unlike the other launch errors, which use the
                ' resource title.
                MessageBox.Show(rm.getString("T_CONV_ERR"), _
                     "", _
                     MessageBoxButtons.OK, _
                     MessageBoxIcon.Exclamation, _
                     MessageBoxDefaultButton.Button1)
            End If

        Catch ex As Exception
            '起動できない場合
            MessageBox.Show(ex.Message, _
                            "ERROR", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
