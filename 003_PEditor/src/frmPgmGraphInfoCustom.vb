' Dialog that edits one step's extra settings (refrigerator mode, soak, sample temperature with
' deviation limits, pause, fan speed and time signals). On load it builds the combo lists and
' time-signal check boxes, shaped by the g_PrgInit.PrgInit feature switches and the
' g_PgmData2.HedDBInf ranges, and fills them from g_GDNow. On OK it writes the control state back
' into the GDI entry indexed by the form's Tag, for both graph slots 0 and 1. Check-box and radio
' handlers keep the time-signal choices exclusive and switch the refrigerator list between
' automatic and manual entry.
Namespace EditCustom
Public Class frmPgmGraphInfoCustom
    ''' <summary>
    ''' Time-signal boxes with 33 slots: index 0 is the "none" box, 1 to 16 are the ON row for
    ''' channels 1 to 16, and 17 to 32 are the OFF row for the same channels.
    ''' </summary>
    Private Chk_Sig(32) As CheckBox
    Private Lab_Sig(16) As Label
    ''' <summary>
    ''' Caption labels for the four refrigerator combos, found by name at load time.
    ''' </summary>
    Private RefInf_H(3) As Label
    ''' <summary>
    ''' The four refrigerator combos; item 0 is blank and later items are the values lngRefMin to
    ''' lngRefMax.
    ''' </summary>
    Private RefInf(3) As ComboBox

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' 入力したデータを設定する
        Dim i As Integer
        Dim blnTS As Boolean = False
        Dim str As String
        Dim strMode As String
        ' Feature switches are read once here; a disabled feature leaves its stored field
        ' untouched.
        Dim fRef As Boolean = (g_PrgInit.PrgInit.lngRef = 1)
        Dim fTemp_pgm As Boolean = (g_PrgInit.PrgInit.lngSample = 1)
        Dim fWind As Boolean = (g_PrgInit.PrgInit.lngWind = 1)
        Dim fHeater As Boolean = (g_PrgInit.PrgInit.lngHeater = 1)
        Dim fDehu As Boolean = (g_PrgInit.PrgInit.lngDehu = 1)
        Dim fSubHu As Boolean = (g_PrgInit.PrgInit.lngSubHu = 1)
        Dim fAutoDrain As Boolean = (g_PrgInit.PrgInit.lngAutoDrain = 1)
        Dim fTimeSignal As Boolean = (g_PrgInit.PrgInit.strTS <> "") AndAlso (g_PrgInit.PrgInit.strTS <> rm.getString("OFF_F"))

        Try
            SetUndo()

            Dim Graph As Integer
            Graph = g_GEI.int_Kind

            ' The same edits are written to both graph slots, 1 then 0, so they stay in step for
            ' this step index.
            For Graph = 1 To 0 Step -1
                With g_GD(Graph).GDI(CInt(Me.Tag))
                    ' 冷凍機
                    If fRef Then
                        If opt_RefSet_Auto.Checked = True Then
                            strMode = rm.getString("AUTO_F")
                        Else
                            ' Manual mode joins one token per active refrigerator, e.g. selections
                            ' "3" and "5" give "3,5," and the trailing comma is cut to "3,5".
                            strMode = ""
                            For i = 0 To g_PrgInit.PrgInit.lngRefCnt - 1
                                str = CStr(RefInf(i).Items(RefInf(i).SelectedIndex))
                                If str = "" Then
                                    ' A blank selection (item 0) falls back to item 1, the lowest
                                    ' value in the range, which is the OFF text when lngRefMin is
                                    ' 0.
                                    str = RefInf(i).Items(1)
                                End If
                                strMode = strMode & str & ","
                            Next
                            strMode = Strings.Left(strMode, strMode.Length - 1)
                        End If
                        .strRef = strMode
                    End If

                    ' さらし時間
                    .intSoak = cmb_Soak.SelectedIndex

                    ' 試料温度
                    If fTemp_pgm Then
                        .intSample = cmb_Sample.SelectedIndex
                        ' Index 2 is the OFF entry; with sample control off the stored deviation
                        ' limits are kept as they were.
                        If cmb_Sample.SelectedIndex <> 2 Then
                            .sngDevMax = CSng(NUD_DevMax.Value)
                            .sngDevMin = CSng(NUD_DevMin.Value)
                        End If
                    End If

                    '一時停止
                    .intPause = cmb_Pause.SelectedIndex

                    '送風モータ
                    If fWind Then
                        .intWind = cmb_Wind.SelectedIndex
                    End If

                    If fTimeSignal Then
                        ' Per channel: 1 means ON, 2 means OFF, 0 means no signal.
                        For i = 1 To 16
                            If Chk_Sig(i).Checked And Chk_Sig(i).Enabled Then
                                .intTS(i) = 1
                                blnTS = True
                            ElseIf Chk_Sig(i + 16).Checked And Chk_Sig(i + 16).Enabled Then
                                .intTS(i) = 2
                                blnTS = True
                            ElseIf (Chk_Sig(i + 16).Enabled = True) AndAlso Not Chk_Sig(0).Checked Then
                                .intTS(i) = 2
                                blnTS = True
                            Else
                                .intTS(i) = 0
                            End If
                        Next
                        ' intTS(0) acts as the "none" flag: 1 only when no channel received a 1 or
                        ' 2.
                        If blnTS Then
                            .intTS(0) = 0
                        Else
                            .intTS(0) = 1
                        End If
                    End If
                End With
            Next
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            '//****** エラーチェック 00/08/31 ADD-S ****************
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            '//****** エラーチェック 00/08/31 ADD-E ****************
        End Try
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmPgmGraphInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim j As Integer
        Dim i As Integer
        Dim nIndex As Integer

        Try
            Dim fRef As Boolean = (g_PrgInit.PrgInit.lngRef = 1)
            Dim fTemp_pgm As Boolean = (g_PrgInit.PrgInit.lngSample = 1)
            Dim fWind As Boolean = (g_PrgInit.PrgInit.lngWind = 1)

            Dim fTimeSignal As Boolean = (g_PrgInit.PrgInit.strTS <> "") AndAlso (g_PrgInit.PrgInit.strTS <> rm.getString("OFF_F"))

            Dim Graph As String
            Graph = Me.Tag
            Dim strArray() As String
            Dim blnTS As Boolean = False

            ' 外部データの定義をフォームに転送する

            Me.Text = rm.getString("DET_SEL")

            ' 冷凍機
            grb_Ref.Text = rm.getString("REF")
            grb_RefSet.Text = rm.getString("REF_SET")
            opt_RefSet_Auto.Text = rm.getString("REF_AUTO")
            opt_RefSet_Manu.Text = rm.getString("REF_MANU")
            grb_RefManu.Text = rm.getString("REF_MANUSET")

            'さらし時間
            Lab_Soak.Text = rm.getString("SOAK")

            ' タイムシグナル
            GrB_TS.Text = rm.getString("TS")
            Lab_Nasi.Text = rm.getString("NAS")
            Lab_ON.Text = rm.getString("ON_F")
            Lab_OFF.Text = rm.getString("OFF_F")

            OK_Button.Text = "OK"
            Cancel_Button.Text = rm.getString("CANCEL")

            '// データ部
            '試料温度
            Lab_Sample.Text = rm.getString("SAMPLE")
            '偏差最大
            Lab_DevMax.Text = rm.getString("DEVMAX")
            '偏差最小
            Lab_DevMin.Text = rm.getString("DEVMIN")
            '一時停止
            Lab_Pause.Text = rm.getString("PAUSE")
            '送風機
            Lab_Wind.Text = rm.getString("WIND")

            For i = 0 To 3
                ' The controls are looked up by the names Lab_Ref1 to Lab_Ref4 and cmb_Ref1 to
                ' cmb_Ref4, so those control names must exist on the form.
                RefInf_H(i) = CType(GetControl(Me, "Lab_Ref" & (i + 1).ToString), Label)
                RefInf(i) = CType(GetControl(Me, "cmb_Ref" & (i + 1).ToString), ComboBox)
            Next

            For i = 0 To 3
                RefInf_H(i).Text = rm.getString("REF") & (i + 1).ToString
            Next

            ' All four start disabled; only the first lngRefCnt are re-enabled below.
            For i = 0 To 3
                RefInf_H(i).Enabled = False
                RefInf(i).Enabled = False
            Next

            If fRef = False Then
                grb_Ref.Enabled = False
            Else

                grb_Ref.Enabled = True

                For i = 0 To 3
                    RefInf(i).Items.Add("")
                    Dim intWork As Integer
                    intWork = CInt(g_PgmData2.HedDBInf.lngRefMin)
                    ' The list maps value j to index j - lngRefMin + 1; e.g. with min 0 and max 3
                    ' the items are blank, OFF, 1, 2, 3.
                    For j = intWork To g_PgmData2.HedDBInf.lngRefMax
                        If j = 0 Then
                            RefInf(i).Items.Add(rm.getString("OFF_F"))
                        Else
                            RefInf(i).Items.Add(j.ToString)
                        End If
                    Next j
                    RefInf(i).SelectedIndex = 0
                    RefInf_H(i).Enabled = False
                    RefInf(i).Enabled = False
                Next

                '冷凍機の名称を変更可能にする
                For i = 0 To g_PrgInit.PrgInit.lngRefCnt - 1
                    RefInf_H(i).Enabled = True
                    RefInf(i).Enabled = True
                Next

                'データが存在するなら手動
                If g_GDNow.strRef <> "" AndAlso g_GDNow.strRef <> rm.getString("AUTO_F") Then
                    opt_RefSet_Manu.Checked = True
                    grb_RefManu.Enabled = True
                    strArray = g_GDNow.strRef.Split(","c)

                    For nIndex = 0 To strArray.Length - 1
                        ' Tokens beyond the configured refrigerator count are ignored.
                        If nIndex >= g_PrgInit.PrgInit.lngRefCnt Then
                            Exit For
                        End If
                        RefInf(nIndex).SelectedIndex = GetRefSetIndex(strArray(nIndex), CInt(g_PgmData2.HedDBInf.lngRefMin), CInt(g_PgmData2.HedDBInf.lngRefMax))
                    Next nIndex

                Else
                    opt_RefSet_Auto.Checked = True
                    grb_RefManu.Enabled = False

                    For nIndex = 0 To CInt(g_PrgInit.PrgInit.lngRefCnt - 1)
                        RefInf(nIndex).SelectedIndex = 0
                    Next nIndex
                End If
            End If
            ' The radio handlers are attached only after the initial Checked state is set, so that
            ' setup does not trigger RefSet_CheckedChanged.
            AddHandler opt_RefSet_Auto.CheckedChanged, AddressOf RefSet_CheckedChanged
            AddHandler opt_RefSet_Manu.CheckedChanged, AddressOf RefSet_CheckedChanged

            With cmb_Soak
                ' The soak list has three entries or four depending on these settings, so the same
                ' stored index selects a different label in each layout.
                If g_PrgInit.PrgInit.lngPrgDataType = 1 OrElse g_PrgInit.PrgInit.lngProdTempMon = 0 Then
                    .Items.Add("")
                    .Items.Add(rm.getString("ON_F"))
                    .Items.Add(rm.getString("OFF_F"))
                Else
                    .Items.Add("")
                    .Items.Add(rm.getString("ON_AIR"))
                    .Items.Add(rm.getString("ON_SAMPLE"))
                    .Items.Add(rm.getString("OFF_F"))
                End If
                .SelectedIndex = g_GDNow.intSoak
            End With

            If fTemp_pgm = False Then
                cmb_Sample.Enabled = False
                NUD_DevMax.Enabled = False
                NUD_DevMin.Enabled = False
                NUD_DevMax.Text = ""
                NUD_DevMin.Text = ""
            Else
                cmb_Sample.Enabled = True
                NUD_DevMax.Enabled = True
                NUD_DevMin.Enabled = True
                With cmb_Sample
                    .Items.Add("")
                    .Items.Add(rm.getString("ON_F"))
                    .Items.Add(rm.getString("OFF_F"))
                    .SelectedIndex = g_GDNow.intSample
                End With

                ' Index 2 is OFF, so the deviation boxes are shown blank instead of holding
                ' values.
                If g_GDNow.intSample = 2 Then
                    NUD_DevMax.Text = ""
                    NUD_DevMin.Text = ""
                Else
                    NUD_DevMax.Value = CDec(g_GDNow.sngDevMax)
                    NUD_DevMin.Value = CDec(g_GDNow.sngDevMin)
                End If
            End If
            With cmb_Pause
                .Items.Add("")
                .Items.Add(rm.getString("ON_F"))
                .Items.Add(rm.getString("OFF_F"))
                .SelectedIndex = g_GDNow.intPause
            End With

            If fWind = False Then
                cmb_Wind.Enabled = False
            Else
                cmb_Wind.Enabled = True
                With cmb_Wind
                    .Items.Add("")
                    Dim intWork As Integer
                    intWork = CInt(g_PgmData2.HedDBInf.lngWindMin)
                    ' Str puts a leading space before non-negative numbers, which Trim removes;
                    ' item index k maps to fan value lngWindMin + k - 1.
                    For i = intWork To g_PgmData2.HedDBInf.lngWindMax
                        .Items.Add(Trim(Str(i)))
                    Next
                    .SelectedIndex = g_GDNow.intWind
                End With
            End If

            ' タイムシグナル
            For i = 0 To 32
                ' Boxes left from an earlier load are removed and disposed before new ones are
                ' created.
                If GrB_TS.Controls.Contains(Chk_Sig(i)) Then
                    GrB_TS.Controls.Remove(Chk_Sig(i))
                    Chk_Sig(i).Dispose()
                End If
                Chk_Sig(i) = New CheckBox
                Me.Controls.Add(Chk_Sig(i))
                With Chk_Sig(i)
                    If i = 0 Then
                        .Top = 84
                        .Left = 60
                        .Enabled = fTimeSignal
                        .Width = 60
                        .Text = rm.getString("NAS")
                    Else
                        ' Layout: boxes 1 to 16 sit on the top row and 17 to 32 on the row below,
                        ' 40 pixels apart; e.g. box 20 gives top 36 + 1*24 = 60, left 60 + 3*40 =
                        ' 180 and caption 4.
                        .Top = 36 + ((i - 1) \ 16) * 24
                        .Left = 60 + ((i - 1) Mod 16) * 40
                        .Enabled = False
                        .Width = 40
                        ' Mod gives 0 for boxes 16 and 32, so those are captioned 16.
                        .Text = CStr(IIf(i Mod 16 = 0, 16, i Mod 16))
                    End If
                    .Height = 15
                    .TabIndex = i
                    .Tag = i
                    .BringToFront()
                    ' Checked is cleared before the handler is attached, so this assignment raises
                    ' no exclusivity logic.
                    .Checked = False
                    ' Setting Parent moves the box from the form into the time-signal group box.
                    .Parent = Me.GrB_TS
                    AddHandler .CheckedChanged, AddressOf CheckBox_CheckedChanged
                End With
            Next i
            Lab_Nasi.Visible = False
            If i <> 0 Then
                ' After the loop i is 33, so the "none" box gets tab index 34 and comes after all
                ' channel boxes.
                Chk_Sig(0).TabIndex = i + 1
            End If

            ' strTS lists the channel numbers that are fitted; e.g. "2,5" enables boxes 2, 18, 5
            ' and 21, and tokens that are not numbers from 1 to 16 are skipped.
            strArray = g_PrgInit.PrgInit.strTS.Split(","c)
            For nIndex = 0 To strArray.Length - 1
                If IsNumeric(strArray(nIndex)) AndAlso CDbl(strArray(nIndex)) >= 1 AndAlso CDbl(strArray(nIndex)) <= 16 Then
                    Chk_Sig(CInt(strArray(nIndex))).Enabled = True
                    Chk_Sig(CInt(strArray(nIndex)) + 16).Enabled = True
                End If
            Next nIndex

            ' Missing data or the "none" flag selects the "none" box; otherwise each stored 1 or 2
            ' checks the matching ON or OFF box.
            If g_GDNow.intTS Is Nothing OrElse g_GDNow.intTS(0) = 1 Then
                Chk_Sig(0).Checked = True
            Else
                For i = 1 To 16
                    Select Case g_GDNow.intTS(i)
                        Case 1
                            If Chk_Sig(i).Enabled Then
                                ' Checking here raises CheckBox_CheckedChanged, which clears the
                                ' partner box and the "none" box.
                                Chk_Sig(i).Checked = True
                                blnTS = True
                            End If
                        Case 2
                            If Chk_Sig(i + 16).Enabled Then
                                Chk_Sig(i + 16).Checked = True
                                blnTS = True
                            End If
                    End Select
                Next i
                ' If no stored channel is enabled on this unit, "none" is checked so that at least
                ' one box in the group is set.
                If Not blnTS Then
                    Chk_Sig(0).Checked = True
                End If
            End If

            ' The deviation boxes show as many decimal places as the temperature format gives.
            NUD_DevMax.DecimalPlaces = CInt(g_PgmData2.HedDBInf.lngTempFormat)
            NUD_DevMin.DecimalPlaces = CInt(g_PgmData2.HedDBInf.lngTempFormat)

            Me.Font = New System.Drawing.Font(rm.getString("FONT_DEF").ToString(), 9)

        Catch ex As Exception
            '//****** エラーチェック 00/08/31 ADD-S ****************
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            '//****** エラーチェック 00/08/31 ADD-E ****************
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the time-signal boxes exclusive; acts only when a box becomes checked, so the unchecks
    ''' it performs re-enter this handler without further effect.
    ''' </summary>
    Private Sub CheckBox_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' sender is used late bound; its Tag holds the box index set at creation.
            If sender.Checked = True Then
                ' Checking "none" clears every channel box in both rows.
                If sender.tag = 0 Then
                    For i As Integer = 1 To 32
                        Chk_Sig(i).Checked = False
                    Next
                ElseIf sender.tag <= 16 Then
                    ' Checking an ON box clears the OFF box for the same channel and the "none"
                    ' box; e.g. checking box 3 clears box 19.
                    Chk_Sig(sender.tag + 16).Checked = False
                    Chk_Sig(0).Checked = False
                Else
                    ' Checking an OFF box clears its ON partner; e.g. box 19 clears box 3.
                    Chk_Sig(sender.tag - 16).Checked = False
                    Chk_Sig(0).Checked = False
                End If
            End If
        Catch ex As Exception
            '//****** エラーチェック 00/08/31 ADD-S ****************
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            '//****** エラーチェック 00/08/31 ADD-E ****************
        End Try
    End Sub

    ''' <summary>
    ''' Also fires while the load sets the first selection, before the load assigns the deviation
    ''' values.
    ''' </summary>
    Private Sub cmb_Sample_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmb_Sample.SelectedIndexChanged
        '//****** 試料温度「なし」時、偏差最大・最小は変更できない
        If cmb_Sample.SelectedIndex = 2 Then
            NUD_DevMax.Text = ""
            NUD_DevMax.Enabled = False
            NUD_DevMin.Text = ""
            NUD_DevMin.Enabled = False
        Else
            ' Leaving OFF restores the values held in g_GDNow, not any values typed earlier in
            ' this dialog.
            NUD_DevMax.Text = CStr(g_GDNow.sngDevMax)
            NUD_DevMax.Enabled = True
            NUD_DevMin.Text = CStr(g_GDNow.sngDevMin)
            NUD_DevMin.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Serves both radio buttons, so one switch runs it twice; each run only sets state from the
    ''' current radios, so the second run gives the same result.
    ''' </summary>
    Private Sub RefSet_CheckedChanged(sender As Object, e As EventArgs)
        Try

            Dim strArray() As String
            If opt_RefSet_Auto.Checked Then
                grb_RefManu.Enabled = False
                Dim i As Integer
                For i = 0 To g_PrgInit.PrgInit.lngRefCnt - 1
                    ' Automatic mode resets the active combos to the blank item.
                    RefInf(i).SelectedIndex = 0
                Next
            Else
                grb_RefManu.Enabled = True
                ' Switching to manual reloads the stored list from g_GDNow; if the stored mode is
                ' automatic the combos stay blank, and OK then saves item 1 for each.
                If g_GDNow.strRef <> "" AndAlso g_GDNow.strRef <> rm.getString("AUTO_F") Then
                    strArray = g_GDNow.strRef.Split(","c)

                    Dim nIndex As Integer
                    For nIndex = 0 To strArray.Length - 1
                        If nIndex >= g_PrgInit.PrgInit.lngRefCnt Then
                            Exit For
                        End If
                        RefInf(nIndex).SelectedIndex = GetRefSetIndex(strArray(nIndex), CInt(g_PgmData2.HedDBInf.lngRefMin), CInt(g_PgmData2.HedDBInf.lngRefMax))
                    Next nIndex

                End If
            End If
        Catch ex As Exception
            '//****** エラーチェック 00/08/31 ADD-S ****************
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            '//****** エラーチェック 00/08/31 ADD-E ****************
        End Try
    End Sub
End Class
End Namespace
