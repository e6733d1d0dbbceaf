' Partial form code behind the graph editor. It builds the tool buttons, switches between the
' program list and the graph view, and tracks the edit mode and graph kind in g_GEI. It also
' performs undo from snapshots in g_GDUndo and computes the program's total running time.
' MakeGraph creates the Cmd_GS buttons whose Tag values Cmd_GS_Click turns into enmMode values.
' cmd_Graph_Click resets g_GEI and, on its first run, sets the time scale and which pressure or
' humidity controls show. The radio-button handlers and Pic_GE_MouseDown then read g_GEI.int_Kind
' and int_Mode. cmd_Ok_Click writes the graph back through GraphtoPrg, and cmd_GECancel_Click
' leaves without doing so.
Partial Public Class FrmEdit
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Returns the total time of phases 1 to the last filled phase as text, with repeat blocks
	''' counted, and stores the total in seconds in g_PgmData1.lng_SumTime. It returns the plain
	''' "SUM" resource text when the repeat settings are incomplete or the ranges conflict. It
	''' returns "NAS" when the total is zero or an error occurs.
	''' </summary>
	Private Function GetSumTime() As String
		On Error GoTo ecom
		
		Dim l_lngSumTime(99) As Long '// フェーズ毎の時間
		Dim lngS As Integer '// ループカウンタ
		Dim strTimeBK As String '// 時分秒の一時格納
		Dim lngSSum As Long '// 秒算出
		' Holds two repeat blocks: index 1 is count 1, 2 is its from-phase and 3 its to-phase;
		' indexes 4 to 6 are the same for block 2. Index 0 is unused.
		Dim strPh_CmdData(6) As Integer
		Dim lngMaxPhase As Integer
		
		strPh_CmdData(1) = NUD_Count1.Value
		strPh_CmdData(2) = NUD_Count1F.Value
		strPh_CmdData(3) = NUD_Count1T.Value
		strPh_CmdData(4) = NUD_Count2.Value
		strPh_CmdData(5) = NUD_Count2F.Value
		strPh_CmdData(6) = NUD_Count2T.Value
		
		' Combo index 1 switches a repeat block off by forcing its count to 0, so the checks and
		' multiplications below skip it.
		If cmb_Count1.SelectedIndex = 1 Then
			strPh_CmdData(1) = 0
		End If
		
		If cmb_Count2.SelectedIndex = 1 Then
			strPh_CmdData(4) = 0
		End If
		
		' The last phase is the highest row with both column 1 and the time column 7 set. If no
		' row qualifies, it stays 0, no phase is summed and the result is "NAS".
		For lngS = 99 To 1 Step -1
			If g_PgmData1.str_Data(lngS, 1) <> "" AndAlso g_PgmData1.str_Data(lngS, 7) <> "" Then
				lngMaxPhase = lngS
				Exit For
			End If
		Next lngS
		
		' An enabled block (combo index 0) with a zero count or zero from-phase is incomplete, so
		' no total is shown.
		If cmb_Count1.SelectedIndex = 0 And strPh_CmdData(1) = 0 Then
			GetSumTime = rm.GetString("SUM")
			Exit Function
		End If
		
		If cmb_Count1.SelectedIndex = 0 And strPh_CmdData(2) = 0 Then
			GetSumTime = rm.GetString("SUM")
			Exit Function
		End If
		
		If cmb_Count2.SelectedIndex = 0 And strPh_CmdData(4) = 0 Then
			GetSumTime = rm.GetString("SUM")
			Exit Function
		End If
		
		If cmb_Count2.SelectedIndex = 0 And strPh_CmdData(5) = 0 Then
			GetSumTime = rm.GetString("SUM")
			Exit Function
		End If
		
		' With both blocks active, a range that starts strictly inside the other and ends outside
		' it is a partial overlap. For example, block 1 covering 2-5 and block 2 covering 4-7
		' gives "SUM".
		If strPh_CmdData(1) > 0 And strPh_CmdData(4) > 0 Then
			If (strPh_CmdData(5) > strPh_CmdData(2) And strPh_CmdData(5) < strPh_CmdData(3)) AndAlso (strPh_CmdData(6) < strPh_CmdData(2) Or strPh_CmdData(6) > strPh_CmdData(3)) Then
				GetSumTime = rm.GetString("SUM")
				Exit Function
			End If
			
			If (strPh_CmdData(6) > strPh_CmdData(2) And strPh_CmdData(6) < strPh_CmdData(3)) AndAlso (strPh_CmdData(5) < strPh_CmdData(2) Or strPh_CmdData(5) > strPh_CmdData(3)) Then
				GetSumTime = rm.GetString("SUM")
				Exit Function
			End If
			
			' Ranges that touch end-to-start, such as 2-5 and 5-8, are rejected unless one of them
			' is a single phase, such as 5-5.
			If (strPh_CmdData(2) = strPh_CmdData(6) Or strPh_CmdData(3) = strPh_CmdData(5)) Then
				If (strPh_CmdData(2) = strPh_CmdData(3) Or strPh_CmdData(5) = strPh_CmdData(6)) Then
				Else
					GetSumTime = rm.GetString("SUM")
					Exit Function
				End If
			End If
		End If
		
		For lngS = 1 To lngMaxPhase
			' With lngPress = 1, a phase whose column 5 holds the "INERT" text adds no time.
			If g_PrgInit.PrgInit.lngPress = 1 Then
				If g_PgmData1.str_Data(lngS, 5) = rm.GetString("INERT") Then
					l_lngSumTime(lngS) = 0
					GoTo NextPhase
				End If
			End If
			strTimeBK = g_PgmData1.str_Data(lngS, 7)
			If strTimeBK = "" Then
				GetSumTime = rm.GetString("SUM")
				Exit Function
			End If
			' The hour field is as wide as the digit count of lngTimeMax_Hour, followed by one
			' separator, two minute digits, another separator and two second digits. With a
			' maximum of 999 and "012x34x56", the result is 12*3600 + 34*60 + 56 = 45296 seconds.
			l_lngSumTime(lngS) = CLng(strTimeBK.Substring(0, g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length)) * 3600
			l_lngSumTime(lngS) = l_lngSumTime(lngS) + (CLng(strTimeBK.Substring(g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2)) * 60)
			l_lngSumTime(lngS) = l_lngSumTime(lngS) + CLng(strTimeBK.Substring(g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2))
			
