' Reloads every control of the cold-test pattern editor from the loaded pattern file. It reads the
' file header for limits, the pattern index record for most settings, and the first three step
' records for the exposure temperatures and times. Each combo box is rebuilt on every call, with
' an item list that depends on the model and mode radio buttons of _FrmInitCold and on which
' panels are enabled. Each item carries the bit values it stands for, and the selection is made by
' passing the raw record field to SetSelectedIndex. Several blocks read a selection or value
' filled by an earlier block, so the order of the With blocks matters, and IsSetUpgmValue stays
' True for the whole refill.
Partial Public Class FrmEditCold
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' PGMテーブルの値を元ﾃﾞｰﾀの値に戻す。
    ''' </summary>
    Private Sub SetUpgmValue()
        ' The flag is raised before any control changes and cleared only on the last line; nothing
        ' catches exceptions in between, so a failure partway through leaves it True.
        IsSetUpgmValue = True

        'パターン情報
        Dim head As UpgmFile._UPGM_FILE_HEAD = _UpgmFile.r.header
        Dim index As UpgmFile.DB_PGM_INDEX = _UpgmFile.r.pgm_index
        ' steps(0), steps(1) and steps(2) are all read below, so the pattern must hold at least
        ' three step records: step 0 feeds preheat, precool and the high exposure, step 1 the
        ' ambient exposure time, step 2 the low exposure.
        Dim steps As UpgmFile.DB_PGM_STEP() = _UpgmFile.r.pgm_step

        ' The name bytes are decoded with code page 932 (Shift-JIS), whereas the remark below is
        ' decoded as ASCII, so any byte above 127 in the remark shows as '?'.
        Etxt_パターン名称.Text = System.Text.Encoding.GetEncoding(932).GetString(index.para.pgm_name)
        Ntxt_パターン番号.Value = index.pgm_no
        txt_備考.Text = System.Text.Encoding.ASCII.GetString(index.cmmt)

        '使用不可の最大最小を設定し、元データを設定

        '開始時の温度
        Dim start_st As Integer = ntohl(index.para.ptn_type)
        ' ptn_type is passed through ntohl before the test; 0 and 2 pick low-temperature start, 1
        ' and 3 high-temperature start, and any other value leaves both radio buttons as they
        ' were.
        Select Case start_st
            Case 0, 2
                Me.rdb_低温開始.Checked = True
            Case 1, 3
                Me.rdb_高温開始.Checked = True
        End Select

        '予熱
        With Me.Ecmb_予熱
            ' Preheat and precool below both select from steps(0).para.loop_stat and differ only
            ' in their masks, &H400 and &H800; Manual is value 0 under either mask.
            .ValidBit = New Integer() {&H400}
            .Items.Clear()
            .Items.Add(New ComboItem(rm.getString("C_MANUAL"), New Integer() {0}))
            .Items.Add(New ComboItem(rm.getString("C_AUTOMATIC"), New Integer() {&H400}))
            .SetSelectedIndex(steps(0).para.loop_stat)
        End With
        With Me.Ntxt_予熱温度
            ' Preheat temperature is editable only when Manual is chosen; the test compares the
            ' selected item's text with the same resource string used to build the item, so the
            ' combo needs a selection here.
            .Enabled = Me.Ecmb_予熱.SelectedItem.ToString = rm.getString("C_MANUAL")
            ' High-side temperatures (preheat, high exposure) set only Minimum, from base_sv_min,
            ' with InitValue at base_sv_max; the low-side ones further down instead set Maximum
            ' from base_sv_max with InitValue at base_sv_min.
            .Minimum = head.base_sv_min(0, 2)
            .InitValue = head.base_sv_max(0, 2)
            .DisabledValue = steps(0).para.sv(2)
            .Value = steps(0).para.sv(2)
        End With
        With Ntxt_高温さらし温度

            .Minimum = head.base_sv_min(0, 0)
            .InitValue = head.base_sv_max(0, 0)
            .Value = steps(0).para.sv(0)
            .DisabledValue = steps(0).para.sv(0)
        End With
        '高温さらし時間
        With Ttxt_高温さらし時間
            ' In all-items mode times use five characters, m:ss on TSB and hh:mm otherwise, and
            ' Maximum is set only on TSB, so other models keep whatever Maximum the box already
            ' had. The floor drops to zero only on TSD or TSE when the pdt_mon_stat test with 4 is
            ' non-zero; otherwise one unit is the minimum.
            If _FrmInitCold.rdb_全項目.Checked Then
                .Format = IIf(_FrmInitCold.rdb_TSB.Checked, "m:ss", "hh:mm")
                .MaxLength = 5
                If _FrmInitCold.rdb_TSB.Checked Then
                    .Maximum = "99:59"
                End If
                .Minimum = IIf((_FrmInitCold.rdb_TSD.Checked OrElse _FrmInitCold.rdb_TSE.Checked) AndAlso IsBitOn(ntohl(index.para.pdt_mon_stat), 4) <> 0, "00:00", "00:01")
            Else
                ' Outside all-items mode every exposure time uses hh:mm:ss with eight characters
                ' and a 99:59:59 ceiling, and the same zero-or-one-second floor rule applies.
                .Format = "hh:mm:ss"
                .Maximum = "99:59:59"
                .MaxLength = 8
                .Minimum = IIf((_FrmInitCold.rdb_TSD.Checked OrElse _FrmInitCold.rdb_TSE.Checked) AndAlso IsBitOn(ntohl(index.para.pdt_mon_stat), 4) <> 0, "00:00:00", "00:00:01")

            End If

            .Value = steps(0).para.sv_time
        End With
        '常温さらし時間
        With Ttxt_常温さらし時間
            ' The ambient exposure time is always shown and, unlike the high and low times, its
            ' floor is always zero; in all-items mode on TSD or TSE it and its label are disabled,
            ' though its value is still loaded from steps(1).
            Me.Ttxt_常温さらし時間.Visible = True
            lab_常温さらし.Enabled = True
            If _FrmInitCold.rdb_全項目.Checked Then
                .Format = IIf(_FrmInitCold.rdb_TSB.Checked, "m:ss", "hh:mm")
                .MaxLength = 5
                If _FrmInitCold.rdb_TSB.Checked Then
                    .Maximum = "99:59"
                End If
                .Enabled = True
                .Minimum = "00:00"
                If _FrmInitCold.rdb_TSD.Checked Or _FrmInitCold.rdb_TSE.Checked Then
                    .Enabled = False
                    lab_常温さらし.Enabled = False
                End If
            Else
                .Format = "hh:mm:ss"
                .Maximum = "99:59:59"
                .Enabled = True
                .MaxLength = 8
                .Minimum = "00:00:00"
            End If
            .Value = steps(1).para.sv_time
        End With


        '低温さらし温度
        With Ntxt_低温さらし温度
            ' The low exposure temperature must be filled here, ahead of the eco precool block,
            ' because that block reads this box's Text to decide whether eco precool is allowed.
            .Maximum = head.base_sv_max(1, 0)
            .InitValue = head.base_sv_min(1, 0)
            .Value = steps(2).para.sv(0)
            .DisabledValue = steps(2).para.sv(0)
        End With
        '低温さらし時間
        With Ttxt_低温さらし時間
            If _FrmInitCold.rdb_全項目.Checked Then
                .Format = IIf(_FrmInitCold.rdb_TSB.Checked, "m:ss", "hh:mm")
                If _FrmInitCold.rdb_TSB.Checked Then
                    .Maximum = "99:59"
                End If
                .MaxLength = 5
                .Minimum = IIf((_FrmInitCold.rdb_TSD.Checked OrElse _FrmInitCold.rdb_TSE.Checked) AndAlso IsBitOn(ntohl(index.para.pdt_mon_stat), 4) <> 0, "00:00", "00:01")
            Else
                .Format = "hh:mm:ss"
                .MaxLength = 8
                .Maximum = IIf(_FrmInitCold.rdb_TSB.Checked, "99:59:59", "99:59:59")
                .Minimum = IIf((_FrmInitCold.rdb_TSD.Checked OrElse _FrmInitCold.rdb_TSE.Checked) AndAlso IsBitOn(ntohl(index.para.pdt_mon_stat), 4) <> 0, "00:00:00", "00:00:01")
            End If
            .Value = steps(2).para.sv_time
        End With

        With Ntxt_サイクル数
            ' As with most boxes below, DisabledValue comes from init_pgm_index and Value from the
            ' loaded index, both passed raw without ntohl.
            .DisabledValue = init_pgm_index.para.cycle
            .Value = index.para.cycle

        End With


        '予冷
        With Ecmb_予冷
            .ValidBit = New Integer() {&H800}
            .Items.Clear()
            .Items.Add(New ComboItem(rm.getString("C_MANUAL"), New Integer() {0}))
            .Items.Add(New ComboItem(rm.getString("C_AUTOMATIC"), New Integer() {&H800}))
            .SetSelectedIndex(steps(0).para.loop_stat)

        End With
        With Ntxt_予冷温度
            ' Precool mirrors preheat and is editable only in Manual, but it bounds the value from
            ' above with base_sv_max and starts at base_sv_min, both for column 3.
            .Enabled = Ecmb_予冷.SelectedItem.ToString = rm.getString("C_MANUAL")
            .Maximum = head.base_sv_max(0, 3)
            .InitValue = head.base_sv_min(0, 3)
            .DisabledValue = steps(0).para.sv(3)
            .Value = steps(0).para.sv(3)
        End With
        With Ecmb_センサー位置
            ' Sensor position takes the &H700 bits of status: Upstream &H100, Downstream &H200,
            ' and Product temperature &H400, which is offered only while the init form's sample
            ' temperature control box is both enabled and checked.
            .ValidBit = New Integer() {&H700}
            .DisabledValue = New Integer() {init_pgm_index.para.status}
            .Items.Clear()

            .Items.Add(New ComboItem(rm.getString("C_UPSTREAM"), New Integer() {&H100}))
            .Items.Add(New ComboItem(rm.getString("C_DOWNSTREAM"), New Integer() {&H200}))
            If _FrmInitCold.Echk_試料温度制御.Enabled = True AndAlso _FrmInitCold.Echk_試料温度制御.Checked = True Then

                .Items.Add(New ComboItem(rm.getString("C_PRODUCT_TEMP"), New Integer() {&H400}))
            End If

            .SetSelectedIndex(index.para.status)
            ' When the stored status matches no item, for example a product temperature setting
            ' once that item is no longer offered, the fallback passes &H100, the Upstream item's
            ' value.
            If .SelectedIndex = -1 Then
                .SetSelectedIndex(&H100)
            End If
        End With

        'エコ運転（予熱）チェックボックスの初期表示
        With Echk_エコ運転予熱
            ' status is shared by this and later controls under masks that do not overlap: &H40
            ' and &H80 for eco, &H20 saving, &H3 exposure control, &H700 sensor position, &HF0000
            ' reference sensor and &H2000000 auxiliary cooling; a new option on this field needs
            ' bits outside these.
            .ValidBit = &H40
            'パネルが使用可能の場合
            If Me.Pnl_エコ運転.Enabled Then
                '現在のデータ上の値と一致していたら表示
                .Value = index.para.status

                ' Eco preheat is editable only while IsBitOn(status, &H1) is zero; when the panel
                ' is disabled it is only unchecked, and its Enabled state is left as it was.
                If IsBitOn(ntohl(index.para.status), &H1) = 0 Then
                    .Enabled = True
                Else
                    .Enabled = False
                End If
            Else
                .Checked = False
            End If
        End With
        'エコ運転（予冷）チェックボックスの初期表示
        With Echk_エコ運転予冷
            .ValidBit = &H80
            'パネルが使用可能の場合
            If Me.Pnl_エコ運転.Enabled Then
                ' Text is a string compared with a Double, so Visual Basic converts it to a
                ' number; a low exposure temperature such as -70 is below -65.0 and disables and
                ' clears eco precool before the status test is reached.
                If Ntxt_低温さらし温度.Text < -65.0 Then
                    .Enabled = False
                    .Checked = False
                ElseIf IsBitOn(ntohl(index.para.status), &H1) <> 0 Then
                    .Enabled = False
                    .Checked = False
                Else
                    .Enabled = True
                    '現在のデータ上の値と一致していたら表示
                    .Value = index.para.status

                End If

            Else
                .Checked = False
            End If


        End With


        '節約運転
        With Me.Ecmb_節約運転
            .ValidBit = New Integer() {&H20}
            .DisabledValue = New Integer() {init_pgm_index.para.status}
            .Items.Clear()
            ' With its panel disabled, saving operation gets no items at all; when enabled, On
            ' (&H20) is withheld only on TSE with IsBitOn(status, 1) non-zero.
            If Pnl_節約運転.Enabled = True Then
                .Items.Add(New ComboItem(rm.getString("C_OFF_0"), New Integer() {0}))
                If _FrmInitCold.rdb_TSE.Checked = False OrElse (IsBitOn(ntohl(index.para.status), 1) = 0) Then
                    .Items.Add(New ComboItem(rm.getString("C_ON_0"), New Integer() {&H20}))
                End If
                .SetSelectedIndex(index.para.status)
            End If
        End With
        'さらし制御
        With Me.Ecmb_さらし制御
            ' Exposure control spans two fields, so each item is a pair: mask &H3 applies to
            ' status and &H10 to pdt_mon_stat. Only the second element of DisabledValue goes
            ' through ntohl.
            .ValidBit = New Integer() {&H3, &H10}
            .DisabledValue = New Integer() {init_pgm_index.para.status, ntohl(init_pgm_index.para.pdt_mon_stat)}
            .Items.Clear()
            ' Off is offered on TSD and TSE, when IsTSx_TSxChanged("TSA", "TSD") holds, or when
            ' the pdt_mon_stat test is zero; on TSA with that test set and no such change, only
            ' the non-Off choices remain.
            If _FrmInitCold.rdb_TSD.Checked OrElse _FrmInitCold.rdb_TSE.Checked OrElse IsTSx_TSxChanged("TSA", "TSD") OrElse _
                IsBitOn(ntohl(index.para.pdt_mon_stat), 4) = 0 Then
                .Items.Add(New ComboItem(rm.getString("C_OFF_0"), New Integer() {&H0, &H0}))
            End If

            .Items.Add(New ComboItem(rm.getString("C_TM_GUARANTEE"), New Integer() {&H1, &H0}))
            ' Quick exposure needs three things. The model is TSE, the eco panel is disabled, or
            ' both eco status tests (6 and 7) are zero; the model is not TSE or test 6 is zero;
            ' and it is never offered on TSB. On TSE with test 6 set it is hidden, while on TSA
            ' with the eco panel disabled it appears.
            If _FrmInitCold.rdb_TSE.Checked OrElse (Pnl_エコ運転.Enabled = False) OrElse (IsBitOn(ntohl(index.para.status), 6) = 0 AndAlso IsBitOn(ntohl(index.para.status), 7) = 0) Then
                If Not _FrmInitCold.rdb_TSE.Checked OrElse IsBitOn(ntohl(index.para.status), 6) = 0 Then
                    If Not _FrmInitCold.rdb_TSB.Checked Then
                        .Items.Add(New ComboItem(rm.getString("C_QUICK_EXP"), New Integer() {&H2, &H0}))
                    End If
                End If
            End If
            ' The product temperature trigger exists only on TSD and is the only item whose value
            ' lies in pdt_mon_stat (&H10) instead of status.
            If _FrmInitCold.rdb_TSD.Checked Then
                .Items.Add(New ComboItem(rm.getString("C_PRODUCT_TEMP_TRIGGER"), New Integer() {&H0, &H10}))
            End If
            ' On TSA only the status half is matched; other models pass pdt_mon_stat too, because
            ' the trigger item {0, &H10} differs from Off {0, 0} only in that second value.
            If _FrmInitCold.rdb_TSA.Checked Then
                .SetSelectedIndex(index.para.status)
            Else
                .SetSelectedIndex(index.para.status, index.para.pdt_mon_stat)
            End If
            If .SelectedIndex = -1 Then
                .SetSelectedItem(rm.getString("C_OFF_0"))
            End If

        End With
        '参照センサー
        With Me.Ecmb_参照センサー
            ' The reference sensor uses the status bits &HF0000. Automatic, Upstream and
            ' Downstream are offered only while the pdt_mon_stat test is zero, and Product
            ' temperature (&H80000) only while the sample monitor group is enabled; unmatched data
            ' falls back to &H20000, Upstream.
            .ValidBit = New Integer() {&HF0000}
            .DisabledValue = New Integer() {init_pgm_index.para.status}
            .Items.Clear()
            If Pnl_参照センサー.Enabled = True Then
                If IsBitOn(ntohl(index.para.pdt_mon_stat), 4) = 0 Then
                    .Items.Add(New ComboItem(rm.getString("C_AUTOMATIC"), New Integer() {&H10000}))
                    .Items.Add(New ComboItem(rm.getString("C_UPSTREAM"), New Integer() {&H20000}))
                    .Items.Add(New ComboItem(rm.getString("C_DOWNSTREAM"), New Integer() {&H40000}))
                End If
                If grb_試料温度モニタ.Enabled = True Then
                    .Items.Add(New ComboItem(rm.getString("C_PRODUCT_TEMP"), New Integer() {&H80000}))
                End If
                .SetSelectedIndex(index.para.status)
                If .SelectedIndex = -1 Then
                    .SetSelectedIndex(&H20000)
                End If
            End If

        End With
        '終了条件
        With Me.Ecmb_終了条件
            ' End condition pairs end_stat (mask &HF) with end_stop_rsv (mask &HFF). Every stop
            ' variant shares end_stat 2 and differs only in end_stop_rsv, e.g. Defrost and stop is
            ' {2, 2} and Dry and stop {2, 1}, while Ready is {4, 0}.
            .ValidBit = New Integer() {&HF, &HFF}
            .DisabledValue = New Integer() {init_pgm_index.para.end_stat, init_pgm_index.para.end_stop_rsv}
            .Items.Clear()
            If Pnl_終了条件.Enabled Then
                .Items.Add(New ComboItem(rm.getString("C_STOP"), New Integer() {&H2, &H0}))
                If Not _FrmInitCold.rdb_TSB.Checked Then
                    .Items.Add(New ComboItem(rm.getString("C_DEFROST_AND_STOP"), New Integer() {&H2, &H2}))
                End If


                .Items.Add(New ComboItem(rm.getString("C_READY"), New Integer() {&H4, &H0}))

                If _FrmInitCold.rdb_TSA.Checked Then
                    .Items.Add(New ComboItem(rm.getString("C_DRY_AND_STOP"), New Integer() {&H2, &H1}))

                    ' Ambient stop is offered on TSA when IsBitOn on the header's d_pgm_data_info
                    ' with 0 is non-zero, or when the 3-zone radio is checked.
                    If IsBitOn(head.d_pgm_data_info, 0) <> 0 OrElse _FrmInitCold.rdb_3ゾーン.Checked Then
                        .Items.Add(New ComboItem(rm.getString("C_AMB_STOP"), New Integer() {&H2, &H4}))
                    End If
                    .Items.Add(New ComboItem(rm.getString("C_DEFROST_DRY_AND_STOP"), New Integer() {&H2, &H3}))
                ElseIf _FrmInitCold.rdb_TSD.Checked Then

                    .Items.Add(New ComboItem(rm.getString("C_AMB_TEMP_STOP"), New Integer() {&H2, &H40}))
                    .Items.Add(New ComboItem(rm.getString("C_AMB_DEF_STOP"), New Integer() {&H2, &H8}))
                ElseIf _FrmInitCold.rdb_TSB.Checked Then
                    .Items.Add(New ComboItem(rm.getString("C_FTR_STOP"), New Integer() {&H2, &H20}))

                End If

                ' Stop is the fallback when the stored pair matches none of the current model's
                ' items, e.g. a TSD-only {2, &H40} loaded while TSA is selected.
                .SetSelectedIndex(index.para.end_stat, index.para.end_stop_rsv)
                If .SelectedIndex = -1 Then
                    .SetSelectedItem(rm.getString("C_STOP"))
                End If
            End If

        End With
        '試験中断
        With Ecmb_試験中断
            ' The &H7FFFFFFF mask covers all but the sign bit of ext_para(0), whose values 0, 1
            ' and 2 are Off, one time and repeat.
            .ValidBit = New Integer() {&H7FFFFFFF}
            .DisabledValue = New Integer() {init_pgm_index.para.ext_para(0)}
            .Items.Clear()
            If Pnl_試験中断.Enabled Then
                .Items.Add(New ComboItem(rm.getString("C_OFF_0"), New Integer() {&H0}))
                .Items.Add(New ComboItem(rm.getString("C_ONE_TIME"), New Integer() {&H1}))
                .Items.Add(New ComboItem(rm.getString("C_REPEAT"), New Integer() {&H2}))
                .SetSelectedIndex(index.para.ext_para(0))
                If .SelectedIndex = -1 Then
                    .SetSelectedItem(rm.getString("C_OFF_0"))
                End If
                ' The change handler is invoked directly, with an empty sender, so whatever it
                ' does for a user selection also runs for the loaded value; it runs only when the
                ' panel is enabled.
                Ecmb_試験中断_SelectedIndexChanged("", New EventArgs)

            End If

        End With
        '試験中断サイクル数
        With Ntxt_試験中断サイクル数
            .DisabledValue = init_pgm_index.para.ext_para(1)
            .InitValue = &H1000000
            If Pnl_試験中断サイクル数.Enabled Then
                ' The enable test uses raw ext_para(0), and a zero test gives the same answer in
                ' either byte order; Maximum is the loaded cycle count through ntohl, so the range
                ' runs from 0 to that count.
                .Enabled = index.para.ext_para(0) <> 0
                .Maximum = ntohl(index.para.cycle)

                .Minimum = 0
                .Value = index.para.ext_para(1)
            End If
        End With

        With Ecmb_試験中断時の常温戻し
            .ValidBit = New Integer() {&H7FFFFFFF}
            .DisabledValue = New Integer() {init_pgm_index.para.ext_para(2)}
            .Items.Clear()
            If Pnl_試験中断時の常温戻し.Enabled Then
                .Items.Add(New ComboItem(rm.getString("C_OFF_0"), New Integer() {&H0}))
                .Items.Add(New ComboItem(rm.getString("C_ON_0"), New Integer() {&H1}))
                .SetSelectedIndex(index.para.ext_para(2))
                If .SelectedIndex = -1 Then
                    .SetSelectedItem(rm.getString("C_OFF_0"))
                End If
            End If

        End With


        '除霜モード
        If Me.grb_除霜.Enabled Then

            ' If the defrost group is disabled, none of the three defrost controls is touched and
            ' they keep their previous items and values. Mode uses def_status mask &H7 (Automatic
            ' 4, Stop 1, Cycle 2), and test area control below uses &H300 of the same field.
            With Me.Ecmb_除霜モード
                .ValidBit = New Integer() {&H7}
                .DisabledValue = New Integer() {init_pgm_index.para.def_status}
                .Items.Clear()

                .Items.Add(New ComboItem(rm.getString("C_AUTOMATIC"), New Integer() {&H4}))
                .Items.Add(New ComboItem(rm.getString("C_STOP"), New Integer() {&H1}))
                .Items.Add(New ComboItem(rm.getString("C_CYCLE"), New Integer() {&H2}))
                .SetSelectedIndex(index.para.def_status)
            End With
            With Ntxt_除霜サイクル数
                ' Defrost cycles are editable only in Cycle mode and range from 1 to the pattern's
                ' cycle count, e.g. 1 to 10 for a 10-cycle pattern.
                .Enabled = rm.getString("C_CYCLE") = Ecmb_除霜モード.SelectedItem.ToString
                .Maximum = ntohl(index.para.cycle)
                .InitValue = &H1000000
                .Minimum = 1
                .isLong2 = False
                .DisabledValue = init_pgm_index.para.def_cycle

                '除霜サイクル数
                .Value = index.para.def_cycle
            End With
            With Ecmb_テストエリア制御
                .ValidBit = New Integer() {&H300}
                .DisabledValue = New Integer() {init_pgm_index.para.def_status}
                .Items.Clear()
                ' The 3-zone setup offers only Off-ambient (&H200), other setups Off 0 and On
                ' &H100; unmatched data selects the first item directly through SelectedIndex.
                If _FrmInitCold.rdb_3ゾーン.Checked Then
                    .Items.Add(New ComboItem(rm.getString("C_OFF_AMB"), New Integer() {&H200}))
                Else
                    .Items.Add(New ComboItem(rm.getString("C_OFF_1"), New Integer() {&H0}))
                    .Items.Add(New ComboItem(rm.getString("C_ON_1"), New Integer() {&H100}))
                End If

                .SetSelectedIndex(index.para.def_status)
                If .SelectedIndex = -1 Then .SelectedIndex = 0
                ' And binds tighter than Or, so this reads (TSD and profile only) or (TSE and
                ' profile only); profile-only mode on either model locks the control and its
                ' label.
                If _FrmInitCold.rdb_TSD.Checked And _FrmInitCold.rdb_プロファイルのみ.Checked Or _FrmInitCold.rdb_TSE.Checked And _FrmInitCold.rdb_プロファイルのみ.Checked Then
                    .Enabled = False
                    lab_テストエリア制御.Enabled = False

                Else
                    .Enabled = True
                    lab_テストエリア制御.Enabled = True
                End If

            End With
        End If
        '出力

        For i As Integer = 1 To 2
            ' Both output channels are looked up by name in grb_出力.Controls, so the combos and the
            ' on-time box with suffixes 1 and 2 must sit directly in that group; channel i reads
            ' time_sig(i - 1) and sig_ontime(i - 1).
            With DirectCast(Me.grb_出力.Controls("Ecmb_タイムシグナル" & CStr(i)), ExComboBox)

                ' The signal mode takes mask &H707 of time_sig, and the timing combo below takes
                ' &H38 of the same word, so the two combos split one field.
                .ValidBit = New Integer() {&H707}
                .DisabledValue = New Integer() {init_pgm_index.para.time_sig(i - 1)}

                .Items.Clear()
                If Me.grb_出力.Enabled = True Then
                    .Items.Add(New ComboItem(rm.getString("C_OFF_2"), New Integer() {&H1}))
                    .Items.Add(New ComboItem(rm.getString("C_ON_IN_TEST"), New Integer() {&H2}))
                    .Items.Add(New ComboItem(rm.getString("C_ON_IN_PAUSE"), New Integer() {&H4}))
                    .Items.Add(New ComboItem(rm.getString("C_HI_TEMP_EXP"), New Integer() {&H100}))
                    If _FrmInitCold.rdb_3ゾーン.Checked Then
                        .Items.Add(New ComboItem(rm.getString("C_AMB_EXP"), New Integer() {&H200}))
                    End If
                    .Items.Add(New ComboItem(rm.getString("C_LOW_TEMP_EXP"), New Integer() {&H400}))
                    .SetSelectedIndex(index.para.time_sig(i - 1))
                    If .SelectedIndex = -1 Then
                        .SetSelectedItem(rm.getString("C_OFF_2"))
                    End If

                End If
                ' Enabled depends only on the mode radios; the combo is disabled just when not in
                ' all-items mode and the model is TSD or TSE.
                If _FrmInitCold.rdb_全項目.Checked Then
                    .Enabled = True
                ElseIf _FrmInitCold.rdb_TSD.Checked Or _FrmInitCold.rdb_TSE.Checked Then
                    .Enabled = False
                Else
                    .Enabled = True
                End If
            End With
            With DirectCast(Me.grb_出力.Controls("Ecmb_タイムシグナルOn" & CStr(i)), ExComboBox)
                .ValidBit = New Integer() {&H38}
                .DisabledValue = New Integer() {init_pgm_index.para.time_sig(i - 1)}
                .Items.Clear()
                If grb_出力.Enabled Then
                    ' The timing list is built from the mode combo's selection just made, which is
                    ' why the mode block must run first. Only the three exposure modes get timing
                    ' items, and On after attain (&H20) is left out for ambient exposure.
                    Select Case DirectCast(Me.grb_出力.Controls("Ecmb_タイムシグナル" & CStr(i)), ExComboBox).SelectedItem.ToString
                        Case rm.getString("C_HI_TEMP_EXP"), rm.getString("C_AMB_EXP"), rm.getString("C_LOW_TEMP_EXP")
                            .Items.Add(New ComboItem(rm.getString("C_ON_IN_EXP"), New Integer() {&H8}))
                            .Items.Add(New ComboItem(rm.getString("C_ON_AFTER_EXP"), New Integer() {&H10}))
                            If rm.getString("C_AMB_EXP") <> DirectCast(Me.grb_出力.Controls("Ecmb_タイムシグナル" & CStr(i)), ExComboBox).SelectedItem.ToString Then
                                .Items.Add(New ComboItem(rm.getString("C_ON_AFTER_ATTAIN"), New Integer() {&H20}))
                            End If
                            .SetSelectedIndex(index.para.time_sig(i - 1))
                            If .SelectedIndex = -1 Then
                                .SetSelectedItem(rm.getString("C_ON_IN_EXP"))
                            End If
                            .Enabled = True
                        Case Else
                            ' For any non-exposure mode the timing list stays empty and the combo
                            ' is disabled.
                            .Enabled = False

                    End Select
                End If
            End With
            With DirectCast(Me.grb_出力.Controls("Ntxt_タイムシグナルOntime" & CStr(i)), NumTextBox)
                .DisabledValue = init_pgm_index.para.sig_ontime(i - 1)
                If Me.grb_出力.Enabled Then
                    ' An empty timing combo has no selected item, so Nothing is checked before
                    ' ToString; the on-time box is editable only for On after exposure, but its
                    ' Value is loaded whenever the group is enabled.
                    If IsNothing(DirectCast(Me.grb_出力.Controls("Ecmb_タイムシグナルOn" & CStr(i)), ExComboBox).SelectedItem) Then
                        .Enabled = False
                    Else
                        .Enabled = rm.getString("C_ON_AFTER_EXP") = DirectCast(Me.grb_出力.Controls("Ecmb_タイムシグナルOn" & CStr(i)), ExComboBox).SelectedItem.ToString
                    End If
                    .Value = index.para.sig_ontime(i - 1)
                Else
                    .Enabled = False
                End If

            End With
        Next
        '温度過昇防止
        With Ntxt_温度過昇防止
            ' The over- and under-temperature limits are loaded with no panel check and no bounds
            ' set here.
            .DisabledValue = init_pgm_index.para.lmt_dv_hi

            .Value = index.para.lmt_dv_hi

        End With
        '温度過冷防止
        With Ntxt_温度過冷防止
            .DisabledValue = init_pgm_index.para.lmt_dv_low

            .Value = index.para.lmt_dv_low
        End With

        '前処理
        With Me.Ecmb_前処理
            ' Pre-processing on/off is bit &H1 of cyc_start_rsv; the temperature and time boxes
            ' below read this combo's selection, so it must be filled first.
            .ValidBit = New Integer() {&H1}
            .DisabledValue = New Integer() {init_pgm_index.para.cyc_start_rsv}
            .Items.Clear()
            If Me.Pnl_前処理.Enabled Then
                .Items.Add(New ComboItem(rm.getString("C_OFF_0"), New Integer() {&H0}))
                .Items.Add(New ComboItem(rm.getString("C_ON_0"), New Integer() {&H1}))
                .SetSelectedIndex(index.para.cyc_start_rsv)
            End If
        End With
        With Me.Ntxt_前処理温度
            .DisabledValue = init_pgm_index.para.bef_run_sv(0)
            If Me.Pnl_前処理.Enabled Then
                .Enabled = rm.getString("C_ON_0") = Me.Ecmb_前処理.SelectedItem.ToString
                ' Bounds come from the header's d_pre_run_sv_min and d_pre_run_sv_max, and the
                ' maximum doubles as InitValue.
                .Minimum = head.d_pre_run_sv_min
                .Maximum = head.d_pre_run_sv_max
                .InitValue = head.d_pre_run_sv_max
                .Value = index.para.bef_run_sv(0)
            Else
                .Enabled = False
            End If
        End With
        With Me.Ttxt_前処理時間
            ' DisabledValue goes through ntohl while Value takes raw bef_run_time. The format
            ' follows the TSB rule (m:ss, otherwise hh:mm) but stays at five characters with a
            ' 00:01 floor regardless of all-items mode.
            .DisabledValue = ntohl(init_pgm_index.para.bef_run_time)
            If Pnl_前処理.Enabled Then
                .Enabled = rm.getString("C_ON_0") = Me.Ecmb_前処理.SelectedItem.ToString
                .Format = IIf(_FrmInitCold.rdb_TSB.Checked, "m:ss", "hh:mm")
                .Maximum = "99:59"
                .MaxLength = 5
                .Minimum = "00:01"
                .Value = index.para.bef_run_time
            Else
                .Enabled = False
            End If
        End With
        '後処理
        With Ecmb_後処理
            ' Post-processing uses only the top bit &H80000000 of end_stop_rsv, which does not
            ' overlap the &HFF mask the end condition combo applies to that same field.
            .ValidBit = New Integer() {&H80000000}
            .DisabledValue = New Integer() {init_pgm_index.para.end_stop_rsv}
            .Items.Clear()
            If Pnl_後処理.Enabled Then

                .Items.Add(New ComboItem(rm.getString("C_OFF_0"), New Integer() {&H0}))
                .Items.Add(New ComboItem(rm.getString("C_ON_0"), New Integer() {&H80000000}))
                .SetSelectedIndex(index.para.end_stop_rsv)
            End If
        End With


        With Ntxt_後処理温度
            .DisabledValue = init_pgm_index.para.aft_run_sv(0)
            If Pnl_後処理.Enabled Then
                .Enabled = rm.getString("C_ON_0") = Ecmb_後処理.SelectedItem.ToString
                .Minimum = head.d_aft_run_sv_min
                .Maximum = head.d_aft_run_sv_max
                .InitValue = head.d_aft_run_sv_max
                .Value = index.para.aft_run_sv(0)
            Else
                .Enabled = False
            End If
        End With
        ' This mirrors the pre-processing time, with aft_run_time and the post-processing combo's
        ' selection.
        With Ttxt_後処理時間
            .DisabledValue = ntohl(init_pgm_index.para.aft_run_time)
            If Pnl_後処理.Enabled Then
                .Enabled = rm.getString("C_ON_0") = Ecmb_後処理.SelectedItem.ToString
                .Format = IIf(_FrmInitCold.rdb_TSB.Checked, "m:ss", "hh:mm")
                .Maximum = "99:59"
                .MaxLength = 5
                .Minimum = "00:01"
                .Value = index.para.aft_run_time
            Else
                .Enabled = False
            End If
        End With
        'トリガー機能
        With Me.Ecmb_トリガー機能
            ' The trigger function is bit &H10 of pdt_mon_stat and gets items only while the
            ' sample monitor group is enabled.
            .ValidBit = New Integer() {&H10}
            .DisabledValue = New Integer() {init_pgm_index.para.pdt_mon_stat}
            .Items.Clear()

            If Me.grb_試料温度モニタ.Enabled Then
                If _FrmInitCold.rdb_TSA.Checked Then
                    ' On TSA it is offered only when the reference sensor bits of status equal
                    ' &H80000, the value of that combo's Product temperature item; e.g.
                    ' ntohl(status) And &HF0000 giving &H20000 (Upstream) disables it.
                    If (ntohl(index.para.status) And &HF0000) = &H80000 Then
                        .Enabled = True
                        .Items.Add(New ComboItem(rm.getString("C_OFF_0"), New Integer() {&H0}))
                        .Items.Add(New ComboItem(rm.getString("C_ON_0"), New Integer() {&H10}))
                        ' After a model change from TSD to TSA the stored setting is ignored and
                        ' Off is forced.
                        If IsTSxToTSxChanged("TSD", "TSA") Then
                            .SetSelectedItem(rm.getString("C_OFF_0"))
                        Else
                            .SetSelectedIndex(index.para.pdt_mon_stat)
                        End If
                    Else
                        .Enabled = False
                    End If
                    'TSDの場合
                Else
                    ' On other models it needs the exposure control bits &H3 of status at 0 and
                    ' bit &H10 of pdt_mon_stat set, which is exactly the pair stored by the
                    ' exposure control combo's product temperature trigger item.
                    If (ntohl(index.para.status) And &H3) = &H0 AndAlso &H10 = (ntohl(index.para.pdt_mon_stat) And &H10) Then
                        .Enabled = True
                        .Items.Add(New ComboItem(rm.getString("C_OFF_0"), New Integer() {&H0}))
                        .Items.Add(New ComboItem(rm.getString("C_ON_0"), New Integer() {&H10}))
                        If IsTSxToTSxChanged("TSA", "TSD") Then
                            .SetSelectedItem(rm.getString("C_OFF_0"))
                        Else
                            .SetSelectedIndex(index.para.pdt_mon_stat)
                        End If
                    Else
                        .Enabled = False
                    End If
                End If
            End If

        End With


        'トリガー条件
        With Ecmb_トリガー条件
            .ValidBit = New Integer() {&H1F00}
            .DisabledValue = New Integer() {init_pgm_index.para.pdt_mon_stat}
            .Items.Clear()

            If Me.grb_試料温度モニタ.Enabled Then

                ' Trigger condition, sensor and forced transition time share one enable rule: the
                ' pdt_mon_stat test with 4 is non-zero and IsTSx_TSxChanged("TSA", "TSD") is
                ' False. All (&H1000) and 1 (&H800) are always offered, 2 to 4 only with the init
                ' form's three-point expansion checked.
                If IsBitOn(ntohl(index.para.pdt_mon_stat), 4) <> 0 AndAlso IsTSx_TSxChanged("TSA", "TSD") = False Then
                    .Enabled = True
                    .Items.Add(New ComboItem(rm.getString("C_ALL"), New Integer() {&H1000}))
                    .Items.Add(New ComboItem(rm.getString("C_1"), New Integer() {&H800}))
                    If _FrmInitCold.Echk_試料温度モニター3点増設.Checked Then
                        .Items.Add(New ComboItem(rm.getString("C_2"), New Integer() {&H400}))
                        .Items.Add(New ComboItem(rm.getString("C_3"), New Integer() {&H200}))
                        .Items.Add(New ComboItem(rm.getString("C_4"), New Integer() {&H100}))
                    End If

                    .SetSelectedIndex(index.para.pdt_mon_stat)
                Else
                    .Enabled = False
                End If
            End If
        End With
        'センサー
        With Ecmb_センサー
            .ValidBit = New Integer() {&H3}
            .DisabledValue = New Integer() {init_pgm_index.para.pdt_mon_stat}
            .Items.Clear()
            .Items.Add(New ComboItem(rm.getString("C_ALWAYS"), New Integer() {&H2}))
            .Items.Add(New ComboItem(rm.getString("C_FOR_5_CYCLES"), New Integer() {&H1}))

            ' Unlike the neighbouring combos, the sensor gets its items and selection even when
            ' the monitor group is disabled; only Enabled is left unchanged then.
            .SetSelectedIndex(index.para.pdt_mon_stat)

            If Me.grb_試料温度モニタ.Enabled Then

                If IsBitOn(ntohl(index.para.pdt_mon_stat), 4) <> 0 AndAlso IsTSx_TSxChanged("TSA", "TSD") = False Then
                    .Enabled = True
                Else
                    .Enabled = False
                End If
            End If
        End With
        '強制さらし移行時間
        With Ttxt_強制さらし移行時間
            .DisabledValue = ntohl(init_pgm_index.para.stt_frc_skip_time)
            If Me.grb_試料温度モニタ.Enabled Then
                ' The range is 0 to 59940 in the box's own unit; Value is loaded raw while
                ' DisabledValue is converted with ntohl.
                .Maximum = 59940
                .Minimum = 0
                .Enabled = IsBitOn(ntohl(index.para.pdt_mon_stat), 4) <> 0 AndAlso IsTSx_TSxChanged("TSA", "TSD") = False
                .Value = index.para.stt_frc_skip_time
            Else
                .Enabled = False
            End If
        End With

        With Ecmb_補助冷却
            ' Auxiliary cooling is bit &H2000000 of status and gets items only while its panel is
            ' enabled.
            .ValidBit = New Integer() {&H2000000}
            .DisabledValue = New Integer() {init_pgm_index.para.status}
            .Items.Clear()
            If Pnl_補助冷却.Enabled Then
                .Items.Add(New ComboItem(rm.getString("C_OFF_0"), New Integer() {0}))
                .Items.Add(New ComboItem(rm.getString("C_ON_0"), New Integer() {&H2000000}))
                .SetSelectedIndex(index.para.status)
            End If

        End With

        ' Cleared only after every control, including the test interruption change handler called
        ' above, has been filled.
        IsSetUpgmValue = False
    End Sub


End Class
