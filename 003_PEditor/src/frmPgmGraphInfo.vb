''' <summary>
''' A modal dialog that edits the detail settings of one program step: the refrigeration selection,
''' soak, sample with deviation limits, pause, wind, heater, dehumidifier, auxiliary humidifier,
''' auto drain, time signals, vent and inert values. On load it reads the feature flags in
''' g_PrgInit, fills each combo box with ranges from g_PgmData1.HedDBInf, selects the values held in
''' g_GDNow, and builds the 33 time-signal check boxes at run time. The caller sets Tag to the step
''' index before showing the form, because OK calls SetUndo and then writes the chosen indexes into
''' g_GD(j).GDI(Tag) for j = 2, 1, 0. The lngPress flag switches between two layouts, each showing a
''' different group of controls. DialogResult tells the caller whether anything was stored.
''' </summary>
Public Class frmPgmGraphInfo

    ''' <summary>
    ''' Filled by Load with 33 boxes: index 0 is the "none" box, 1 to 16 are the ON boxes for
    ''' signals 1 to 16, and 17 to 32 are the OFF boxes, so the OFF box of signal n is n + 16.
    ''' </summary>
    Private Chk_Sig(32) As CheckBox
    Private Lab_Sig(16) As Label

    ''' <summary>
    ''' Load looks these up by name as Lab_Ref1 to Lab_Ref4 (RefInf_H) and cmb_Ref1 to cmb_Ref4
    ''' (RefInf); only the first lngRefCnt pairs are enabled, read or written.
    ''' </summary>
    Private RefInf_H(3) As Label
    Private RefInf(3) As ComboBox


    ''' <summary>
    ''' Positions applied by Load: the _Humi set when lngPress is not 1, the _Press set when it is
    ''' 1. The press layout moves the time-signal group up by 50 (138 to 88) and shortens the form
    ''' by the same 50 (320 to 270).
    ''' </summary>
    Const gc_intSoakLabLeft_Humi As Integer = 439
    Const gc_intSoakCmbLeft_Humi As Integer = 513
    Const gc_intPauseLabLeft_Humi As Integer = 591
    Const gc_intPauseCmbLeft_Humi As Integer = 664
    Const gc_intSoakLabLeft_Press As Integer = 162
    Const gc_intSoakCmbLeft_Press As Integer = 235
    Const gc_intPauseLabLeft_Press As Integer = 307
    Const gc_intPauseCmbLeft_Press As Integer = 381
    Const gc_intTSTop_Humi As Integer = 138
    Const gc_intTSTop_Press As Integer = 88
    Const gc_intHeight_Humi As Integer = 320
    Const gc_intHeight_Press As Integer = 270

    ''' <summary>
    ''' Copies the enabled controls into step Tag of all three g_GD arrays. A field is written only
    ''' when its feature flag is 1, so features that are off keep their stored values. On an
    ''' exception the message is shown, the dialog stays open and DialogResult is not set, but
    ''' arrays written before the failure keep their new values.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim i As Integer
        Dim j As Integer
        Dim boolTS As Boolean
        boolTS = False

        Dim boolRef As Boolean
        Dim boolSample As Boolean
        Dim boolWind As Boolean
        Dim boolHeater As Boolean
        Dim boolDehu As Boolean
        Dim boolSubHu As Boolean
        Dim boolAutoDrain As Boolean
        Dim strRef As String
        boolRef = (g_PrgInit.PrgInit.lngRef = 1) ' 冷凍器使用可?
        boolSample = (g_PrgInit.PrgInit.lngSample = 1) ' サンプル使用可?
        boolWind = (g_PrgInit.PrgInit.lngWind = 1) ' 送風機使用可?
        boolHeater = (g_PrgInit.PrgInit.lngHeater = 1) ' ヒータ使用可?
        boolDehu = (g_PrgInit.PrgInit.lngDehu = 1) ' 除湿機使用可?
        boolSubHu = (g_PrgInit.PrgInit.lngSubHu = 1) ' 補助加湿器使用可?
        boolAutoDrain = (g_PrgInit.PrgInit.lngAutoDrain = 1) ' 自動排水機能使用可?

        ' Time signals count as usable only when strTS is neither empty nor the localized OFF
        ' text.
        Dim boolTSChk As Boolean = ((g_PrgInit.PrgInit.strTS <> "") AndAlso (g_PrgInit.PrgInit.strTS <> rm.getString("OFF_F"))) ' タイムシグナル使用可?

        Dim boolPressUse As Boolean
        boolPressUse = (g_PrgInit.PrgInit.lngPress = 1) ' 湿度温度同時制御

        Try
            Call SetUndo()
            ' Every pass reads the same controls, so g_GD(2), g_GD(1) and g_GD(0) receive
            ' identical values for this step.
            For j = 2 To 0 Step -1
                With g_GD(j).GDI(CInt(Me.Tag))
                    If boolRef = True Then
                        ' Auto stores the AUTO_F text. Manual joins the first lngRefCnt selections
                        ' with commas; for example, two combos showing "3" and "5" give "3,5".
                        If Me.opt_RefSet_Auto.Checked = True Then
                            strRef = rm.getString("AUTO_F")
                        Else
                            Dim s As String
                            strRef = ""
                            For i = 0 To g_PrgInit.PrgInit.lngRefCnt - 1
                                ' Index 0 is the blank entry. A blank selection falls back to item
                                ' 1, the first value of the lngRefMin range, which shows as the
                                ' OFF text when lngRefMin is 0.
                                s = Me.RefInf(i).Items(Me.RefInf(i).SelectedIndex)
                                If s = "" Then
                                    s = Me.RefInf(i).Items(1)
                                End If
                                strRef = strRef & s & ","
                            Next i
                            ' Removes the trailing comma. This needs lngRefCnt of at least 1; with
                            ' an empty strRef, Left receives -1 and throws, and the Catch reports
                            ' the error.
                            strRef = Microsoft.VisualBasic.Left(strRef, strRef.Length - 1)
                        End If
                        .strRef = strRef
                    End If

                    ' Stores combo indexes rather than text: 0 is blank, 1 is ON and 2 is OFF,
                    ' matching the item order Load builds.
                    .intSoak = Me.cmb_Soak.SelectedIndex
                    If boolSample = True Then
                        .intSample = Me.cmb_Sample.SelectedIndex
                        ' Index 2 is the OFF entry. When sample is OFF the deviation limits are
                        ' not saved, so the previously stored limits remain.
                        If Me.cmb_Sample.SelectedIndex <> 2 Then
                            .sngDevMax = Me.NUD_DevMax.Value
                            .sngDevMin = Me.NUD_DevMin.Value
                        End If
                    End If

                    .intPause = Me.cmb_Pause.SelectedIndex
                    If boolWind = True Then
                        .intWind = Me.cmb_Wind.SelectedIndex
                    End If
                    If boolHeater = True Then
                        .intHeater = Me.cmb_Heater.SelectedIndex
                    End If
                    If boolDehu = True Then
                        .intDehu = Me.cmb_Dehu.SelectedIndex
                    End If
                    If boolSubHu = True Then
                        .intSubHu = Me.cmb_SubHu.SelectedIndex
                    End If
                    If boolAutoDrain = True Then
                        .intAutoDrain = Me.cmb_AutoDrain.SelectedIndex
                    End If

                    If boolTSChk = True Then
                        For i = 1 To 16
                            ' An enabled signal whose ON box is not checked is saved as 2 even
                            ' when its OFF box is unchecked, unless the none box is checked.
                            ' Disabled signals, and all signals when none is checked, are saved as 0.
                            If Me.Chk_Sig(i).Checked = True And Me.Chk_Sig(i).Enabled = True Then
                                .intTS(i) = 1
                                boolTS = True
                            ElseIf Me.Chk_Sig(i + 16).Checked = True And Me.Chk_Sig(i + 16).Enabled = True Then
                                .intTS(i) = 2
                                boolTS = True
                            ElseIf Me.Chk_Sig(i + 16).Enabled = True And Me.Chk_Sig(0).Checked = False Then
                                .intTS(i) = 2
                                boolTS = True
                            Else
                                .intTS(i) = 0
                            End If
                        Next i
                        ' intTS(0) is 0 whenever some signal got 1 or 2, so it is 1 only when no
                        ' signal is enabled or the none box is checked.
                        If boolTS = True Then
                            .intTS(0) = 0
                        Else
                            .intTS(0) = 1
                        End If
                    End If

                    If boolPressUse = True Then
                        .intVent = Me.cmb_Vent.SelectedIndex
                        ' Inert values are saved only when the stored intPressCtrl of this step is
                        ' 4, the same test Load uses to fill and enable the inert controls.
                        If .intPressCtrl = 4 Then
                            .intInertCnt = Me.NUD_InertCnt.Value
                            .intInertMax = Me.NUD_InertMax.Value
                            .intInertMin = Me.NUD_InertMin.Value
                        End If
                    End If
                End With
            Next j

            ' OK tells the caller that g_GD was changed and an undo point was recorded.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Leaves g_GD untouched; SetUndo runs only on the OK path.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills every control from g_GDNow. Combo SelectedIndex values are assigned straight from the
    ''' stored indexes, so an index beyond the item count throws. The Catch then shows the message,
    ''' and any setup after that point is skipped.
    ''' </summary>
    Private Sub frmPgmGraphInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim i As Integer
            Dim j As Integer
            Dim intTemp As Integer
            Dim strTemp As String
            Dim strArray() As String
            Dim boolTSChk As Boolean
            Dim boolChk As Boolean

            Dim boolRef As Boolean
            Dim boolSample As Boolean
            Dim boolWind As Boolean
            Dim boolHeater As Boolean
            Dim boolDehu As Boolean
            Dim boolSubHu As Boolean
            Dim boolAutoDrain As Boolean
            Dim boolPressUse As Boolean
            boolChk = False

            boolRef = (g_PrgInit.PrgInit.lngRef = 1) ' 冷凍器使用可?
            boolSample = (g_PrgInit.PrgInit.lngSample = 1) ' サンプル使用可?
            boolWind = (g_PrgInit.PrgInit.lngWind = 1) ' 送風機使用可?
            boolHeater = (g_PrgInit.PrgInit.lngHeater = 1) ' ヒータ使用可?
            boolDehu = (g_PrgInit.PrgInit.lngDehu = 1) ' 除湿機使用可?
            boolSubHu = (g_PrgInit.PrgInit.lngSubHu = 1) ' 補助加湿器使用可?
            boolAutoDrain = (g_PrgInit.PrgInit.lngAutoDrain = 1) ' 自動排水使用可?
            boolTSChk = ((g_PrgInit.PrgInit.strTS <> "") AndAlso (g_PrgInit.PrgInit.strTS <> rm.getString("OFF_F"))) ' タイムシグナル使用可?

            boolPressUse = (g_PrgInit.PrgInit.lngPress = 1) ' 湿度温度同時制御

            strTemp = Me.Tag

            Me.Text = rm.getString("DET_SEL")

            ' 冷凍設定
            Me.grb_Ref.Text = rm.getString("REF")
            Me.grb_RefSet.Text = rm.getString("REF_SET")
            Me.opt_RefSet_Auto.Text = rm.getString("REF_AUTO")
            Me.opt_RefSet_Manu.Text = rm.getString("REF_MANU")
            Me.grb_RefManu.Text = rm.getString("REF_MANUSET")

            ' さらし時間
            Me.Lab_Soak.Text = rm.getString("SOAK")

            Me.GrB_TS.Text = rm.getString("TS")
            Me.Lab_Nasi.Text = rm.getString("NAS")
            Me.Lab_ON.Text = rm.getString("ON_F")
            Me.Lab_OFF.Text = rm.getString("OFF_F")
            Me.OK_Button.Text = "OK"
            Me.Cancel_Button.Text = rm.getString("CANCEL")
            Me.Lab_Sample.Text = rm.getString("SAMPLE")
            Me.Lab_DevMax.Text = rm.getString("DEVMAX")
            Me.Lab_DevMin.Text = rm.getString("DEVMIN")
            Me.Lab_Pause.Text = rm.getString("PAUSE")
            Me.Lab_Wind.Text = rm.getString("WIND")
            Me.Lab_Heater.Text = rm.getString("HEATER")
            Me.Lab_Dehu.Text = rm.getString("DEHU")
            Me.Lab_SubHu.Text = rm.getString("SUBHU")
            Me.Lab_AutoDrain.Text = rm.getString("AUTODRAIN")
            Me.Lab_Vent.Text = rm.getString("VENT")
            Me.Lab_InertCnt.Text = rm.getString("INERTCNT")
            Me.Lab_InertMax.Text = rm.getString("INERTMAX")
            Me.Lab_InertMin.Text = rm.getString("INERTMIN")
            Me.grb_Inert.Text = rm.getString("INERT")

            ' GetControl finds the controls by name, so Lab_Ref1 to Lab_Ref4 and cmb_Ref1 to
            ' cmb_Ref4 must exist on the form.
            For i = 0 To 3
                Me.RefInf_H(i) = GetControl(Me, "Lab_Ref" & (i + 1).ToString)
                Me.RefInf(i) = GetControl(Me, "cmb_Ref" & (i + 1).ToString)
            Next i

            For i = 0 To 3
                Me.RefInf_H(i).Text = rm.getString("REF") & (i + 1).ToString
            Next i

            ' All four pairs start disabled. When the refrigeration flag is set, the first
            ' lngRefCnt pairs are enabled again below.
            For i = 0 To 3
                Me.RefInf_H(i).Enabled = False
                Me.RefInf(i).Enabled = False
            Next i

            If boolRef = False Then
                Me.grb_Ref.Enabled = False
            Else
                Me.grb_Ref.Enabled = True
                For i = 0 To 3
                    ' Each list is a blank entry followed by lngRefMin to lngRefMax, with 0 shown
                    ' as the OFF text. For example, min 0 and max 3 give "", OFF, "1", "2", "3",
                    ' so value k sits at index k - lngRefMin + 1. The result of GetRefSetIndex is
                    ' used as an index into this list.
                    Me.RefInf(i).Items.Add("")
                    For j = g_PgmData1.HedDBInf.lngRefMin To g_PgmData1.HedDBInf.lngRefMax
                        If j = 0 Then
                            Me.RefInf(i).Items.Add(rm.getString("OFF_F"))
                        Else
                            Me.RefInf(i).Items.Add(j.ToString)
                        End If
                    Next j
                    Me.RefInf(i).SelectedIndex = 0
                    Me.RefInf_H(i).Enabled = False
                    Me.RefInf(i).Enabled = False
                Next i
                For i = 0 To g_PrgInit.PrgInit.lngRefCnt - 1
                    Me.RefInf_H(i).Enabled = True
                    Me.RefInf(i).Enabled = True
                Next i
                ' An empty or AUTO_F strRef selects Auto. Any other text is split on commas and
                ' mapped to indexes. Parts beyond lngRefCnt are ignored, and combos with no
                ' matching part stay on the blank entry.
                If g_GDNow.strRef <> "" AndAlso g_GDNow.strRef <> rm.getString("AUTO_F") Then
                    Me.opt_RefSet_Manu.Checked = True
                    Me.grb_RefManu.Enabled = True
                    strArray = g_GDNow.strRef.Split(CChar(","))
                    For i = 0 To strArray.Length - 1
                        If i >= g_PrgInit.PrgInit.lngRefCnt Then
                            Exit For
                        End If
                        Me.RefInf(i).SelectedIndex = GetRefSetIndex(strArray(i), g_PgmData1.HedDBInf.lngRefMin, g_PgmData1.HedDBInf.lngRefMax)
                    Next i
                Else
                    Me.opt_RefSet_Auto.Checked = True
                    Me.grb_RefManu.Enabled = False
                    For i = 0 To g_PrgInit.PrgInit.lngRefCnt - 1
                        Me.RefInf(i).SelectedIndex = 0
                    Next i
                End If
            End If
            ' The handlers are attached only after the option buttons are set above, so that setup
            ' does not run RefSet_CheckedChanged and reset the selections just loaded.
            AddHandler opt_RefSet_Auto.CheckedChanged, AddressOf RefSet_CheckedChanged
            AddHandler opt_RefSet_Manu.CheckedChanged, AddressOf RefSet_CheckedChanged

            ' The item order blank, ON, OFF (indexes 0, 1, 2) is the same order OK reads back from
            ' SelectedIndex.
            With Me.cmb_Soak
                .Items.Add("")
                .Items.Add(rm.getString("ON_F"))
                .Items.Add(rm.getString("OFF_F"))
                .SelectedIndex = g_GDNow.intSoak
            End With
            If boolSample = False Then
                Me.cmb_Sample.Enabled = False
                Me.NUD_DevMax.Enabled = False
                Me.NUD_DevMin.Enabled = False
                ' Setting Text to empty blanks the NumericUpDown display without changing its
                ' Value.
                Me.NUD_DevMax.Text = ""
                Me.NUD_DevMin.Text = ""
            Else
                Me.cmb_Sample.Enabled = True
                Me.NUD_DevMax.Enabled = True
                Me.NUD_DevMin.Enabled = True
                With Me.cmb_Sample
                    .Items.Add("")
                    .Items.Add(rm.getString("ON_F"))
                    .Items.Add(rm.getString("OFF_F"))
                    ' Assigning SelectedIndex also raises cmb_Sample_SelectedIndexChanged, which
                    ' sets the limit controls before the lines below run.
                    .SelectedIndex = g_GDNow.intSample
                End With
                If g_GDNow.intSample = 2 Then
                    Me.NUD_DevMax.Text = ""
                    Me.NUD_DevMin.Text = ""
                Else
                    ' NumericUpDown throws when Value falls outside its Minimum and Maximum, so
                    ' the stored limits must lie within the designer range.
                    Me.NUD_DevMax.Value = g_GDNow.sngDevMax
                    Me.NUD_DevMin.Value = g_GDNow.sngDevMin
                End If
            End If
            With Me.cmb_Pause
                .Items.Add("")
                .Items.Add(rm.getString("ON_F"))
                .Items.Add(rm.getString("OFF_F"))
                .SelectedIndex = g_GDNow.intPause
            End With

            If boolWind = False Then
                Me.cmb_Wind.Enabled = False
            Else
                Me.cmb_Wind.Enabled = True
                With Me.cmb_Wind
                    .Items.Add("")
                    For intTemp = g_PgmData1.HedDBInf.lngWindMin To g_PgmData1.HedDBInf.lngWindMax
                        ' Str puts a leading space before positive numbers and Trim removes it.
                        ' The stored index maps to the value lngWindMin + index - 1; for example,
                        ' min 1 and index 3 give "3".
                        .Items.Add(Trim(Str(intTemp)))
                    Next intTemp
                    .SelectedIndex = g_GDNow.intWind
                End With
            End If

            If boolHeater = False Then
                Me.cmb_Heater.Enabled = False
            Else
                Me.cmb_Heater.Enabled = True
                With Me.cmb_Heater
                    .Items.Add("")
                    For intTemp = g_PgmData1.HedDBInf.lngHeaterMin To g_PgmData1.HedDBInf.lngHeaterMax
                        .Items.Add(Trim(Str(intTemp)))
                    Next intTemp
                    .SelectedIndex = g_GDNow.intHeater
                End With
            End If

            If boolDehu = False Then
                Me.cmb_Dehu.Enabled = False
            Else
                Me.cmb_Dehu.Enabled = True
                With Me.cmb_Dehu
                    .Items.Add("")
                    ' Here the range starts at index 2, after blank and AUTO. For example, min 0
                    ' and max 2 give "", AUTO, OFF, "1", "2".
                    .Items.Add(rm.getString("AUTO_F"))
                    For intTemp = g_PgmData1.HedDBInf.lngDehuMin To g_PgmData1.HedDBInf.lngDehuMax
                        If intTemp = 0 Then
                            .Items.Add(rm.getString("OFF_F"))
                        Else
                            .Items.Add(Trim(Str(intTemp)))
                        End If
                    Next intTemp
                    .SelectedIndex = g_GDNow.intDehu
                End With
            End If

            If boolSubHu = False Then
                Me.cmb_SubHu.Enabled = False
            Else
                Me.cmb_SubHu.Enabled = True
                With Me.cmb_SubHu
                    .Items.Add("")
                    .Items.Add(rm.getString("AUTO_F"))
                    For intTemp = g_PgmData1.HedDBInf.lngSubHuMin To g_PgmData1.HedDBInf.lngSubHuMax
                        If intTemp = 0 Then
                            .Items.Add(rm.getString("OFF_F"))
                        Else
                            .Items.Add(Trim(Str(intTemp)))
                        End If
                    Next intTemp
                    .SelectedIndex = g_GDNow.intSubHu
                End With
            End If

            If boolAutoDrain = False Then
                Me.cmb_AutoDrain.Enabled = False
            Else
                Me.cmb_AutoDrain.Enabled = True
                With Me.cmb_AutoDrain
                    .Items.Add("")
                    .Items.Add(rm.getString("ON_F"))
                    .Items.Add(rm.getString("OFF_F"))
                    .SelectedIndex = g_GDNow.intAutoDrain
                End With
            End If

            ' Any existing boxes are removed from GrB_TS and disposed before new ones are created,
            ' so repeated loads do not stack duplicate controls.
            For i = 0 To 32
                If Me.GrB_TS.Controls.Contains(Chk_Sig(i)) = True Then
                    Me.GrB_TS.Controls.Remove(Chk_Sig(i))
                    Me.Chk_Sig(i).Dispose()
                End If
                Me.Chk_Sig(i) = New CheckBox
                Me.Controls.Add(Me.Chk_Sig(i))
                With Me.Chk_Sig(i)
                    If i = 0 Then
                        .Top = 36 + 2 * 24
                        .Left = 60
                        .Enabled = boolTSChk
                        .Width = 60
                        .Text = rm.getString("NAS")
                    Else
                        ' Signals 1 to 16 fill row top 36 and signals 17 to 32 fill row top 60.
                        ' For example, i = 20 gives (19 \ 16) = 1, so top is 60, and 19 Mod 16 =
                        ' 3, so left is 180 and the text is 20 Mod 16 = 4. The none box sits at
                        ' top 84.
                        .Top = 36 + ((i - 1) \ 16) * 24
                        .Left = 60 + ((i - 1) Mod 16) * 40
                        ' Signal boxes start disabled; only those listed in strTS are enabled
                        ' below. The none box is enabled only when time signals are usable.
                        .Enabled = False
                        .Width = 40
                        .Text = IIf((i Mod 16) = 0, 16, i Mod 16)
                    End If
                    .Height = 15
                    .TabIndex = i
                    .Tag = i
                    .BringToFront()
                    .Checked = False
                    ' Setting Parent moves the box from the form into GrB_TS, so the Top and Left
                    ' values above are relative to the group box.
                    .Parent = Me.GrB_TS
                    AddHandler .CheckedChanged, AddressOf _
            Me.CheckBox_CheckedChanged
                End With
            Next i
            Me.Lab_Nasi.Visible = False
            ' After the loop i is 33, so the none box gets TabIndex 34 and comes after every
            ' signal box in the tab order.
            If i <> 0 Then
                Me.Chk_Sig(0).TabIndex = i + 1
            End If

            ' strTS is a comma list of signal numbers. Each numeric entry from 1 to 16 enables
            ' both its ON box and its OFF box, and any other entry is ignored. For example, "2,5"
            ' enables boxes 2, 18, 5 and 21.
            strArray = g_PrgInit.PrgInit.strTS.Split(CChar(","))
            For i = 0 To strArray.Length - 1
                If IsNumeric(strArray(i)) = True Then
                    If CDbl(strArray(i)) >= 1 AndAlso CDbl(strArray(i)) <= 16 Then
                        Me.Chk_Sig(CInt(strArray(i))).Enabled = True
                        Me.Chk_Sig(CDbl(strArray(i)) + 16).Enabled = True
                    End If
                End If
            Next i

            ' Checking a box here raises CheckBox_CheckedChanged, which clears the partner box and
            ' the none box. If no enabled box matches the stored array, the none box is checked so
            ' that exactly one state is shown.
            If g_GDNow.intTS Is Nothing Then
                Me.Chk_Sig(0).Checked = True
            Else
                If g_GDNow.intTS(0) = 1 Then
                    Me.Chk_Sig(0).Checked = True
                Else
                    For i = 1 To 16
                        Select Case g_GDNow.intTS(i)
                            Case 1
                                If Me.Chk_Sig(i).Enabled = True Then
                                    Me.Chk_Sig(i).Checked = True
                                    boolChk = True
                                End If
                            Case 2
                                If Me.Chk_Sig(i + 16).Enabled = True Then
                                    Me.Chk_Sig(i + 16).Checked = True
                                    boolChk = True
                                End If
                        End Select
                    Next i
                    If boolChk = False Then
                        Me.Chk_Sig(0).Checked = True
                    End If
                End If
            End If

            ' Flag not 1: vent and inert are disabled and the inert fields are blanked; the Humi
            ' layout constants are applied.
            If boolPressUse = False Then
                ' 加湿温度制御
                Me.cmb_Vent.Enabled = False
                Me.grb_Inert.Enabled = False
                Me.Lab_Soak.Left = gc_intSoakLabLeft_Humi
                Me.cmb_Soak.Left = gc_intSoakCmbLeft_Humi
                Me.Lab_Pause.Left = gc_intPauseLabLeft_Humi
                Me.cmb_Pause.Left = gc_intPauseCmbLeft_Humi
                Me.GrB_TS.Top = gc_intTSTop_Humi
                Me.Height = gc_intHeight_Humi
                Me.NUD_InertCnt.Text = ""
                Me.NUD_InertMax.Text = ""
                Me.NUD_InertMin.Text = ""

            Else
                ' 湿度,温度制御
                Me.cmb_Vent.Enabled = True
                Me.grb_Inert.Enabled = True
                Me.Lab_Soak.Left = gc_intSoakLabLeft_Press
                Me.cmb_Soak.Left = gc_intSoakCmbLeft_Press
                Me.Lab_Pause.Left = gc_intPauseLabLeft_Press
                Me.cmb_Pause.Left = gc_intPauseCmbLeft_Press
                Me.GrB_TS.Top = gc_intTSTop_Press
                Me.Height = gc_intHeight_Press
                With Me.cmb_Vent
                    .Items.Add("")
                    .Items.Add(rm.getString("ON_F"))
                    .Items.Add(rm.getString("OFF_F"))
                    .SelectedIndex = g_GDNow.intVent
                End With
                ' Inert bounds come from lngPressMin and lngPressMax. A stored value outside them
                ' is clamped, because assigning an out-of-range Value throws; for example, range 0
                ' to 100 and stored 120 give 100. The count is assigned through Text and is not
                ' clamped.
                If g_GDNow.intPressCtrl = 4 Then
                    Me.grb_Inert.Enabled = True
                    Me.NUD_InertCnt.Text = g_GDNow.intInertCnt
                    Me.NUD_InertMax.Maximum = g_PrgInit.PrgInit.lngPressMax
                    Me.NUD_InertMax.Minimum = g_PrgInit.PrgInit.lngPressMin
                    If Me.NUD_InertMax.Maximum < g_GDNow.intInertMax Then
                        Me.NUD_InertMax.Value = g_PrgInit.PrgInit.lngPressMax
                    ElseIf Me.NUD_InertMax.Minimum > g_GDNow.intInertMax Then
                        Me.NUD_InertMax.Value = g_PrgInit.PrgInit.lngPressMin
                    Else
                        Me.NUD_InertMax.Value = g_GDNow.intInertMax
                    End If
                    Me.NUD_InertMin.Maximum = g_PrgInit.PrgInit.lngPressMax
                    Me.NUD_InertMin.Minimum = g_PrgInit.PrgInit.lngPressMin
                    If Me.NUD_InertMin.Maximum < g_GDNow.intInertMin Then
                        Me.NUD_InertMin.Value = g_PrgInit.PrgInit.lngPressMax
                    ElseIf Me.NUD_InertMin.Minimum > g_GDNow.intInertMin Then
                        Me.NUD_InertMin.Value = g_PrgInit.PrgInit.lngPressMin
                    Else
                        Me.NUD_InertMin.Value = g_GDNow.intInertMin
                    End If
                Else
                    Me.grb_Inert.Enabled = False
                    Me.NUD_InertCnt.Text = ""
                    Me.NUD_InertMax.Text = ""
                    Me.NUD_InertMin.Text = ""
                End If
            End If

            ' Visibility depends only on the press flag and is independent of the Enabled settings
            ' made above. Sample, wind, heater, dehumidifier, auxiliary humidifier, auto drain and
            ' the refrigeration group are shown without press; vent and the inert group are shown
            ' with it.
            Lab_Sample.Visible = Not boolPressUse
            cmb_Sample.Visible = Not boolPressUse
            Lab_DevMax.Visible = Not boolPressUse
            NUD_DevMax.Visible = Not boolPressUse
            Lab_DevMin.Visible = Not boolPressUse
            NUD_DevMin.Visible = Not boolPressUse

            Lab_Vent.Visible = boolPressUse
            cmb_Vent.Visible = boolPressUse
            Lab_Wind.Visible = Not boolPressUse
            cmb_Wind.Visible = Not boolPressUse
            Lab_Heater.Visible = Not boolPressUse
            cmb_Heater.Visible = Not boolPressUse
            Lab_Dehu.Visible = Not boolPressUse
            cmb_Dehu.Visible = Not boolPressUse
            Lab_SubHu.Visible = Not boolPressUse
            cmb_SubHu.Visible = Not boolPressUse
            Lab_AutoDrain.Visible = Not boolPressUse
            cmb_AutoDrain.Visible = Not boolPressUse
            grb_Ref.Visible = Not boolPressUse

            grb_Inert.Visible = boolPressUse

            ' Decimal places come from the header formats: the temperature format for the
            ' deviation limits and the press format for the inert limits.
            Me.NUD_DevMax.DecimalPlaces = g_PgmData1.HedDBInf.lngTempFormat
            Me.NUD_DevMin.DecimalPlaces = g_PgmData1.HedDBInf.lngTempFormat
            Me.NUD_InertMax.DecimalPlaces = g_PgmData1.HedDBInf.lngPressFormat
            Me.NUD_InertMin.DecimalPlaces = g_PgmData1.HedDBInf.lngPressFormat

            ' The font is taken from the FONT_DEF resource at 9 points; controls that inherit the
            ' form font change with it.
            Me.Font = New System.Drawing.Font(rm.getString("FONT_DEF").ToString, 9)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the time-signal states exclusive. Checking none clears all 32 signal boxes; checking
    ''' ON box n clears OFF box n + 16 and the none box; checking OFF box n clears box n - 16 and
    ''' the none box. Each box clearing this way raises this handler again, but with Checked False
    ''' it does nothing further. Unchecking is never blocked, so every box can end up clear, and OK
    ''' then stores the unchecked enabled signals as 2.
    ''' </summary>
    Private Sub CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If sender.Checked = True Then

                ' Tag holds the Integer index assigned in Load, so these comparisons are numeric.
                If sender.tag = 0 Then
                    For i As Integer = 1 To 32
                        Chk_Sig(i).Checked = False
                    Next i
                ElseIf sender.tag <= 16 Then
                    Chk_Sig(sender.tag + 16).Checked = False
                    Chk_Sig(0).Checked = False
                Else
                    Chk_Sig(sender.tag - 16).Checked = False
                    Chk_Sig(0).Checked = False
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Also runs when Load assigns SelectedIndex. Choosing OFF (index 2) blanks and disables the
    ''' limits; any other choice shows the values stored in g_GDNow, not values typed earlier.
    ''' </summary>
    Private Sub cmb_Sample_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Sample.SelectedIndexChanged
        If Me.cmb_Sample.SelectedIndex = 2 Then
            Me.NUD_DevMax.Text = ""
            Me.NUD_DevMax.Enabled = False
            Me.NUD_DevMin.Text = ""
            Me.NUD_DevMin.Enabled = False
        Else
            Me.NUD_DevMax.Text = g_GDNow.sngDevMax
            Me.NUD_DevMax.Enabled = True
            Me.NUD_DevMin.Text = g_GDNow.sngDevMin
            Me.NUD_DevMin.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Both option buttons raise this handler when the choice switches, so it runs twice, and both
    ''' runs reach the same result. Auto disables the manual group and resets the first lngRefCnt
    ''' combos to blank. Manual enables the group and reloads the selections from g_GDNow.strRef
    ''' when it holds a manual list; otherwise the current selections remain.
    ''' </summary>
    Private Sub RefSet_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim i As Integer
            Dim arrRef() As String
            If Me.opt_RefSet_Auto.Checked = True Then
                Me.grb_RefManu.Enabled = False
                For i = 0 To g_PrgInit.PrgInit.lngRefCnt - 1
                    Me.RefInf(i).SelectedIndex = 0
                Next i
            Else
                Me.grb_RefManu.Enabled = True
                If g_GDNow.strRef <> "" AndAlso g_GDNow.strRef <> rm.getString("AUTO_F") Then
                    arrRef = g_GDNow.strRef.Split(CChar(","))
                    For i = 0 To arrRef.Length - 1
                        If i >= g_PrgInit.PrgInit.lngRefCnt Then
                            Exit For
                        End If
                        Me.RefInf(i).SelectedIndex = GetRefSetIndex(arrRef(i), g_PgmData1.HedDBInf.lngRefMin, g_PgmData1.HedDBInf.lngRefMax)
                    Next i
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
End Class
