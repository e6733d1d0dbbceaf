' Edits one entry's detail settings in a dialog. On load, the form reads the current values from
' g_GDNow, the feature flags in g_PrgInit.PrgInit and the value ranges in g_PgmData3.HedDBInf,
' fills each combo box, and builds 33 signal check boxes at run time. The OK handler calls
' SetUndo, then copies the control state into g_GD(2), g_GD(1) and g_GD(0) at GDI index Me.Tag, so
' the caller must set Tag before the form is shown. Combo selections are stored as list indexes,
' so the item order built at load must match the stored data. Check-box and radio-button handlers
' keep the signal choices and the Ref inputs consistent while the dialog is open.
Option Explicit On
Namespace EditTri
Public Class frmPgmGraphInfoTri

    ''' <summary>
    ''' Index 0 is the box whose text comes from key NAS; 1 to 16 are the ON boxes and 17 to 32 the
    ''' OFF boxes for signals 1 to 16, so box n and box n + 16 form a pair. All 33 are created in
    ''' the Load handler.
    ''' </summary>
    Private Chk_Sig(32) As CheckBox
    Private Lab_Sig(16) As Label
    ''' <summary>
    ''' Four label/combo pairs, looked up by name in the Load handler. Only the first lngRefCnt
    ''' pairs are enabled or read, so lngRefCnt must not exceed 4.
    ''' </summary>
    Private RefInf_H(3) As Label
    Private RefInf(3) As ComboBox

    ''' <summary>
    ''' Left positions of the Soak and Pause label/combo pairs used when lngPress is not 1; the
    ''' _Press set below is used when it is 1.
    ''' </summary>
    Private Const gc_intSoakLabLeft_Humi As Integer = 439
    Private Const gc_intSoakCmbLeft_Humi As Integer = 513
    Private Const gc_intPauseLabLeft_Humi As Integer = 591
    Private Const gc_intPauseCmbLeft_Humi As Integer = 664

    Private Const gc_intSoakLabLeft_Press As Integer = 162
    Private Const gc_intSoakCmbLeft_Press As Integer = 235
    Private Const gc_intPauseLabLeft_Press As Integer = 307
    Private Const gc_intPauseCmbLeft_Press As Integer = 381

    ''' <summary>
    ''' Top of GrB_TS and form height for the same two layouts, chosen together with the left
    ''' positions in the Load handler.
    ''' </summary>
    Private Const gc_intTSTop_Humi As Integer = 138
    Private Const gc_intTSTop_Press As Integer = 88

    Private Const gc_intHeight_Humi As Integer = 320
    Private Const gc_intHeight_Press As Integer = 270


    ''' <summary>
    ''' Writes the dialog's values into the entry at index Tag of g_GD(2), g_GD(1) and g_GD(0), in
    ''' that order. A field is written only when its feature flag is 1, so fields of disabled
    ''' features keep their stored values. DialogResult is set only after all three entries are
    ''' written; an exception part way shows a message box, leaves the form open, and leaves the
    ''' entries already written changed.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim i As Integer
        Dim bFlg As Boolean = False
        ' The flags are read again here and gate which fields are written in the same way they
        ' gated which controls Load filled; a flag that is off means its combo was never filled
        ' and its field is not touched.
        Dim bRef As Boolean = (g_PrgInit.PrgInit.lngRef = 1)
        Dim bSample As Boolean = (g_PrgInit.PrgInit.lngSample = 1)
        Dim bWind As Boolean = (g_PrgInit.PrgInit.lngWind = 1)
        Dim bHeater As Boolean = (g_PrgInit.PrgInit.lngHeater = 1)
        Dim bDehu As Boolean = (g_PrgInit.PrgInit.lngDehu = 1)
        Dim bSubHu As Boolean = (g_PrgInit.PrgInit.lngSubHu = 1)
        Dim bAutoDrain As Boolean = (g_PrgInit.PrgInit.lngAutoDrain = 1)
        Dim strRef As String
        Dim strRef1 As String
        ' False when strTS is empty or equals the OFF_F string, the same test Load uses to enable
        ' box 0.
        Dim bTS As Boolean = ((g_PrgInit.PrgInit.strTS <> "") AndAlso (g_PrgInit.PrgInit.strTS <> rm.GetString("OFF_F")))
        Dim bPress As Boolean = (g_PrgInit.PrgInit.lngPress = 1)

        Try

            ' Called before any g_GD entry is modified.
            SetUndo()

            For i = 2 To 0 Step -1

                With g_GD(i).GDI(Tag)


                    If bRef = True Then
                        ' With Auto selected the field holds the AUTO_F string; otherwise it holds
                        ' the texts of the first lngRefCnt combos joined by commas, which Load and
                        ' RefSet_CheckedChanged split again.
                        If opt_RefSet_Auto.Checked Then
                            strRef = rm.GetString("AUTO_F")
                        Else
                            strRef = ""
                            For j As Integer = 0 To g_PrgInit.PrgInit.lngRefCnt - 1
                                strRef1 = CType(RefInf(j).Items(RefInf(j).SelectedIndex), String)
                                ' Item 0 is the blank item, so a blank choice is stored as
                                ' Items(1), the text for lngRefMin. Example: lngRefCnt 2,
                                ' lngRefMin 0, choices "3" and blank build "3," plus the OFF_F
                                ' text plus ",".
                                If strRef1 = "" Then strRef1 = RefInf(j).Items(1)
                                strRef = strRef & strRef1 & ","
                            Next j
                            ' Drops the comma added after the last part.
                            strRef = Strings.Left(strRef, strRef.Length - 1)
                        End If
                        .strRef = strRef
                    End If
                    ' Stored values are combo indexes, not texts: for Soak, Pause, AutoDrain and
                    ' Vent, 0 is blank, 1 is ON_F and 2 is OFF_F, matching the lists built in
                    ' Load.
                    .intSoak = cmb_Soak.SelectedIndex
                    If bSample = True Then
                        .intSample = cmb_Sample.SelectedIndex
                        ' Index 2 is the OFF_F item; for it DevMax and DevMin keep their earlier
                        ' values, since both inputs are blanked and disabled.
                        If cmb_Sample.SelectedIndex <> 2 Then
                            .sngDevMax = NUD_DevMax.Value
                            .sngDevMin = NUD_DevMin.Value
                        End If
                    End If
                    .intPause = cmb_Pause.SelectedIndex
                    If bWind = True Then
                        .intWind = cmb_Wind.SelectedIndex
                    End If
                    If bHeater = True Then
                        .intHeater = cmb_Heater.SelectedIndex
                    End If
                    If bDehu = True Then
                        .intDehu = cmb_Dehu.SelectedIndex
                    End If
                    If bSubHu = True Then
                        .intSubHu = cmb_SubHu.SelectedIndex
                    End If
                    If bAutoDrain = True Then
                        .intAutoDrain = cmb_AutoDrain.SelectedIndex
                    End If
                    If bTS = True Then
                        For j As Integer = 1 To 16
                            ' Per signal j: 1 when its ON box is checked, 2 when its OFF box is
                            ' checked or when it is enabled and neither box is checked (unless None
                            ' is checked), 0 otherwise. So bFlg is true whenever any signal is
                            ' enabled and None is not checked.
                            If Chk_Sig(j).Checked = True And Chk_Sig(j).Enabled = True Then
                                .intTS(j) = 1
                                bFlg = True
                            ElseIf Chk_Sig(j + 16).Checked = True And Chk_Sig(j + 16).Enabled = True Then
                                .intTS(j) = 2
                                bFlg = True
                            ElseIf Chk_Sig(j + 16).Enabled = True And Chk_Sig(0).Checked = False Then
                                .intTS(j) = 2
                                bFlg = True
                            Else
                                .intTS(j) = 0
                            End If
                        Next j
                        ' Slot 0 of intTS is 0 when any signal was marked and 1 otherwise; Load
                        ' treats 1 as "check box 0".
                        If bFlg = True Then
                            '少なくとも一つ指定されていたら
                            .intTS(0) = 0
                        Else
                            .intTS(0) = 1
                        End If
                    End If
                    If bPress = True Then
                        .intVent = cmb_Vent.SelectedIndex
                        ' intPressCtrl is read from each entry itself, not from a control, so the
                        ' three entries are tested separately. The Inert values are written only
                        ' for mode 4, the same case in which Load fills them.
                        If .intPressCtrl = 4 Then
                            .intInertCnt = NUD_InertCnt.Value
                            .intInertMax = NUD_InertMax.Value
                            .intInertMin = NUD_InertMin.Value
                        End If
                    End If
                End With

            Next i
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Closes without writing to any g_GD entry; only OK writes.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills and lays out the controls from g_GDNow. Order matters: the Ref radio handlers are
    ''' attached only after the initial radio choice is set, while the signal boxes get their
    ''' handler before the stored signal state is applied, so applying it also runs the pairing
    ''' logic in CheckBox_CheckedChanged. Any exception shows a message box and leaves the rest of
    ''' the form unset.
    ''' </summary>
    Private Sub frmPgmGraphInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim bRef As Boolean = (g_PrgInit.PrgInit.lngRef = 1)
            Dim bSample As Boolean = (g_PrgInit.PrgInit.lngSample = 1)
            Dim bWind As Boolean = (g_PrgInit.PrgInit.lngWind = 1)
            Dim bHeater As Boolean = (g_PrgInit.PrgInit.lngHeater = 1)
            Dim bDehu As Boolean = (g_PrgInit.PrgInit.lngDehu = 1)
            Dim bSubHu As Boolean = (g_PrgInit.PrgInit.lngSubHu = 1)
            Dim bAutoDrain As Boolean = (g_PrgInit.PrgInit.lngAutoDrain = 1)
            Dim bTS As Boolean = ((g_PrgInit.PrgInit.strTS <> "") AndAlso (g_PrgInit.PrgInit.strTS <> rm.GetString("OFF_F")))
            Dim bPress As Boolean = (g_PrgInit.PrgInit.lngPress = 1)

            Dim strTag As String = CType(Me.Tag, String)
            Dim strTS() As String
            Dim strArr() As String
            Dim iPrg As Integer

            Dim bFlg As Boolean = False


            Me.Text = rm.GetString("DET_SEL")
            grb_Ref.Text = rm.GetString("REF")
            grb_RefSet.Text = rm.GetString("REF_SET")
            opt_RefSet_Auto.Text = rm.GetString("REF_AUTO")
            opt_RefSet_Manu.Text = rm.GetString("REF_MANU")
            grb_RefManu.Text = rm.GetString("REF_MANUSET")
            Lab_Soak.Text = rm.GetString("SOAK")
            GrB_TS.Text = rm.GetString("TS")
            Lab_Nasi.Text = rm.GetString("NAS")
            Lab_ON.Text = rm.GetString("ON_F")
            Lab_OFF.Text = rm.GetString("OFF_F")
            OK_Button.Text = "OK"
            Cancel_Button.Text = rm.GetString("CANCEL")

            Lab_Sample.Text = rm.GetString("SAMPLE")
            Lab_DevMax.Text = rm.GetString("DEVMAX")
            Lab_DevMin.Text = rm.GetString("DEVMIN")
            Lab_Pause.Text = rm.GetString("PAUSE")
            Lab_Wind.Text = rm.GetString("WIND")
            Lab_Heater.Text = rm.GetString("HEATER")
            Lab_Dehu.Text = rm.GetString("DEHU")
            Lab_SubHu.Text = rm.GetString("SUBHU")
            Lab_AutoDrain.Text = rm.GetString("AUTODRAIN")
            Lab_Vent.Text = rm.GetString("VENT")
            Lab_InertCnt.Text = rm.GetString("INERTCNT")
            Lab_InertMax.Text = rm.GetString("INERTMAX")
            Lab_InertMin.Text = rm.GetString("INERTMIN")
            grb_Inert.Text = rm.GetString("INERT")


            ' The names are built from the index, e.g. i = 0 looks up Lab_Ref1 and cmb_Ref1.
            For i As Integer = 0 To 3

                RefInf_H(i) = GetControl(Me, "Lab_Ref" & (i + 1).ToString)
                RefInf(i) = GetControl(Me, "cmb_Ref" & (i + 1).ToString)
            Next i


            For i As Integer = 0 To 3
                RefInf_H(i).Text = rm.GetString("REF") & (i + 1).ToString
            Next
            ' All four pairs start disabled; only the first lngRefCnt are re-enabled below, and
            ' only when bRef is true.
            For i As Integer = 0 To 3
                RefInf_H(i).Enabled = False
                RefInf(i).Enabled = False
            Next i
            '冷凍設定
            If bRef = False Then
                grb_Ref.Enabled = False
            Else
                grb_Ref.Enabled = True

                '冷凍項目をすべて初期化
                For i As Integer = 0 To 3
                    RefInf(i).Items.Add("")
                    ' A blank item is followed by one item per value from lngRefMin to lngRefMax,
                    ' with 0 shown as OFF_F, so item k (k >= 1) stands for lngRefMin + k - 1. For
                    ' example, min 0 and max 3 give "", OFF_F, "1", "2", "3".
                    For j As Integer = g_PgmData3.HedDBInf.lngRefMin To g_PgmData3.HedDBInf.lngRefMax
                        If j = 0 Then
                            RefInf(i).Items.Add(rm.GetString("OFF_F"))
                        Else
                            RefInf(i).Items.Add(j.ToString)
                        End If
                    Next j
                    RefInf(i).SelectedIndex = 0
                    RefInf_H(i).Enabled = False
                    RefInf(i).Enabled = False
                Next i
                '冷凍設定
                For i As Integer = 0 To g_PrgInit.PrgInit.lngRefCnt - 1
                    RefInf_H(i).Enabled = True
                    RefInf(i).Enabled = True
                Next i
                'その後冷凍設定がされてたら
                If g_GDNow.strRef <> "" AndAlso g_GDNow.strRef <> rm.GetString("AUTO_F") Then

                    opt_RefSet_Manu.Checked = True
                    grb_RefManu.Enabled = True

                    ' Only the first lngRefCnt parts of the stored list are used. For each part,
                    ' the value GetRefSetIndex returns (given the same lngRefMin and lngRefMax
                    ' that built the list) becomes the combo's selection.
                    strArr = g_GDNow.strRef.Split(","c)
                    For i As Integer = 0 To strArr.Length - 1
                        If i >= g_PrgInit.PrgInit.lngRefCnt Then Exit For
                        RefInf(i).SelectedIndex = GetRefSetIndex(strArr(i), g_PgmData3.HedDBInf.lngRefMin, g_PgmData3.HedDBInf.lngRefMax)
                    Next
                Else
                    ' An empty strRef and the AUTO_F string both select Auto and leave the enabled
                    ' combos blank.
                    opt_RefSet_Auto.Checked = True
                    grb_RefManu.Enabled = False
                    For i As Integer = 0 To g_PrgInit.PrgInit.lngRefCnt - 1
                        RefInf(i).SelectedIndex = 0
                    Next i
                End If
            End If
            ' Attached only now, so setting Checked above did not run RefSet_CheckedChanged.
            AddHandler opt_RefSet_Auto.CheckedChanged, AddressOf Me.RefSet_CheckedChanged
            AddHandler opt_RefSet_Manu.CheckedChanged, AddressOf Me.RefSet_CheckedChanged

            'さらし時間
            With cmb_Soak
                .Items.Add("")
                .Items.Add(rm.GetString("ON_F"))
                .Items.Add(rm.GetString("OFF_F"))
                ' The stored index is used directly; the list is blank, ON_F, OFF_F, so 0 to 2 are
                ' the values it expects.
                .SelectedIndex = g_GDNow.intSoak
            End With

            '試料温度なし
            If bSample = False Then
                cmb_Sample.Enabled = False
                NUD_DevMax.Enabled = False
                NUD_DevMin.Enabled = False
                NUD_DevMax.Text = ""
                NUD_DevMin.Text = ""

            Else
                cmb_Sample.Enabled = True
                NUD_DevMax.Enabled = True
                NUD_DevMin.Enabled = True
                '試料項目セット
                With cmb_Sample
                    .Items.Add("")
                    .Items.Add(rm.GetString("ON_F"))
                    .Items.Add(rm.GetString("OFF_F"))
                    ' Because of the Handles clause, a change of SelectedIndex here already raises
                    ' cmb_Sample_SelectedIndexChanged, which sets the DevMax/DevMin text and
                    ' enabled state; the lines below then set the values again.
                    .SelectedIndex = g_GDNow.intSample
                End With
                If g_GDNow.intSample = 2 Then
                    NUD_DevMax.Text = ""
                    NUD_DevMin.Text = ""
                Else
                    NUD_DevMax.Value = g_GDNow.sngDevMax
                    NUD_DevMin.Value = g_GDNow.sngDevMin
                End If
            End If
            '一時停止
            With cmb_Pause
                .Items.Add("")
                .Items.Add(rm.GetString("ON_F"))
                .Items.Add(rm.GetString("OFF_F"))
                .SelectedIndex = g_GDNow.intPause
            End With
            '送風機
            If bWind = False Then
                cmb_Wind.Enabled = False
            Else
                cmb_Wind.Enabled = True
                With cmb_Wind

                    .Items.Add("")
                    ' Str puts a leading space before non-negative numbers, which Trim removes.
                    ' Item k (k >= 1) stands for lngWindMin + k - 1; the Heater list below follows
                    ' the same rule.
                    For iPrg = g_PgmData3.HedDBInf.lngWindMin To g_PgmData3.HedDBInf.lngWindMax
                        .Items.Add(Trim(Str(iPrg)))
                    Next

                    .SelectedIndex = g_GDNow.intWind
                End With
            End If
            '加湿ヒータ
            If bHeater = False Then
                cmb_Heater.Enabled = False
            Else
                cmb_Heater.Enabled = True
                With cmb_Heater
                    .Items.Add("")
                    For iPrg = g_PgmData3.HedDBInf.lngHeaterMin To g_PgmData3.HedDBInf.lngHeaterMax
                        .Items.Add(Trim(Str(iPrg)))
                    Next
                    .SelectedIndex = g_GDNow.intHeater
                End With
            End If
            '除湿機
            If bDehu = False Then
                cmb_Dehu.Enabled = False
            Else
                cmb_Dehu.Enabled = True
                With cmb_Dehu
                    .Items.Add("")
                    .Items.Add(rm.GetString("AUTO_F"))
                    ' Dehu and SubHu lists have two fixed items (blank, AUTO_F) before the range,
                    ' so item k (k >= 2) stands for min + k - 2, with 0 shown as OFF_F. For
                    ' example, min 0 gives "", AUTO_F, OFF_F, "1", and so on.
                    For iPrg = g_PgmData3.HedDBInf.lngDehuMin To g_PgmData3.HedDBInf.lngDehuMax
                        If iPrg = 0 Then
                            .Items.Add(rm.GetString("OFF_F"))
                        Else
                            .Items.Add(Trim(Str(iPrg)))
                        End If
                    Next
                    .SelectedIndex = g_GDNow.intDehu
                End With
            End If
            '補助加湿器
            If bSubHu = False Then
                cmb_SubHu.Enabled = False
            Else
                cmb_SubHu.Enabled = True
                With cmb_SubHu
                    .Items.Add("")
                    .Items.Add(rm.GetString("AUTO_F"))
                    For iPrg = g_PgmData3.HedDBInf.lngSubHuMin To g_PgmData3.HedDBInf.lngSubHuMax
                        If iPrg = 0 Then
                            .Items.Add(rm.GetString("OFF_F"))
                        Else
                            .Items.Add(Trim(Str(iPrg)))
                        End If
                    Next
                    .SelectedIndex = g_GDNow.intSubHu
                End With
            End If
            '自動排水
            If bAutoDrain = False Then
                cmb_AutoDrain.Enabled = False
            Else
                cmb_AutoDrain.Enabled = True
                With cmb_AutoDrain
                    .Items.Add("")
                    .Items.Add(rm.GetString("ON_F"))
                    .Items.Add(rm.GetString("OFF_F"))
                    .SelectedIndex = g_GDNow.intAutoDrain
                End With
            End If

            'ＴＳ信号項目
            For iPrg = 0 To 32
                ' Boxes already inside GrB_TS are removed and disposed before new ones are made,
                ' so running this loop again does not stack duplicates. On the first run the
                ' elements are Nothing, for which Contains returns false.
                If GrB_TS.Controls.Contains(Chk_Sig(iPrg)) = True Then
                    GrB_TS.Controls.Remove(Chk_Sig(iPrg))
                    Chk_Sig(iPrg).Dispose()
                End If
                ' Added to the form first, then moved into GrB_TS by setting Parent. Checked is
                ' cleared before the handler is attached, so no event fires during creation.
                Chk_Sig(iPrg) = New CheckBox
                Me.Controls.Add(Chk_Sig(iPrg))
                With Chk_Sig(iPrg)
                    If iPrg = 0 Then
                        .Top = 84
                        .Left = 60
                        .Enabled = bTS
                        .Width = 60
                        .Text = rm.GetString("NAS")
                    Else
                        ' Boxes 1 to 16 form a row at top 36 and boxes 17 to 32 a row at top 60,
                        ' each 40 wide. The text wraps every 16, so box 21 shows "5" and sits at
                        ' left 60 + 4 * 40 = 220, under box 5.
                        .Top = 36 + ((iPrg - 1) \ 16) * 24
                        .Left = 60 + ((iPrg - 1) Mod 16) * 40
                        .Enabled = False
                        .Width = 40
                        .Text = CType(IIf(iPrg Mod 16 = 0, 16, iPrg Mod 16), String)
                    End If
                    .Height = 15
                    .TabIndex = iPrg
                    .Tag = iPrg
                    .BringToFront()
                    .Checked = False
                    .Parent = GrB_TS
                    AddHandler .CheckedChanged, AddressOf Me.CheckBox_CheckedChanged
                End With
            Next iPrg
            Lab_Nasi.Visible = False
            ' After the loop iPrg is 33, so box 0 gets tab index 34 and comes after all 32 signal
            ' boxes in tab order.
            If iPrg <> 0 Then
                Chk_Sig(0).TabIndex = iPrg + 1
            End If

            strTS = g_PrgInit.PrgInit.strTS.Split(","c)
            For iPrg = 0 To strTS.Length - 1
                ' strTS is a comma-separated list of signal numbers; each numeric entry from 1 to
                ' 16 enables that signal's ON box and OFF box, e.g. "3,5" enables boxes 3, 19, 5
                ' and 21. Other entries are skipped, and unlisted signals keep both boxes
                ' disabled. The comparisons and the index use implicit conversion of the string to
                ' a number.
                If IsNumeric(strTS(iPrg)) = True AndAlso 1 <= strTS(iPrg) AndAlso strTS(iPrg) <= 16 Then
                    Chk_Sig(strTS(iPrg)).Enabled = True
                    Chk_Sig(strTS(iPrg) + 16).Enabled = True
                End If
            Next

            'ＴＳ信号項目設定
            If g_GDNow.intTS Is Nothing Then
                ' No intTS array, or slot 0 set to 1, means no signal was chosen, so box 0 is
                ' checked; that runs CheckBox_CheckedChanged, which clears boxes 1 to 32.
                Chk_Sig(0).Checked = True
            ElseIf g_GDNow.intTS(0) = 1 Then
                Chk_Sig(0).Checked = True
            Else
                ' 1 checks the ON box and 2 the OFF box, but only for signals enabled above, so a
                ' stored choice for a signal not in strTS is dropped. Each check also clears its
                ' partner and box 0 through CheckBox_CheckedChanged.
                For iPrg = 1 To 16
                    Select Case g_GDNow.intTS(iPrg)
                        Case 1
                            If Chk_Sig(iPrg).Enabled = True Then
                                Chk_Sig(iPrg).Checked = True
                                bFlg = True
                            End If
                        Case 2
                            If Chk_Sig(iPrg + 16).Enabled = True Then
                                Chk_Sig(iPrg + 16).Checked = True
                                bFlg = True
                            End If
                    End Select
                Next
                ' If no stored choice could be applied, box 0 is checked instead, so in every
                ' branch at least one box ends up checked.
                If bFlg = False Then Chk_Sig(0).Checked = True
            End If

            '圧力制御
            If Not bPress Then
                cmb_Vent.Enabled = False
                grb_Inert.Enabled = False
                ' Without lngPress, the Soak and Pause pairs move to the _Humi positions, the
                ' signal group sits lower and the form is taller.
                Lab_Soak.Left = gc_intSoakLabLeft_Humi
                cmb_Soak.Left = gc_intSoakCmbLeft_Humi
                Lab_Pause.Left = gc_intPauseLabLeft_Humi
                cmb_Pause.Left = gc_intPauseCmbLeft_Humi
                GrB_TS.Top = gc_intTSTop_Humi
                Me.Height = gc_intHeight_Humi

                NUD_InertCnt.Text = ""
                NUD_InertMax.Text = ""
                NUD_InertMin.Text = ""
            Else
                cmb_Vent.Enabled = True
                grb_Inert.Enabled = True
                Lab_Soak.Left = gc_intSoakLabLeft_Press
                cmb_Soak.Left = gc_intSoakCmbLeft_Press
                Lab_Pause.Left = gc_intPauseLabLeft_Press
                cmb_Pause.Left = gc_intPauseCmbLeft_Press
                GrB_TS.Top = gc_intTSTop_Press
                Me.Height = gc_intHeight_Press

                With cmb_Vent
                    .Items.Add("")
                    .Items.Add(rm.GetString("ON_F"))
                    .Items.Add(rm.GetString("OFF_F"))
                    .SelectedIndex = g_GDNow.intVent
                End With

                ' Inert values are shown only for intPressCtrl mode 4. Both bounds come from
                ' lngPressMin and lngPressMax, and a stored value outside them is clamped to the
                ' nearer bound (e.g. max 100 with intInertMax 150 shows 100), since NumericUpDown
                ' throws when Value is set outside its range.
                If g_GDNow.intPressCtrl = 4 Then
                    grb_Inert.Enabled = True
                    NUD_InertCnt.Text = CType(g_GDNow.intInertCnt, String)
                    NUD_InertMax.Maximum = CType(g_PrgInit.PrgInit.lngPressMax, Decimal)
                    NUD_InertMax.Minimum = CType(g_PrgInit.PrgInit.lngPressMin, Decimal)
                    If NUD_InertMax.Maximum < g_GDNow.intInertMax Then
                        NUD_InertMax.Value = CType(g_PrgInit.PrgInit.lngPressMax, Decimal)
                    ElseIf NUD_InertMax.Minimum > g_GDNow.intInertMax Then
                        NUD_InertMax.Value = CType(g_PrgInit.PrgInit.lngPressMin, Decimal)
                    Else
                        NUD_InertMax.Value = CType(g_GDNow.intInertMax, Decimal)
                    End If
                    NUD_InertMin.Maximum = CType(g_PrgInit.PrgInit.lngPressMax, Decimal)
                    NUD_InertMin.Minimum = CType(g_PrgInit.PrgInit.lngPressMin, Decimal)
                    If NUD_InertMin.Maximum < g_GDNow.intInertMin Then
                        NUD_InertMin.Value = CType(g_PrgInit.PrgInit.lngPressMax, Decimal)
                    ElseIf NUD_InertMin.Minimum > g_GDNow.intInertMin Then
                        NUD_InertMin.Value = CType(g_PrgInit.PrgInit.lngPressMin, Decimal)
                    Else
                        NUD_InertMin.Value = CType(g_GDNow.intInertMin, Decimal)
                    End If
                Else
                    grb_Inert.Enabled = False
                    NUD_InertCnt.Text = ""
                    NUD_InertMax.Text = ""
                    NUD_InertMin.Text = ""
                End If
            End If


            '文字の見えない制御をする
            Lab_Sample.Visible = Not bPress
            cmb_Sample.Visible = Not bPress
            Lab_DevMax.Visible = Not bPress
            NUD_DevMax.Visible = Not bPress
            Lab_DevMin.Visible = Not bPress
            NUD_DevMin.Visible = Not bPress
            Lab_Vent.Visible = bPress
            cmb_Vent.Visible = bPress
            Lab_Wind.Visible = Not bPress
            cmb_Wind.Visible = Not bPress
            Lab_Heater.Visible = Not bPress
            cmb_Heater.Visible = Not bPress
            Lab_Dehu.Visible = Not bPress
            cmb_Dehu.Visible = Not bPress
            Lab_SubHu.Visible = Not bPress
            cmb_SubHu.Visible = Not bPress
            Lab_AutoDrain.Visible = Not bPress
            cmb_AutoDrain.Visible = Not bPress
            grb_Ref.Visible = Not bPress
            grb_Inert.Visible = bPress

            ' Decimal places follow lngTempFormat and lngPressFormat, applied after the values
            ' above were assigned.
            NUD_DevMax.DecimalPlaces = CType(g_PgmData3.HedDBInf.lngTempFormat, Integer)
            NUD_DevMin.DecimalPlaces = CType(g_PgmData3.HedDBInf.lngTempFormat, Integer)
            NUD_InertMax.DecimalPlaces = CType(g_PgmData3.HedDBInf.lngPressFormat, Integer)
            NUD_InertMin.DecimalPlaces = CType(g_PgmData3.HedDBInf.lngPressFormat, Integer)


            Me.Font = New Font(rm.GetString("FONT_DEF").ToString, 9)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub


    ''' <summary>
    ''' Keeps the signal boxes consistent: box 0 excludes every other box, and each ON box n
    ''' excludes its OFF box n + 16. It acts only when a box becomes checked; the unchecks it causes
    ''' raise this handler again but do nothing. Tag holds the box index set in Load and is read
    ''' late-bound through sender. Example: checking box 5 clears box 21 and box 0; checking box 21
    ''' clears box 5 and box 0.
    ''' </summary>
    Private Sub CheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If sender.Checked = True Then
                If sender.tag = 0 Then
                    For iPrg As Integer = 1 To 32
                        Chk_Sig(iPrg).Checked = False
                    Next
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
    ''' Index 2 is the OFF_F item and blanks and disables DevMax/DevMin. Any other choice refills
    ''' them from g_GDNow, so values typed before switching to OFF_F and back are replaced by the
    ''' stored ones.
    ''' </summary>
    Private Sub cmb_Sample_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Sample.SelectedIndexChanged
        If cmb_Sample.SelectedIndex = 2 Then
            NUD_DevMax.Text = ""
            NUD_DevMax.Enabled = False
            NUD_DevMin.Text = ""
            NUD_DevMin.Enabled = False
        Else
            NUD_DevMax.Text = CType(g_GDNow.sngDevMax, String)
            NUD_DevMax.Enabled = True
            NUD_DevMin.Text = CType(g_GDNow.sngDevMin, String)
            NUD_DevMin.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' Attached to both radio buttons in Load, so one switch runs it twice (one button unchecks,
    ''' the other checks). Each run acts on the current state of opt_RefSet_Auto, so both runs do
    ''' the same thing.
    ''' </summary>
    Private Sub RefSet_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim strArr() As String
            ' Auto blanks the first lngRefCnt combos; OK does not read them while Auto is checked
            ' and stores AUTO_F instead.
            If opt_RefSet_Auto.Checked = True Then
                grb_RefManu.Enabled = False
                '冷凍項目をすべて初期化
                For i As Integer = 0 To g_PrgInit.PrgInit.lngRefCnt - 1
                    RefInf(i).SelectedIndex = 0
                Next i
            Else
                grb_RefManu.Enabled = True

                ' Switching to manual restores the stored list only when g_GDNow holds one;
                ' otherwise the combos stay as they are, which is blank after an earlier switch to
                ' Auto.
                If g_GDNow.strRef <> "" AndAlso g_GDNow.strRef <> rm.GetString("AUTO_F") Then

                    strArr = g_GDNow.strRef.Split(","c)
                    For i As Integer = 0 To strArr.Length - 1
                        If i >= g_PrgInit.PrgInit.lngRefCnt Then Exit For
                        RefInf(i).SelectedIndex = GetRefSetIndex(strArr(i), g_PgmData3.HedDBInf.lngRefMin, g_PgmData3.HedDBInf.lngRefMax)
                    Next
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
End Class
End Namespace