NextPhase: 
		Next 
		
		' Each phase in a repeat range runs count+1 times. Count 2 over phases 3-5 triples those
		' three phases. A phase inside both ranges is multiplied by both factors.
		If strPh_CmdData(1) > 0 Then
			For lngS = strPh_CmdData(2) To strPh_CmdData(3)
				l_lngSumTime(lngS) = (l_lngSumTime(lngS) * (strPh_CmdData(1) + 1))
			Next 
		End If
		
		If strPh_CmdData(4) > 0 Then
			For lngS = strPh_CmdData(5) To strPh_CmdData(6)
				l_lngSumTime(lngS) = (l_lngSumTime(lngS) * (strPh_CmdData(4) + 1))
			Next 
		End If
		
		lngSSum = 0
		For lngS = 1 To 99
			lngSSum = lngSSum + l_lngSumTime(lngS)
		Next 
		If lngSSum = 0 Then
			GetSumTime = rm.GetString("NAS")
			g_PgmData1.lng_SumTime = 0
		Else
			'合計時間　時間　分　秒
			GetSumTime = (lngSSum \ 3600) & " " & rm.GetString("HOUR") & " " & Format((lngSSum Mod 3600) \ 60, "00") & " " & rm.GetString("MIN")
			'秒表示もおこなうように対応 2011.11.28
			If g_PrgInit.PrgInit.lngPress = 1 Then
				GetSumTime = GetSumTime & " " & Format(lngSSum Mod 3600 Mod 60, "00") & " " & rm.GetString("SEC")
			End If
			g_PgmData1.lng_SumTime = lngSSum
		End If
		
		Exit Function
		
