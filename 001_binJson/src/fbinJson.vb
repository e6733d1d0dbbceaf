''' <summary>
''' Converts program files between a binary .pgm form and JSON in both directions, using a single
''' form. A file path arrives by drag-and-drop, the open dialog or the Convert menu, and every route
''' funnels into Button11_Click. That handler picks the direction from the extension and sets
''' transMode. It then calls dobtoj or dojtob, which load the source into the shared jsf object and
''' the global g_PgmData. If bcanGo is still True afterwards, Button12_Click asks for a target path
''' and writes the other format, relying on transMode to choose the writer. Button1 to Button9 run
''' the same read, convert and write steps one at a time on that shared state.
''' </summary>
Public Class fbinJson
    Public transMode As String
    Public jsf As New JsonPxx
    Public bcanGo As Boolean

    Private Sub fbinJson_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitLanguage()
        ' InitLanguage runs before any rm lookup here, matching the SetLanguage-then-SetResouce
        ' order used by the language menu handlers; the font itself is only set at load, not on a
        ' later language switch.
        Me.Font = New System.Drawing.Font(rm.getString("FONT_DEF").ToString, 9)
        SetResouce()
        lVer.Visible = False
        Label1.Visible = False
        Label2.Visible = False
        txtIn.Visible = False
        txtOut.Visible = False
        ' Button11 is enabled once an input path is chosen; Button12 is enabled only after a
        ' conversion step succeeds.
        Button11.Enabled = False
        Button12.Enabled = False
        transMode = ""

        Call binJson.mkChamberTable()

        ' The version label is built from the running assembly's file, e.g. product "X" version
        ' "1.0" gives "X( 1.0 )", although the label is hidden above.
        Dim fileInfo As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location)


        lVer.Text = fileInfo.ProductName & "( " & fileInfo.ProductVersion & " )"

        'ここではグローバル変数であるg_EndModeに初期設定を行っている
        Dim g_strendMode(10) As String
        ' The array holds 11 entries, indexes 0 to 10, and indexes 4 to 7 all read "NON";
        ' g_EndMode receives this array object itself.
        g_strendMode(0) = "OFF"
        g_strendMode(1) = "STANDBY"
        g_strendMode(2) = "CONSTANT"
        g_strendMode(3) = "AMBIENT"
        g_strendMode(4) = "NON"
        g_strendMode(5) = "NON"
        g_strendMode(6) = "NON"
        g_strendMode(7) = "NON"
        g_strendMode(8) = "RUN"
        g_strendMode(9) = "HOLD"
        g_strendMode(10) = "ERR"
        g_EndMode = g_strendMode

    End Sub

    Private Sub SetResouce()
        Text = rm.getString("M_000_0000")

        Button13.Text = rm.getString("M_001_0201")
        Button5.Text = rm.getString("M_001_0202")

        FileToolStripMenuItem.Text = rm.getString("M_001_0101")
        ConvertToolStripMenuItem.Text = rm.getString("M_001_0103")
        EndToolStripMenuItem.Text = rm.getString("M_001_0104")
        HelpToolStripMenuItem.Text = rm.getString("M_001_0102")
        DescriptionToolStripMenuItem.Text = rm.getString("M_001_0105")
        AboutToolStripMenuItem.Text = rm.getString("M_001_0106")

    End Sub

    ''' <summary>
    ''' End terminates the whole process at once, without closing forms in the usual way.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        End
    End Sub

    'ファイルドラッグ
    Private Sub fbinJson_DragDrop(ByVal sender As Object,
    ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop

        'ドロップされたものがファイルかチェック
        If e.Data.GetDataPresent(DataFormats.FileDrop) = False Then
            'ファイルでない時は、イベントを抜ける
            Exit Sub
        End If

        ' Only files(0) is used when several files are dropped together.
        Dim files() As String

        'ドロップされたすべてのファイル名を取得する
        files = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
        Dim wstr As String
        Dim ans As String
        wstr = files(0) + rm.getString("M_002_0117")
        ans = MsgBox(wstr, MsgBoxStyle.YesNo, rm.getString("M_002_0118"))

        If ans = vbNo Then
            Exit Sub
        End If

        ' After this Yes, Button11_Click still shows its own per-type confirmation, so a drop asks
        ' twice before converting.
        txtIn.Text = files(0)
        Button11.Enabled = True

        bcanGo = True

        Call Button11_Click(sender, e)

    End Sub

    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        ' The dialog starts from the current input path, and CheckFileExists = False lets a typed,
        ' nonexistent name through; Button11_Click then judges it only by its extension.
        Dim as1 = New OpenFileDialog()
        as1.FileName = txtIn.Text
        as1.InitialDirectory = txtIn.Text
        as1.Filter =
            "PGM;JSON(*.pgm;*.json)|*.pgm;*.json|all(*.*)|*.*"

        as1.FilterIndex = 1
        as1.Title = rm.getString("M_002_0119")
        as1.RestoreDirectory = True
        as1.CheckFileExists = False
        as1.CheckPathExists = False

        If as1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txtIn.Text = as1.FileName
            Button11.Enabled = True

            Call Button11_Click(sender, e)
        End If
    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        If txtIn.Text = "" Then
            MsgBox(rm.getString("M_002_0120"), 0, rm.getString("M_002_0118"))
            Exit Sub
        End If

        ' The extension test is case-insensitive through ToLower, so "A.JSON" goes the
        ' JSON-to-binary way; any other ending falls to the message at the end.
        If txtIn.Text.ToLower.EndsWith(".json") Then
            Dim wstr As String
            wstr = txtIn.Text & rm.getString("M_002_0121")

            If MessageBox.Show(wstr, rm.getString("M_002_0118"), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            ' transMode is set before the conversion because Button12_Click later reads it to
            ' choose both the file filter and the writer.
            transMode = "jtob"
            txtJsonFile.Text = txtIn.Text
            bcanGo = True
            Call dojtob()
            ' bcanGo is reset to True just above and cleared by dojtob or dobtoj on any failure,
            ' so the save dialog opens only after a successful load and conversion.
            If bcanGo Then
                Call Button12_Click(sender, e)
            End If

        ElseIf txtIn.Text.ToLower.EndsWith(".pgm") Then
            Dim wstr As String
            wstr = txtIn.Text & rm.getString("M_002_0122")

            If MessageBox.Show(wstr, rm.getString("M_002_0118"), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            transMode = "btoj"
            txtBinFile.Text = txtIn.Text
            bcanGo = True
            Call dobtoj()
            If bcanGo Then
                Call Button12_Click(sender, e)
            End If
        Else
            MsgBox(rm.getString("M_002_0123"), 0, rm.getString("M_002_0118"))
            Exit Sub
        End If

    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        Dim ss1 = New SaveFileDialog()
        Dim wstr As String

        If transMode = "jtob" Then
            wstr = "PGM(*.pgm)|*.pgm|all(*.*)|*.*"
        Else
            wstr = "JSON(*.json)|*.json|all(*.*)|*.*"
        End If

        Trace.WriteLine(txtIn.Text.LastIndexOf("."))
        Trace.WriteLine(txtIn.Text.LastIndexOf("\"))

        ' The suggested name is the input file name without folder or extension. For "C:\a\b.pgm"
        ' the last "\" is at 4 and the last "." at 6, so Substring(5, 1) gives "b". This needs a
        ' "." after the last "\", which the extension check in Button11_Click ensures on the path
        ' that enables this button.
        ss1.FileName = txtIn.Text.Substring(
            txtIn.Text.LastIndexOf("\") + 1,
            txtIn.Text.LastIndexOf(".") - txtIn.Text.LastIndexOf("\") - 1)

        ss1.InitialDirectory = ""

        ss1.Filter = wstr
        ss1.Title = rm.getString("M_002_0124")
        ss1.RestoreDirectory = True
        ss1.CheckFileExists = False
        ss1.CheckPathExists = False

        If ss1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txtOut.Text = ss1.FileName

            ' The extra Yes/No prompt (style 4) is shown only when the chosen file does not exist
            ' yet; an existing file goes straight to writing.
            If System.IO.File.Exists(ss1.FileName) Then
            Else
                Dim templine As String
                templine = rm.getString("M_002_0126") + txtOut.Text() + rm.getString("M_002_0127")
                Dim ans As String = MsgBox(templine, 4, rm.getString("M_002_0118"))

                If ans = vbNo Then
                    Exit Sub
                End If

            End If

            ' In btoj mode the JSON already built in jsf by dobtoj is written; otherwise
            ' g_PgmData, filled by dojtob, is saved under the new name.
            If transMode = "btoj" Then
                Try
                    txtJsonFile.Text = txtOut.Text
                    Dim jsonfile As String = txtJsonFile.Text
                    JsonPxxAccessor.JsonPxxToFile(jsonfile, jsf)
                    MsgBox(rm.getString("M_002_0128"), 0, rm.getString("M_002_0118"))
                Catch ex As Exception
                    MsgBox(ex.Message)
                    MsgBox(rm.getString("M_002_0129"), 0, rm.getString("M_002_0118"))
                End Try
            Else
                Try
                    Dim ok As Boolean
                    txtBinFile.Text = txtOut.Text
                    g_PgmData.strPgmNameFull = txtBinFile.Text
                    ok = SaveProgramV(g_PgmData, True)
                    If ok Then
                        MsgBox(rm.getString("M_002_0128"), 0, rm.getString("M_002_0118"))
                    Else
                        MsgBox(rm.getString("M_002_0129"), 0, rm.getString("M_002_0118"))
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, 0, rm.getString("M_002_0118"))
                    MsgBox(rm.getString("M_002_0129"), 0, rm.getString("M_002_0118"))
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds jsf with fresh header, two ctr objects, an index and n step slots in both steps and
    ''' v_steps. n = 0 is treated as 99, and n = 5 gives indexes 0 to 4, each holding a new
    ''' JsonPxxStep.
    ''' </summary>
    Public Sub initJSF(ByVal n As Long)
        If n = 0 Then
            n = 99
        End If

        jsf.headder = New JsonPxxHeadder
        jsf.ctr_a = New JsonPxxCtr
        jsf.ctr_b = New JsonPxxCtr
        jsf.index = New JsonPxxIndex
        jsf.index.ctr_a = New JsonPxxCtr
        jsf.index.ctr_b = New JsonPxxCtr
        ReDim jsf.steps(n - 1)
        ReDim jsf.v_steps(n - 1)

        For idx As Long = 0 To n - 1
            jsf.steps(idx) = New JsonPxxStep
            jsf.v_steps(idx) = New JsonPxxStep
        Next

    End Sub

    Private Sub dobtoj()
        Dim pgm As String
        Try
            pgm = txtBinFile.Text
            ' g_PgmData is passed to PgmClser before the read, and a failure there stops here with
            ' bcanGo False.
            PgmClser(g_PgmData)
        Catch ex As Exception
            MsgBox(ex.Message, 0, rm.getString("M_002_0118"))
            MsgBox(ex.StackTrace, 0, rm.getString("M_002_0118"))
            bcanGo = False
            Exit Sub
        End Try

        Dim ret As enmPGREAD
        Dim ok As Boolean

        Try
            ' enmPGREAD values not named in the Select below fall through to the conversion step,
            ' like Success.
            ret = Load_Binnay_PRG(pgm, g_PgmData)
            ' Success is the only result that goes on to conversion without a message. Each
            ' error result shows a warning and stops.
            Select Case ret
                Case enmPGREAD.Success
                    'do nothing.
                Case enmPGREAD.FileKindErr
                    ' FileKindErr and FileVerErr show the same message key.
                    MessageBox.Show(rm.getString("M_002_0130"), rm.getString("M_002_0118"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    bcanGo = False
                    Exit Sub
                Case enmPGREAD.FileVerErr
                    MessageBox.Show(rm.getString("M_002_0130"), rm.getString("M_002_0118"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    bcanGo = False
                    Exit Sub
                Case enmPGREAD.FileSizeErr
                    MessageBox.Show(rm.getString("M_002_0131"), rm.getString("M_002_0118"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    bcanGo = False
                    Exit Sub
                Case enmPGREAD.Other
                    MessageBox.Show(rm.getString("M_002_0132"), rm.getString("M_002_0118"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    bcanGo = False
                    Exit Sub
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, 0, rm.getString("M_002_0118"))
            bcanGo = False
            Exit Sub
        End Try


        Try
            ' BtoJ fills jsf from g_PgmData; enabling Button12 here is what allows the save step
            ' to run.
            ok = BtoJ(g_PgmData, jsf)
            If ok Then
                Button12.Enabled = True
            Else
                MsgBox(rm.getString("M_002_0133"), 0, rm.getString("M_002_0118"))
                bcanGo = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            MsgBox(rm.getString("M_002_0133"), 0, rm.getString("M_002_0118"))
            bcanGo = False
        End Try
    End Sub

    Private Sub dojtob()
        Dim jsd As String
        Try
            jsd = txtJsonFile.Text
            ' The JSON file replaces the contents of jsf; a read or parse exception shows its
            ' message and leaves bcanGo False.
            JsonPxxAccessor.JsonPxxFromFile(jsd, jsf)
        Catch ex As Exception
            MsgBox(ex.Message, 0, rm.getString("M_002_0118"))
            bcanGo = False
            Exit Sub
        End Try

        Dim ok As Boolean
        Try
            ' g_PgmData goes through PgmClser before JtoB fills it from jsf, as dobtoj does before
            ' reading binary.
            PgmClser(g_PgmData)
            ok = JtoB(jsf, g_PgmData)
            If ok Then
                Button12.Enabled = True
            Else
                MsgBox(rm.getString("M_002_0133"), 0, rm.getString("M_002_0118"))
                bcanGo = False
                Exit Sub
            End If
        Catch ex As Exception
            Debug.WriteLine(ex.Message)

            MsgBox(ex.Message, 0, rm.getString("M_002_0118"))
            bcanGo = False
            Exit Sub
        End Try



    End Sub


    ''' <summary>
    ''' Button1 and Button2 only set path text boxes; txtBinFile and txtJsonFile are what the
    ''' single-step buttons read.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim ofDialog As OpenFileDialog

        ofDialog = New OpenFileDialog

        ofDialog.FileName = "default.bin"
        ofDialog.InitialDirectory = "C:\Documents and Settings\user01\デスクトップ\binJson"
        ofDialog.Filter =
                "PGM(*.pgm)|*.pgm|all(*.*)|*.*"
        ofDialog.Title = "Select file"
        ofDialog.RestoreDirectory = True
        ofDialog.CheckFileExists = False
        ofDialog.CheckPathExists = False

        If ofDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txtBinFile.Text = ofDialog.FileName
            txtMessage.Text = ofDialog.FileName
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim ofDialog As OpenFileDialog

        ofDialog = New OpenFileDialog

        ofDialog.FileName = "default.bin"
        ofDialog.InitialDirectory = "C:\Documents and Settings\user01\デスクトップ\binJson"
        ofDialog.Filter =
               "JSON(*.json)|*.json|all(*.*)|*.*"
        ofDialog.Title = "Select file"
        ofDialog.RestoreDirectory = True
        ofDialog.CheckFileExists = False
        ofDialog.CheckPathExists = True

        If ofDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txtJsonFile.Text = ofDialog.FileName
            txtMessage.Text = ofDialog.FileName
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim plen As Double
        Dim pgm As String
        pgm = txtBinFile.Text
        Try
            PgmClser(g_PgmData)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "プログラムパターンファイル変換")
            MsgBox(ex.StackTrace, MsgBoxStyle.OkOnly, "プログラムパターンファイル変換")

        End Try

        Try
            ' plen receives the enmPGREAD result as a number, and Str gives it a leading space,
            ' e.g. "ret =  0". An exception from the read shows nothing.
            plen = Load_Binnay_PRG(pgm, g_PgmData)
            txtMessage.Text = "ret = " + Str(plen)

            MsgBox("read end", MsgBoxStyle.OkOnly, "プログラムパターンファイル変換")
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' The single-step buttons share jsf and g_PgmData, so order matters: Button3, Button8, Button6
    ''' turn binary into JSON, and Button4, Button9, Button7 turn JSON into binary.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click


        Dim jsonfile As String = txtJsonFile.Text
        JsonPxxAccessor.JsonPxxFromFile(jsonfile, jsf)

        MsgBox("complete", MsgBoxStyle.OkOnly, "プログラムパターンファイル変換")

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim jsonfile As String = txtJsonFile.Text
        JsonPxxAccessor.JsonPxxToFile(jsonfile, jsf)

        MsgBox("complete", MsgBoxStyle.OkOnly, "プログラムパターンファイル変換")

    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        ' SaveProgramV writes to the path held in strPgmNameFull, so it must be set before the
        ' call, as Button12_Click does too.
        g_PgmData.strPgmNameFull = txtBinFile.Text


        Dim ok As Boolean
        ok = SaveProgramV(g_PgmData, True)
        If ok Then
            MsgBox("complete", MsgBoxStyle.OkOnly, "プログラムパターンファイル変換")
        Else
            MsgBox("fail", MsgBoxStyle.OkOnly, "プログラムパターンファイル変換")
        End If

    End Sub


    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Try
            PgmClser(g_PgmData)
            Dim ok As Boolean
            ok = JtoB(jsf, g_PgmData)
            If ok Then
                MsgBox("complete", MsgBoxStyle.OkOnly, "プログラムパターンファイル変換")
            Else
                MsgBox("fail to transfer", MsgBoxStyle.OkOnly, "プログラムパターンファイル変換")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "プログラムパターンファイル変換")
        End Try

    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click

        Try
            Dim ok As Boolean
            ok = BtoJ(g_PgmData, jsf)
            If ok Then
                MsgBox("complete", MsgBoxStyle.OkOnly, "プログラムパターンファイル変換")
            Else
                MsgBox("fail", MsgBoxStyle.OkOnly, "プログラムパターンファイル変換")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "プログラムパターンファイル変換")
        End Try
    End Sub

    Private Sub fbinJson_DragEnter(sender As Object, e As DragEventArgs) Handles Me.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) = False Then
            'ファイルでない時は、イベントを抜ける
            Exit Sub
        End If

        ' Only file drops get the Copy effect; other data keeps the default None, so DragDrop is
        ' not raised for it.
        e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub ConvertToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConvertToolStripMenuItem.Click
        Call Button13_Click(sender, e)
    End Sub

    Private Sub EndToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EndToolStripMenuItem.Click
        End
    End Sub

    Private Sub DescriptionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DescriptionToolStripMenuItem.Click
        Dim ostr1 As String
        ' The help text is two resource strings joined by a line break.
        ostr1 = rm.getString("M_003_0101") & vbCrLf & rm.getString("M_003_0102")
        MessageBox.Show(ostr1, rm.getString("M_003_0100"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        Try

            ' The default frmVersion instance opens modally; any exception from showing it is
            ' reported instead of propagating.
            frmVersion.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

#Region "Language Converting"
    ''' <summary>
    ''' The first command-line argument selects the language. "1" calls SetLanguage(1) and, if
    ''' CurrentLangID becomes 1, enables the Japanese menu item instead of the English one. A
    ''' missing or non-numeric argument uses 0. A value such as "1.5" passes through CInt, which
    ''' rounds it to 2.
    ''' </summary>
    Private Sub InitLanguage()
        Console.WriteLine(Environment.CommandLine)

        Dim Args As String() = Environment.GetCommandLineArgs
        ' The menu item for the language already in use stays disabled, so only a switch to the
        ' other language can be picked.
        JapaneseToolStripMenuItem.Enabled = False
        EnglishToolStripMenuItem.Enabled = True

        Dim nlang As Double
        If Args.Length > 1 AndAlso Double.TryParse(Args(1), nlang) Then
            SetLanguage(CInt(nlang))
            If CurrentLangID = 1 Then
                JapaneseToolStripMenuItem.Enabled = True
                EnglishToolStripMenuItem.Enabled = False
            End If
        Else
            SetLanguage(0)
        End If
    End Sub

    Private Sub JapaneseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles JapaneseToolStripMenuItem.Click
        ' The confirmation defaults to Cancel (Button2), so Enter alone does not switch the
        ' language.
        If MessageBox.Show(rm.getString("M_004_0201"), rm.getString("M_000_0000"), MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        SetLanguage(0)
        JapaneseToolStripMenuItem.Enabled = False
        EnglishToolStripMenuItem.Enabled = True
        ' SetResouce reapplies the form and menu texts from rm after the switch.
        SetResouce()
    End Sub

    Private Sub EnglishToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnglishToolStripMenuItem.Click
        If MessageBox.Show(rm.getString("M_004_0201"), rm.getString("M_000_0000"), MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        SetLanguage(1)
        JapaneseToolStripMenuItem.Enabled = True
        EnglishToolStripMenuItem.Enabled = False
        ' After switching to English, the English item is disabled and the Japanese item enabled,
        ' the reverse of the Japanese handler above.
        SetResouce()
    End Sub
#End Region

End Class
