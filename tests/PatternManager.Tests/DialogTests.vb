Imports Xunit
Imports P_Editor
Imports P_Editor.Module1

''' <summary>
''' The dialogs the editors share: initial settings (FrmInit), refrigerator setting (FrmRefSet,
''' FrmRefSetCustom) and time signals (FrmTimeSig) per step, and the language switch.
''' </summary>
Public Class DialogTests
    Implements IDisposable

    Private ReadOnly ini As String = IO.Path.Combine(InitFolder(), "P-Editor.ini")
    Private ReadOnly iniText As String
    Private ReadOnly before As PRG_Init

    ''' <summary>Behind the registry gate, from the settings as they were; Dispose puts them back.</summary>
    Public Sub New()
        SetRegistryValue("Software\FENBENOR\P-Editor", "PGEDIT", 1)
        If IO.File.Exists(ini) Then iniText = IO.File.ReadAllText(ini)
        before = g_PrgInit.PrgInit.Clone
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If iniText Is Nothing Then IO.File.Delete(ini) Else IO.File.WriteAllText(ini, iniText)
        Run(Sub()
                g_PrgInit.PrgInit = before.Clone
                g_PrgInit.PrgInitOrign = before.Clone
                g_PrgInit.SetLanguage()
            End Sub)
    End Sub

    ''' <summary>Opens a ThermoHygro program; the settings dialog after the open is answered by answer.</summary>
    Private Shared Function Opened(ByVal answer As Action(Of FrmInit)) As FrmEdit
        OpenProgram(WriteProgram(enmPGDATA_TYPE.ThermoHygro), answer)
        Return P_Editor.My.MyProject.Forms.FrmEdit
    End Function

    ''' <summary>Edit › initial settings in the editor, the dialog answered by answer.</summary>
    Private Shared Sub EditSettings(ByVal frm As FrmEdit, ByVal answer As Action(Of FrmInit))
        Meeting(Of FrmInit)(answer, Sub() frm.TSM_Edit_Chang.PerformClick())
    End Sub

    ''' <summary>Types text into the box's edit field key by key, as a user does.</summary>
    Private Shared Sub TypeInto(ByVal box As NumericUpDown, ByVal text As String)
        Dim edit As TextBox = box.Controls.OfType(Of TextBox)().Single()
        For i As Integer = 0 To text.Length
            edit.Text = text.Substring(0, i)
        Next
    End Sub

    ''' <summary>Profile-only data, a temperature span typed: OK answered and confirmed.</summary>
    Private Shared Function Typed(ByVal max As String, ByVal min As String) As Action(Of FrmInit)
        Return Sub(f)
                   f.optProfile.Checked = True
                   TypeInto(f.NUD_TempMax, max)
                   TypeInto(f.NUD_TempMin, min)
                   Dim texts = Answering(DialogResult.OK, Sub() f.cmd_Ok.PerformClick())
                   Assert.Equal(rm.getString("T_DETAIL_CHG"), texts.Single().Trim())
               End Sub
    End Function

    <Fact>
    Public Sub Init_SpanCheck_TakesTenApartAndNarrowsACloserSpanToTen()
        Run(Sub()
                ' 25.3 to 15.3 is exactly the 10 the dialog allows (a Single difference made it 9.999999).
                Opened(Typed("25.3", "15.3"))
                Assert.Equal({25.3F, 15.3F}, {New InitFile(ini).PrgInit.lngTempMax, New InitFile(ini).PrgInit.lngTempMin})
                ' A lower limit typed closer than 10 is pulled down to the upper limit less 10, then taken.
                Opened(Typed("40.0", "35.0"))
                Assert.Equal({40.0F, 30.0F}, {New InitFile(ini).PrgInit.lngTempMax, New InitFile(ini).PrgInit.lngTempMin})
            End Sub)
    End Sub

    <Fact>
    Public Sub Init_OkSavesAndTheEditorApplies_CancelRestores()
        Run(Sub()
                Dim result As DialogResult
                Dim frm As FrmEdit = Opened(Sub(f)
                                                f.optProfile.Checked = True
                                                TypeInto(f.NUD_TempMax, "120")
                                                f.GrB_TS.Controls.OfType(Of CheckBox)().Single(Function(c) c.Text = "3").Checked = True
                                                Answering(DialogResult.OK, Sub() f.cmd_Ok.PerformClick())
                                                result = f.DialogResult
                                            End Sub)
                Assert.Equal(DialogResult.OK, result)
                Dim saved As PRG_Init = New InitFile(ini).PrgInit
                Assert.Equal({120.0F, 1.0F}, {saved.lngTempMax, saved.lngPrgDataType})
                Assert.Equal("3", saved.strTS)
                ' The editor takes the settings: the time-signal cells open once a signal is chosen.
                Dim tson = CType(GetType(FrmEdit).GetField("txt_TSON", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm), TextBox())
                Assert.True(tson(0).Enabled)
                ' Cancel puts back what the dialog changed on the way (a left humidity box writes at once).
                Dim left As Single
                EditSettings(frm, Sub(f)
                                      TypeInto(f.NUD_TempMax, "150")
                                      TypeInto(f.NUD_HumiMax, "60")
                                      CallPrivate(f, "NumericUpDown_Leave", f.NUD_HumiMax, EventArgs.Empty)
                                      left = g_PrgInit.PrgInit.lngHumiMax
                                      f.cmd_Cancel.PerformClick()
                                  End Sub)
                Assert.Equal(60.0F, left)
                Assert.Equal({120.0F, 100.0F}, {g_PrgInit.PrgInit.lngTempMax, g_PrgInit.PrgInit.lngHumiMax})
                Assert.Equal(120.0F, New InitFile(ini).PrgInit.lngTempMax)
            End Sub)
    End Sub

    <Fact>
    Public Sub Init_ChangeType_ConvertsAThermoHygroProgram()
        Run(Sub()
                For Each kind In {enmPGDATA_TYPE.Custom, enmPGDATA_TYPE.Tri, enmPGDATA_TYPE.Mta}
                    g_PrgInit.PrgInit.lngHumi = 1
                    Dim frm As FrmEdit = Opened(Sub(f)
                                                    ' A setting changed and not yet saved: refused.
                                                    f.chk_Humi.Checked = False
                                                    Dim refused = Answering(DialogResult.OK, Sub() f.cmd_ChangeType.SelectedIndex = CInt(kind) - 2)
                                                    Assert.Equal(rm.getString("T_CHANGE_CHANBER3"), refused.Single().Trim())
                                                    Assert.Equal(rm.getString("CHAMBER_A"), f.txt_Chamber.Text)
                                                    f.chk_Humi.Checked = True
                                                    Answering(DialogResult.OK, Sub() f.cmd_Ok.PerformClick())
                                                End Sub)
                    ' Saved and unchanged (humidity on, refrigerators off): the type changes.
                    EditSettings(frm, Sub(f)
                                      Dim asked = Answering(DialogResult.OK, Sub() f.cmd_ChangeType.SelectedIndex = CInt(kind) - 2)
                                      Assert.Equal(rm.getString("T_CHANGE_CHANBER1") & vbCrLf & rm.getString("T_CHANGE_CHANBER2"), asked.Single())
                                      Answering(DialogResult.OK, Sub() f.cmd_Ok.PerformClick())
                                  End Sub)
                    Assert.Equal(CLng(kind), g_PrgInit.PrgInit.lngType)
                    Dim custom = P_Editor.My.MyProject.Forms.FrmEditCustom, tri = P_Editor.My.MyProject.Forms.FrmEditTri
                    Assert.Equal({kind = enmPGDATA_TYPE.Custom, kind = enmPGDATA_TYPE.Tri, kind = enmPGDATA_TYPE.Mta},
                                 {custom.Visible, tri.Visible, frm.Visible})
                    Dim steps As g_StruPgmData = If(kind = enmPGDATA_TYPE.Custom, g_PgmData2, If(kind = enmPGDATA_TYPE.Tri, g_PgmData3, g_PgmData1))
                    Assert.Equal({"25.0", "80.0"}, {steps.str_Data(1, enmPGDATA.Temp), steps.str_Data(2, enmPGDATA.Temp)})
                    custom.Hide()
                    tri.Hide()
                Next
                Assert.Equal(enmPGDATA_TYPE.Mta, P_Editor.My.MyProject.Forms.FrmEdit.PGDataType)
            End Sub)
    End Sub

    ''' <summary>A refrigerator dialog of type T opened as the editors open it, on a step holding "OFF,2".</summary>
    Private Shared Function RefSet(Of T As {Form, New})(ByVal answer As Action(Of Form)) As Form
        Dim dlg As New T With {.Tag = "OFF,2"}
        Meeting(Of T)(Sub(f) answer(f), Sub() dlg.ShowDialog())
        dlg.Dispose()
        Return dlg
    End Function

    <Fact>
    Public Sub RefSet_HandsBackManualAutoOrNothing()
        Run(Sub()
                OpenProgram(WriteProgram(enmPGDATA_TYPE.ThermoHygro))
                g_PrgInit.PrgInit.lngRefCnt = 2
                Dim manual As Action(Of Form) = Sub(f)
                                                    ' Each box offers blank, OFF and 1..3; the two units in use are open, the rest shut.
                                                    Dim boxes = {"cmb_Ref1", "cmb_Ref2", "cmb_Ref3"}.Select(Function(n) CType(GetControl(f, n), ComboBox)).ToList()
                                                    Assert.Equal({"", rm.getString("OFF_F"), "1", "2", "3"}, boxes(0).Items.Cast(Of String)())
                                                    Assert.Equal({rm.getString("OFF_F"), "2", "True", "False"}, {boxes(0).Text, boxes(1).Text, CStr(boxes(1).Enabled), CStr(boxes(2).Enabled)})
                                                    boxes(1).SelectedIndex = 4
                                                    CType(GetControl(f, "OK_Button"), Button).PerformClick()
                                                End Sub
                Dim auto As Action(Of Form) = Sub(f)
                                                  CType(GetControl(f, "opt_RefSet_Auto"), RadioButton).Checked = True
                                                  CType(GetControl(f, "OK_Button"), Button).PerformClick()
                                              End Sub
                Dim cancel As Action(Of Form) = Sub(f) CType(GetControl(f, "Cancel_Button"), Button).PerformClick()
                For Each dialog In {New Func(Of Action(Of Form), Form)(AddressOf RefSet(Of FrmRefSet)), AddressOf RefSet(Of FrmRefSetCustom)}
                    Dim d As Form = dialog(manual)
                    Assert.Equal({"OFF,3", "OK"}, {CStr(d.Tag), d.DialogResult.ToString})
                    d = dialog(auto)
                    Assert.Equal({rm.getString("AUTO_F"), "OK"}, {CStr(d.Tag), d.DialogResult.ToString})
                    d = dialog(cancel)
                    Assert.Equal({"OFF,2", "Cancel"}, {CStr(d.Tag), d.DialogResult.ToString})
                Next
            End Sub)
    End Sub

    ''' <summary>FrmTimeSig with the settings' signals 1, 3 and 16; tag is the step's "on|off" columns 27 and 28.</summary>
    Private Shared Function TimeSig(ByVal tag As String, ByVal answer As Action(Of List(Of CheckBox))) As String
        g_PrgInit.PrgInit.strTS = "1,3,16"
        Using dlg As New FrmTimeSig With {.Tag = tag}
            Meeting(Of FrmTimeSig)(Sub(f)
                                       ' Box 0 is "none", 1-16 the ON row and 17-32 the OFF row.
                                       answer(f.Controls.OfType(Of CheckBox)().OrderBy(Function(c) CInt(c.Tag)).ToList())
                                       f.OK_Button.PerformClick()
                                   End Sub, Sub() dlg.ShowDialog())
            Return CStr(dlg.Tag)
        End Using
    End Function

    <Fact>
    Public Sub TimeSig_HandsBackOnAndOffSignals()
        Run(Sub()
                ' Only the settings' signals open; the step's columns check their boxes.
                Assert.Equal("1,16|3", TimeSig("1|3", Sub(boxes)
                                                          Assert.Equal({0, 1, 3, 16, 17, 19, 32}, boxes.Where(Function(c) c.Enabled).Select(Function(c) CInt(c.Tag)))
                                                          Assert.Equal({1, 19}, boxes.Where(Function(c) c.Checked).Select(Function(c) CInt(c.Tag)))
                                                          boxes(16).Checked = True
                                                      End Sub))
                ' ON and OFF of one signal exclude each other; an open signal left unchecked is handed back as off.
                Assert.Equal("3|1,16", TimeSig("1|3", Sub(boxes)
                                                          boxes(17).Checked = True
                                                          boxes(3).Checked = True
                                                          Assert.False(boxes(1).Checked Or boxes(19).Checked)
                                                      End Sub))
                ' "None" clears every signal: all of them off.
                Assert.Equal("|1,3,16", TimeSig("1,3|16", Sub(boxes) boxes(0).Checked = True))
            End Sub)
    End Sub

    <Fact>
    Public Sub Language_SwitchWritesTheFileAndTheResourceSet_EachEditor()
        Run(Sub()
                g_PrgInit.PrgInit.lngLang = enmLANG.Japanese
                g_PrgInit.SetLanguage()
                For Each kind In {enmPGDATA_TYPE.ThermoHygro, enmPGDATA_TYPE.Custom, enmPGDATA_TYPE.Tri}
                    Dim file As String = WriteProgram(kind)
                    ' (A Custom program read under other chambers' pressure settings reports its corrections.)
                    Answering(DialogResult.OK, Sub() OpenProgram(file))
                    For Each lang In {enmLANG.English, enmLANG.Japanese}
                        Dim my = P_Editor.My.MyProject.Forms
                        Dim item As ToolStripMenuItem = If(kind = enmPGDATA_TYPE.Custom, If(lang = enmLANG.English, my.FrmEditCustom.TSM_Language_E, my.FrmEditCustom.TSM_Language_J),
                                                        If(kind = enmPGDATA_TYPE.Tri, If(lang = enmLANG.English, my.FrmEditTri.TSM_Language_E, my.FrmEditTri.TSM_Language_J),
                                                           If(lang = enmLANG.English, my.FrmEdit.TSM_Language_E, my.FrmEdit.TSM_Language_J)))
                        ' Confirmed first; the editor reloads and asks for the program again (chosen; its settings cancelled).
                        Dim texts = Answering(DialogResult.OK, Sub() Choosing({file}, Sub() Meeting(Of FrmInit)(Sub(f) f.cmd_Cancel.PerformClick(), Sub() item.PerformClick())))
                        Assert.Equal(If(lang = enmLANG.English, "表示言語を切り替えます。よろしいですか？", "The display language will be changed. Continue?"), texts(0))
                        Assert.Equal(CLng(lang), New InitFile(ini).PrgInit.lngLang)
                        Dim editor As Form = If(kind = enmPGDATA_TYPE.Custom, CType(my.FrmEditCustom, Form), If(kind = enmPGDATA_TYPE.Tri, CType(my.FrmEditTri, Form), my.FrmEdit))
                        Assert.True(editor.Visible)
                        Assert.Equal(If(lang = enmLANG.English, "File(&F)", "ファイル(&F)"), CType(editor.Controls.OfType(Of MenuStrip)().First().Items(0), ToolStripMenuItem).Text)
                    Next
                Next
            End Sub)
    End Sub
End Class
