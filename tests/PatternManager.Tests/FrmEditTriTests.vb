Imports Xunit
Imports P_Editor
Imports P_Editor.Module1
Imports P_Editor.EditTri

''' <summary>The Tri editor, FrmEditTri: a Tri program opened from the navigator, its handlers and its jobs.</summary>
Public Class FrmEditTriTests

    Shared hooked As Boolean
    Public Sub New()
        ' Behind the editor's registry gate, as a user who may start it.
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\FENBENOR\P-Editor").SetValue("PGEDIT", 1, Microsoft.Win32.RegistryValueKind.DWord)
        If Not hooked Then hooked = True : AddHandler AppDomain.CurrentDomain.FirstChanceException, Sub(s, e) IO.File.AppendAllText("/tmp/T7/fce.log", "----" & vbLf & e.Exception.ToString() & vbLf & Environment.StackTrace & vbLf)
    End Sub

    ''' <summary>Opens a two-step Tri program from the navigator into the editor, FrmInit answered by Cancel.</summary>
    Private Shared Function OpenTri(Optional ByVal name As String = "tri.pgm") As FrmEditTri
        Dim file As String = WriteProgram(enmPGDATA_TYPE.Tri, name)
        Assert.Equal(enmPGDATA_TYPE.Tri, OpenProgram(file))
        Return P_Editor.My.MyProject.Forms.FrmEditTri
    End Function

    Private Shared Function Row(Of T As Control)(ByVal frm As FrmEditTri, ByVal field As String, ByVal i As Integer) As T
        Return CType(CType(frm.GetType().GetField(field, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm), Control())(i), T)
    End Function

    ''' <summary>Types text into a list cell as a user does: a key, the text, then focus leaves.</summary>
    Private Shared Sub Type(ByVal cell As TextBox, ByVal text As String)
        CallPrivate(cell, "OnKeyPress", New KeyPressEventArgs(text(0)))
        cell.Text = text
        CallPrivate(cell, "OnLeave", EventArgs.Empty)
    End Sub

    Private Shared Function Cells(ByVal frm As FrmEditTri, ByVal field As String) As String()
        Return CType(frm.GetType().GetField(field, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm), Control()).Select(Function(c) c.Text).ToArray()
    End Function

    <Fact>
    Public Sub Open_RowsHoldTheSteps()
        Run(Sub()
                Dim frm As FrmEditTri = OpenTri()
                Try
                    Assert.True(frm.Visible)
                    Assert.Equal({"1", "2", "3"}, Cells(frm, "cmd_Step").Take(3))
                    Assert.Equal({"25.0", "80.0", ""}, Cells(frm, "txt_Temp").Take(3))
                    Assert.Equal({"0000", "0001", ""}, Cells(frm, "txt_TimeH").Take(3))
                    Assert.Equal({"10", "30", ""}, Cells(frm, "txt_TimeM").Take(3))
                Finally
                    frm.Hide()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub EditStep_ClampsStoresSumsAndMarksChanged()
        Run(Sub()
                Dim frm As FrmEditTri = OpenTri()
                Try
                    Assert.False(frm.GetBleChagePrg())
                    Type(Row(Of TextBox)(frm, "txt_Temp", 0), "999")
                    Assert.Equal(CSng(g_PrgInit.PrgInit.lngTempMax).ToString("0.0"), g_PgmData3.str_Data(1, enmPGDATA.Temp))
                    Type(Row(Of TextBox)(frm, "txt_TimeM", 1), "45")
                    Assert.Equal("0001:45:00", g_PgmData3.str_Data(2, enmPGDATA.Time))
                    Assert.StartsWith("1 ", frm.txt_SumTime.Text)
                    Assert.Contains("55", frm.txt_SumTime.Text)
                    Assert.True(frm.GetBleChagePrg())
                Finally
                    frm.Hide()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub ListMenu_CopyInsertDeleteClearPaste()
        Run(Sub()
                Dim frm As FrmEditTri = OpenTri()
                Try
                    Dim menu As ContextMenuStrip = frm.CMS_List
                    Dim onStep = Sub(i As Integer, item As ToolStripMenuItem)
                                     Dim t = Answering(DialogResult.OK, Sub()
                                                                            Dim b As Button = Row(Of Button)(frm, "cmd_Step", i)
                                                                            Dim at As Point = b.PointToScreen(New Point(2, 2))
                                                                            CallPrivate(b, "WndProc", Message.Create(b.Handle, &H7B, b.Handle, New IntPtr(at.X Or (at.Y << 16))))
                                                                            item.PerformClick()
                                                                            menu.Close()
                                                                        End Sub)
                                     Assert.Empty(t)
                                 End Sub
                    onStep(1, frm.TSM_List_Copy)
                    onStep(0, frm.TSM_List_CopyIns)
                    Assert.Equal({"80.0", "25.0", "80.0"}, Cells(frm, "txt_Temp").Take(3))
                    onStep(0, frm.TSM_List_Del)
                    Assert.Equal({"25.0", "80.0", ""}, Cells(frm, "txt_Temp").Take(3))
                    onStep(0, frm.TSM_List_Add)
                    Assert.Equal({"", "25.0", "80.0"}, Cells(frm, "txt_Temp").Take(3))
                    onStep(0, frm.TSM_List_Pase)
                    onStep(1, frm.TSM_List_Clera)
                    Assert.Equal({"80.0", "", "80.0"}, Cells(frm, "txt_Temp").Take(3))
                Finally
                    frm.Hide()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub Save_WritesWhatReopens()
        Run(Sub()
                Dim frm As FrmEditTri = OpenTri("trisave.pgm")
                Dim file As String = g_PgmData3.strPgmNameFull
                Try
                    frm.txt_PrgName.Text = "TRI 1"
                    frm.txt_PrgMemo.Text = "memo"
                    Type(Row(Of TextBox)(frm, "txt_Temp", 1), "60")
                    frm.cmb_Exit_Syori.SelectedIndex = 1
                    Dim texts = Answering(DialogResult.OK, Sub() frm.cmd_Save.PerformClick())
                    Assert.Empty(texts)
                    Assert.False(frm.GetBleChagePrg())
                Finally
                    frm.Hide()
                End Try
                frm = OpenTri("trisave.pgm".Replace("save", "x"))
                frm.Hide()
                OpenProgram(file)
                frm = P_Editor.My.MyProject.Forms.FrmEditTri
                Try
                    Assert.Equal("TRI 1", frm.txt_PrgName.Text)
                    Assert.Equal("memo", frm.txt_PrgMemo.Text)
                    Assert.Equal(1, frm.cmb_Exit_Syori.SelectedIndex)
                    Assert.Equal({"25.0", "60.0", ""}, Cells(frm, "txt_Temp").Take(3))
                Finally
                    frm.Hide()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub SaveAs_PgmAndJson()
        Run(Sub()
                Dim frm As FrmEditTri = OpenTri("trisaveas.pgm")
                Try
                    frm.txt_PrgName.Text = "TRI 2"
                    If g_Json Is Nothing Then g_Json = New clsJson() ' as the program's Startup makes it
                    Dim pgm As String = Scratch("trias.pgm"), json As String = Scratch("trias.json")
                    Dim texts = Answering(DialogResult.OK, Sub() Choosing({pgm}, Sub() frm.tsmFile_Save.PerformClick()))
                    Assert.Empty(texts)
                    Assert.Equal(pgm, g_PgmData3.strPgmNameFull)
                    Assert.Equal(gc_lngPGFileSize, New IO.FileInfo(pgm).Length)
                    texts = Answering(DialogResult.OK, Sub() Choosing({json}, Sub() frm.tsmFile_Save.PerformClick()))
                    Assert.Empty(texts)
                    Assert.Equal(pgm, g_PgmData3.strPgmNameFull)
                    Assert.Contains("TRI 2", IO.File.ReadAllText(json))
                Finally
                    frm.Hide()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub Graph_OpensAndReturns()
        Run(Sub()
                Dim frm As FrmEditTri = OpenTri()
                Try
                    Dim slopes = Function() {g_PgmData3.str_Data(1, enmPGDATA.TempK), g_PgmData3.str_Data(1, enmPGDATA.HumiK), g_PgmData3.str_Data(2, enmPGDATA.HumiK)}
                    Dim before = slopes()
                    Dim texts = Answering(DialogResult.OK, Sub() Meeting(Of frmPgmGraphInitTri)(Sub(f) f.OK_Button.PerformClick(), Sub() frm.cmd_Graph.PerformClick()))
                    Assert.Empty(texts)
                    Assert.True(frm.grb_GraphEdit.Visible)
                    Assert.False(frm.grb_List.Enabled)
                    texts = Answering(DialogResult.OK, Sub() frm.cmd_Ok.PerformClick())
                    Assert.Empty(texts)
                    Assert.False(frm.grb_GraphEdit.Visible)
                    Assert.True(frm.grb_List.Enabled)
                    Assert.Equal(before, slopes())
                Finally
                    frm.Hide()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub Print_DrawsPages()
        Run(Sub()
                Dim frm As FrmEditTri = OpenTri()
                Try
                    Dim texts = Answering(DialogResult.OK, Sub() frm.Cmd_Print.PerformClick())
                    ' The print dialog finds no printer here; the pages are drawn without it.
                    Assert.Single(texts)
                    Dim pages = PrintPages(frm.PrintDocument1)
                    Assert.Equal(3, pages.Count)
                Finally
                    frm.Hide()
                End Try
            End Sub)
    End Sub

    ''' <summary>
    ''' Raises the document's PrintPage for each page on an A4 landscape bitmap at 100 dpi, as a print
    ''' controller would: Mono's printing needs an installed printer, and there is none here.
    ''' </summary>
    Private Shared Function PrintPages(ByVal doc As Printing.PrintDocument) As List(Of Bitmap)
        Dim pages As New List(Of Bitmap)
        Dim e As Printing.PrintPageEventArgs
        Do
            pages.Add(New Bitmap(1169, 827))
            Dim g As Graphics = Graphics.FromImage(pages(pages.Count - 1))
            g.Clear(Color.White)
            e = New Printing.PrintPageEventArgs(g, New Rectangle(25, 25, 1119, 777), New Rectangle(0, 0, 1169, 827), Nothing)
            CallPrivate(doc, "OnPrintPage", e)
        Loop While e.HasMorePages AndAlso pages.Count < 20
        Return pages
    End Function
End Class