ecom: 
		MessageBox.Show(Err.Description, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        GetSumTime = rm.GetString("NAS")
	End Function
	
	''' <summary>
	''' Recreates the eight Cmd_GS tool buttons inside grb_GraphShori. Existing buttons are removed
	''' and disposed first, so repeated calls leave one set with one Click handler each.
	''' </summary>
	Private Sub MakeGraph()
		On Error GoTo ecom
		
		Dim l_lngTop(8) As Long
        Dim l_sngStr(8) As String
        Dim l_intLoop As Integer
		
		' Slot 7 gets no top or text and is hidden after the loop. Each slot's Tag is its index,
		' so Cmd_GS(mode) can be looked up by enmMode value elsewhere.
		l_lngTop(1) = 65
        l_sngStr(1) = rm.GetString("MOVE")
		l_lngTop(2) = 86
        l_sngStr(2) = rm.GetString("TIMEEDIT")
		l_lngTop(3) = 113
        l_sngStr(3) = rm.GetString("SLOPEUM")
		l_lngTop(4) = 140
        l_sngStr(4) = rm.GetString("DETAIL")
		l_lngTop(5) = 167
        l_sngStr(5) = rm.GetString("ADD")
		l_lngTop(6) = 188
        l_sngStr(6) = rm.GetString("DEL")
		l_lngTop(8) = 260
        l_sngStr(8) = rm.GetString("RESTORE")
		
        For l_intLoop = 1 To 8
            If grb_GraphShori.Controls.Contains(Cmd_GS(l_intLoop)) = True Then
                grb_GraphShori.Controls.Remove(Cmd_GS(l_intLoop))
                Cmd_GS(l_intLoop).Dispose()
            End If

            Cmd_GS(l_intLoop) = New System.Windows.Forms.Button
            Me.Controls.Add(Cmd_GS(l_intLoop))

            With Cmd_GS(l_intLoop)
                .Top = l_lngTop(l_intLoop)
                .Left = 3
                .Height = 19
                .Width = 70
                ' Setting Parent moves the button from the form into the group box, so Top and
                ' Left are relative to grb_GraphShori.
                .Parent = grb_GraphShori
                .Text = l_sngStr(l_intLoop)
                .Tag = l_intLoop
                AddHandler .Click, AddressOf Cmd_GS_Click
            End With
        Next
        Cmd_GS(7).Visible = False
        Rab_Temp.Checked = True

		Exit Sub
		
ecom: 
		MessageBox.Show(Err.Description, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
	End Sub
	
	''' <summary>
	''' Switches to the graph editor. Graph data is reloaded and the mode, selection and kind are
	''' reset to no mode and temperature. The one-time setup guarded by m_blnInitFlg runs only on
	''' the first entry.
	''' </summary>
	Private Sub cmd_Graph_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_Graph.Click
		Dim l_lngMaxT As Long
		
		On Error GoTo ecom
		
		If DrawGraphCheck = False Then
			Exit Sub
		End If
		
		Call GraphDataInit()
		' Clears the highlight of the previously active mode button before the mode is reset.
		If g_GEI.int_Mode <> 0 Then
			'色を戻す
			Cmd_GS(g_GEI.int_Mode).BackColor = System.Drawing.SystemColors.Control
		End If
		g_GEI.int_SelStep = -1
		g_GEI.int_Kind = enmKind.kindTemp
		g_GEI.int_Mode = enmMode.ModeNoSel
		Rab_Temp.Checked = True
		
		If m_blnInitFlg = True Then
			If g_GD(0).intCnt > 0 Then
				' Scale in whole hours past the last temperature point, plus one, capped at 500. A
				' last point at 7200 s gives 7200\3600+1 = 3 hours, so sng_Scr = 10800 s. With no
				' points, the scale is 36000 s.
				l_lngMaxT = CLng(g_GD(0).GDI(g_GD(0).intCnt).sngTime) \ 3600 + 1
				If l_lngMaxT > 500 Then
					l_lngMaxT = 500
				End If
				g_GEI.GJTime.sng_Scr = l_lngMaxT * 3600
			Else
				g_GEI.GJTime.sng_Scr = 36000
			End If
			g_GEI.GJTime.int_Type = 1
		End If
		Call GE_PaintStab(Pic_GE)
		
        lblCurInf.Visible = False

        Call SwitchDisplay(False)
		
        Dim blPressTypeFlg As Boolean
        If m_blnInitFlg = True Then
            Call ClearNowTimeInfo()

            'グラフデータを取得
            Call cmd_PgmGraphInit_Click(eventSender, eventArgs)

            ' The pressure layout applies only when lngPress = 1 and lngType is neither 0 nor 5.
            ' It shows the pressure radio button, labels and grid captions and hides the humidity
            ' ones. Otherwise the reverse applies.
            blPressTypeFlg = (g_PrgInit.PrgInit.lngPress = 1 And g_PrgInit.PrgInit.lngType <> 0 And g_PrgInit.PrgInit.lngType <> 5)
            Rab_Humi.Visible = Not blPressTypeFlg	  '20101208 値変更
            Rab_Press.Enabled = blPressTypeFlg	  'ドーム２入りは使用できるように変更対応 20101208
            Rab_Press.Visible = blPressTypeFlg
            Lab_GE_Humi_T.Visible = Not blPressTypeFlg
            Lab_GE_Humi.Visible = Not blPressTypeFlg
            Lab_GE_Sample_T.Visible = Not blPressTypeFlg
            Lab_GE_Sample.Visible = Not blPressTypeFlg
            Lab_GE_DevMax_T.Visible = Not blPressTypeFlg
            Lab_GE_DevMax.Visible = Not blPressTypeFlg
            Lab_GE_DevMin_T.Visible = Not blPressTypeFlg
            Lab_GE_DevMin.Visible = Not blPressTypeFlg
            Lab_GE_Wind_T.Visible = Not blPressTypeFlg
            Lab_GE_Wind.Visible = Not blPressTypeFlg
            Lab_GE_Ref_T.Visible = Not blPressTypeFlg
            Lab_GE_Ref.Visible = Not blPressTypeFlg
            Lab_GE_Heater_T.Visible = Not blPressTypeFlg
            Lab_GE_Heater.Visible = Not blPressTypeFlg
            Lab_GE_Dehu_T.Visible = Not blPressTypeFlg
            Lab_GE_Dehu.Visible = Not blPressTypeFlg
            Lab_GE_SubHu_T.Visible = Not blPressTypeFlg
            Lab_GE_SubHu.Visible = Not blPressTypeFlg
            Lab_GE_AutoDrain_T.Visible = Not blPressTypeFlg
            Lab_GE_AutoDrain.Visible = Not blPressTypeFlg
            Lab_GE_Press_T.Visible = blPressTypeFlg
            Lab_GE_Press.Visible = blPressTypeFlg
            Lab_GE_PressCtrl_T.Visible = blPressTypeFlg
            Lab_GE_PressCtrl.Visible = blPressTypeFlg
            Lab_GE_Vent_T.Visible = blPressTypeFlg
            Lab_GE_Vent.Visible = blPressTypeFlg
            Lab_GE_InertCnt_T.Visible = blPressTypeFlg
            Lab_GE_InertCnt.Visible = blPressTypeFlg
            Lab_GE_InertMax_T.Visible = blPressTypeFlg
            Lab_GE_InertMax.Visible = blPressTypeFlg
            Lab_GE_InertMin_T.Visible = blPressTypeFlg
            Lab_GE_InertMin.Visible = blPressTypeFlg

            Lab_GE_HumiH_H.Visible = Not blPressTypeFlg
            Lab_GE_HumiH.Visible = Not blPressTypeFlg
            Lab_GE_HumiGrid_T.Visible = Not blPressTypeFlg
            Lab_GE_HumiGrid.Visible = Not blPressTypeFlg
            Lab_GE_PressH_T.Visible = blPressTypeFlg
            Lab_GE_PressH.Visible = blPressTypeFlg
            Lab_GE_PressGrid_T.Visible = blPressTypeFlg
            Lab_GE_PressGrid.Visible = blPressTypeFlg

            ' Cleared so that later entries keep the user's scale and layout.
            m_blnInitFlg = False
        End If

        'グラフ情報画面表示
        Call NowTimeInfoDsp(Me, 0, 320, 0)

        Call Cmd_GS_Enabled()

		' Kind was just set to temperature, so an empty temperature graph starts directly in Add
		' mode with that button highlighted.
		If g_GD(g_GEI.int_Kind).intCnt <= 0 Then
			'---- Add ----
			g_GEI.int_Mode = enmMode.ModeAdd
			Cmd_GS(g_GEI.int_Mode).BackColor = System.Drawing.Color.Yellow
		End If
		
		Exit Sub
		
ecom: 
		MessageBox.Show(Err.Description, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
	End Sub
	
	''' <summary>
	''' Shared Click handler for all Cmd_GS buttons. The Tag equal to ModoUndo restores the last
	''' snapshot. Any other Tag toggles that edit mode, and clicking the active mode again cancels
	''' it.
	''' </summary>
	Private Sub Cmd_GS_Click(ByVal sender As Object, ByVal eventArgs As System.EventArgs)
		On Error GoTo ecom
		Dim objButton As System.Windows.Forms.Button
		objButton = CType(sender, System.Windows.Forms.Button)
		g_GEI.int_SelStep = -1
		
		If objButton.Tag = enmMode.ModoUndo Then
			If g_intUndoCount > 0 Then
				' Each undo level stores three snapshots in g_GDUndo, one per graph (0, 1, 2).
				' Level n uses indexes 3n-3 to 3n-1, so level 2 uses 3, 4 and 5. Clone keeps the
				' restored array separate from the snapshot array.
				g_GD(0).GDI = CType(g_GDUndo(g_intUndoCount * 3 - 3).GDI.Clone(), g_GraphDateItem())
                g_GD(0).intCnt = g_GDUndo(g_intUndoCount * 3 - 3).intCnt
				
				g_GD(1).GDI = CType(g_GDUndo(g_intUndoCount * 3 - 2).GDI.Clone(), g_GraphDateItem())
                g_GD(1).intCnt = g_GDUndo(g_intUndoCount * 3 - 2).intCnt

                g_GD(2).GDI = CType(g_GDUndo(g_intUndoCount * 3 - 1).GDI.Clone(), g_GraphDateItem())
                g_GD(2).intCnt = g_GDUndo(g_intUndoCount * 3 - 1).intCnt
				
				g_intUndoCount = g_intUndoCount - 1
			End If
			Call GE_PaintStab(Pic_GE)

            Call Cmd_GS_Enabled()

            'グラフ情報画面表示
            Call NowTimeInfoDsp(Me, 0, 320, 0)
        Else
            ' Un-highlights the old mode button first, whether the click cancels it or selects
            ' another.
            If g_GEI.int_Mode <> 0 Then
                '色を戻す
                Cmd_GS(g_GEI.int_Mode).BackColor = System.Drawing.SystemColors.Control
            End If
            If g_GEI.int_Mode = objButton.Tag Then
                'キャンセル
                g_GEI.int_Mode = enmMode.ModeNoSel
            Else
                g_GEI.int_Mode = CType(objButton.Tag, enmMode)
                Cmd_GS(g_GEI.int_Mode).BackColor = System.Drawing.Color.Yellow
            End If
        End If
		
		Exit Sub
		
ecom: 
		MessageBox.Show(Err.Description, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
	End Sub
	
	''' <summary>
	''' Runs on both check and uncheck. On uncheck, the kind comes from whichever of Rab_Press or
	''' Rab_Humi is now checked.
	''' </summary>
	Private Sub Rab_Temp_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Rab_Temp.CheckedChanged
		On Error GoTo ecom
		
		If eventSender.Checked Then
			g_GEI.int_Kind = enmKind.kindTemp
			' ModeNot is dropped when switching to temperature, and its button colour is restored.
			If g_GEI.int_Mode = enmMode.ModeNot Then
				Cmd_GS(enmMode.ModeNot).BackColor = System.Drawing.SystemColors.Control
				g_GEI.int_Mode = enmMode.ModeNoSel
			End If
		Else
			If Rab_Press.Checked Then
				g_GEI.int_Kind = enmKind.kindPress
			Else
				g_GEI.int_Kind = enmKind.kindHumi
			End If
		End If
		
		Call GE_PaintStab(Pic_GE)

        Call Cmd_GS_Enabled()

		
		Exit Sub
		
ecom: 
		MessageBox.Show(Err.Description, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
	End Sub
	
	''' <summary>
	''' Mirror of Rab_Temp_CheckedChanged for humidity. Both handlers fire on a switch, one
	''' unchecked and one checked, and both end with the same int_Kind.
	''' </summary>
	Private Sub Rab_Humi_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Rab_Humi.CheckedChanged
		On Error GoTo ecom
		
		If eventSender.Checked Then
			g_GEI.int_Kind = enmKind.kindHumi
		Else
			If Rab_Press.Checked Then
				g_GEI.int_Kind = enmKind.kindPress
			Else
				g_GEI.int_Kind = enmKind.kindTemp
			End If
		End If
		
		Call GE_PaintStab(Pic_GE)

        Call Cmd_GS_Enabled()

        Exit Sub

ecom:
        MessageBox.Show(Err.Description, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub
	
	''' <summary>
	''' Commits the graph edits to the program through GraphtoPrg. It then scrolls the list back to
	''' the first row, marks the program as changed and returns to the list view.
	''' </summary>
	Private Sub cmd_Ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_Ok.Click
		On Error GoTo ecom
		
		Call GraphtoPrg() 'グラフのデータをプログラムに反映する関数
		
		'プログラム表示画面
		VSB_List.Value = 1
        Call ListMove(VSB_List.Value)
		
		Call SetBleChagePrg(True)
		
        Call SwitchDisplay(True)

        lblCurInf.Visible = False

        Exit Sub

ecom:
        MessageBox.Show(Err.Description, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub
	
	Private Sub cmd_GECancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_GECancel.Click
		On Error GoTo ecom
		
		' g_bleUndoFlg means edits exist. The confirmation defaults to Cancel, and choosing it
		' keeps the user in the graph editor.
		If g_bleUndoFlg = True Then
			If MessageBox.Show(MsgStrAdjustment(rm.GetString("T_GRAPH_DEL_Q")), rm.GetString("TAITL"), MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
		End If
		
		' With no file open, the Edit menu is re-enabled. Graph edits are not written back on this
		' path.
		If g_strOpenFile = "" Then
			tsmEdit.Enabled = True
		End If
		
        Call SwitchDisplay(True)
        lblCurInf.Visible = False

        Exit Sub

ecom:
        MessageBox.Show(Err.Description, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub
	
	''' <summary>
	''' Handles only selection of a point for Move or Time mode. It ignores the click when no mode
	''' is active, when a button other than the left is used, or when the point falls outside 50-800
	''' on the time axis or 20-320 on the data axis after conversion.
	''' </summary>
	Private Sub Pic_GE_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pic_GE.MouseDown
		Dim intDatNo As Integer
		Dim sngTime As Single
		Dim sngData As Single
		Dim lngTime As Long
        Dim intData As Integer
        Dim lngMinT As Long = 50
        Dim lngMaxT As Long = 800
        Dim intMinD As Integer = 20
        Dim intMaxD As Integer = 320
		
		On Error GoTo ecom
		
		If g_GEI.int_Mode = 0 Then
			Exit Sub
		End If
		
		g_GEI.int_SelStep = -1
		
		sngTime = GetSelTime(eventArgs.X, -1)
		sngData = GetSelData(eventArgs.Y, g_GEI.int_Kind)
		lngTime = GetGraphTime(sngTime)
		intData = GetGraphData(sngData, g_GEI.int_Kind)
		
		If lngTime < lngMinT Or lngTime > lngMaxT Or intData < intMinD Or intData > intMaxD Then
			Exit Sub
		End If
		
		Select Case g_GEI.int_Mode
			Case enmMode.ModeMove, enmMode.ModeTime
				If eventArgs.Button = Windows.Forms.MouseButtons.Left Then
					' SelDot returns the index of the point under the cursor, or 0 when none is
					' hit.
					intDatNo = SelDot(eventArgs)
					If intDatNo > 0 Then
                        If g_GEI.int_Kind = enmKind.kindPress Then
                            If g_GEI.int_Mode = enmMode.ModeMove Then
                                ' On the pressure graph, Move mode cannot pick points whose
                                ' intPressCtrl is 2, 3, 4 or 5.
                                If g_GD(g_GEI.int_Kind).GDI(intDatNo).intPressCtrl = 5 Or g_GD(g_GEI.int_Kind).GDI(intDatNo).intPressCtrl = 4 _
                                    Or g_GD(g_GEI.int_Kind).GDI(intDatNo).intPressCtrl = 3 Or g_GD(g_GEI.int_Kind).GDI(intDatNo).intPressCtrl = 2 Then
                                    g_GEI.int_SelStep = -1
                                    Exit Sub
                                End If
                            End If
                        End If

                        ' Time mode cannot pick intPressCtrl 4 points. Points flagged bleNot are
                        ' never selected; every branch below leaves int_SelStep at -1.
                        If g_GEI.int_Mode = enmMode.ModeTime AndAlso g_GD(g_GEI.int_Kind).GDI(intDatNo).intPressCtrl = 4 Then
                            g_GEI.int_SelStep = -1
                        ElseIf Not g_GD(g_GEI.int_Kind).GDI(intDatNo).bleNot Then
                            g_GEI.int_SelStep = intDatNo
                        Else
                            If g_GEI.int_Kind = enmKind.kindHumi And g_GEI.int_Mode = enmMode.ModeMove Then
                                If Not g_GD(0).GDI(intDatNo).bleNot Then
                                    g_GEI.int_SelStep = -1
                                Else
                                    g_GEI.int_SelStep = -1
                                End If
                            Else
                                g_GEI.int_SelStep = -1
                            End If
                        End If
                    Else
                        g_GEI.int_SelStep = -1
                    End If
                End If
		End Select

		Exit Sub

ecom:
        MessageBox.Show(Err.Description, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub
	
End Class
