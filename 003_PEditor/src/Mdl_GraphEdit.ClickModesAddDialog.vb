' Turns mouse clicks on the program graph into edits of the shared per-kind point tables g_GD
' (index 0 temperature, 1 humidity, 2 pressure), where each table holds points GDI(0..intCnt)
' ordered by time. Each handler reads the active chart from g_GEI.int_Kind and converts or
' hit-tests the mouse position. It then checks its preconditions, calls SetUndo only once it is
' about to change data, and returns True when something changed. A time move, a delete and an add
' act on all three tables at the same index so their points stay aligned in time, while a value
' move, an include toggle and an ignore toggle change only the active chart. Adding goes through a
' modal frmPgmGraphData dialog that is prefilled from the neighbouring points.
Partial Module Mdl_GraphEdit

	''' <summary>
	''' 移動モード実行の関数
	''' </summary>
	''' <param name="e">このコマンドが起動されたときのパラメータ</param>
	''' <returns>処理が実行されたかのフラグ</returns>
	Public Function Sub_Mode_Move(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean

		' The drag start step saved in g_GEI.int_SelStep picks the point, and the time is computed
		' relative to the step before it. All three values are clamped to their kind's Min~Max
		' range up front, even though at most one of them is used.
		Dim intKind As Integer
		Dim i As Integer
		Dim sngTime As Single
		Dim sngData As Single
		Dim sngTempData As Single
		Dim sngHumiData As Single
		Dim intSelStep As Integer
		Dim sngTimeDis As Single

		Dim sngPressData As Single

		intKind = g_GEI.int_Kind
		sngTime = GetSelTime(e.X, g_GEI.int_SelStep - 1)
		sngTempData = GetSelData(e.Y, enmKind.kindTemp)			'イベントハンドラからMouseMove用の数値を取得
		sngHumiData = GetSelData(e.Y, enmKind.kindHumi)
		sngTempData = LimitCutSngData(sngTempData, enmKind.kindTemp)	'Min~Maxの範囲を超えていないかチェック
		sngHumiData = LimitCutSngData(sngHumiData, enmKind.kindHumi)

		sngPressData = GetSelData(e.Y, enmKind.kindPress)	 'イベントハンドラからMouseMove用の数値を取得
		sngPressData = LimitCutSngData(sngPressData, enmKind.kindPress)   'Min~Maxの範囲を超えていないかチェック

		intSelStep = g_GEI.int_SelStep			 'ドラッグ開始のステップを退避
		' Cleared before any check, so every mouse release ends the drag even when the move is
		' rejected.
		g_GEI.int_SelStep = -1				 '初期化
		Sub_Mode_Move = False

		' Step 0 and negative steps never move, and neither does a point that is disabled (bleNot)
		' on the active chart.
		If intSelStep <= 0 Then GoTo proc_exit   '--->
		If g_GD(intKind).GDI(intSelStep).bleNot Then GoTo proc_exit   '--->

		With g_GD(intKind)
			If g_GEI.int_Mode = enmMode.ModeTime Then
				If intSelStep = 0 Then
					sngTime = 0
				ElseIf intSelStep > 0 Then
					' A time move is rejected when it would put the point before the previous
					' point, or make the gap to it larger than lngTimeMax or smaller than
					' lngTimeMin. Only the active chart's previous point is checked.
					If sngTime < .GDI(intSelStep - 1).sngTime Or sngTime - .GDI(intSelStep - 1).sngTime > g_PgmData1.HedDBInf.lngTimeMax Or sngTime - .GDI(intSelStep - 1).sngTime < g_PgmData1.HedDBInf.lngTimeMin Then GoTo proc_exit   '--->
				End If
			End If
		End With

		SetUndo()   'Undoの設定

		' Pressure, humidity and temperature are handled in that order, and the loop index doubles
		' as the kind index.
		For i = 2 To 0 Step -1	   'i:0->kindTemp,	2->kindPress,   1->kindHumi
			With g_GD(i)
				If i = 0 Then		   '温度
					sngData = sngTempData
				ElseIf i = 2 Then	   '圧力
					sngData = sngPressData
				Else				'湿度
					sngData = sngHumiData
				End If
				' Taken from this kind's point before it is overwritten, so later points keep
				' their spacing: a point at 160 moved to 190 shifts every later point by 30.
				sngTimeDis = sngTime - .GDI(intSelStep).sngTime
				' A value move changes only the active chart, while a time move (ModeTime) applies
				' to all three charts so their time axes stay aligned.
				If g_GEI.int_Mode = enmMode.ModeMove And i = g_GEI.int_Kind Then
					'対象のチャートののみデータを更新する(温度,湿度)
					.GDI(intSelStep).sngData = sngData
				ElseIf g_GEI.int_Mode = enmMode.ModeTime Then
					.GDI(intSelStep).sngTime = sngTime
					' The upper bound includes intCnt, so the last point shifts too.
					For j As Integer = intSelStep + 1 To .intCnt
						.GDI(j).sngTime += sngTimeDis
					Next
				End If
			End With
		Next

		Sub_Mode_Move = True

proc_exit:

	End Function

	''' <summary>
	''' 消去モード実行の関数
	''' </summary>
	''' <param name="e">このコマンドが起動されたときのパラメータ</param>
	''' <returns>処理が実行されたかのフラグ</returns>
	''' <remarks>すべてのチャートに反映される</remarks>
	Public Function Sub_Mode_Del(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean

		' Deletion removes the hit point from all three charts at the same index. SelDot's result
		' is used as that index, and 0 or less cancels, so the start point is never deleted.
		Dim intKind As Integer
		Dim intSelDot As Integer
		Dim i As Integer

		intKind = g_GEI.int_Kind
		intSelDot = SelDot(e)
		Sub_Mode_Del = False
		If intSelDot <= 0 Then GoTo proc_exit   '--->

		SetUndo()   'Undoの設定

		For intKind = 2 To 0 Step -1
			With g_GD(intKind)
				' Shifts the later points down by one. The last slot then still duplicates its
				' left neighbour, so it is reset to defaults before intCnt shrinks.
				For i = intSelDot To .intCnt - 1
					.GDI(i) = .GDI(i + 1)
				Next
				With .GDI(.intCnt)
					.sngData = 0
					.sngTime = 0
					.bleNot = False
					.bleIncl = False
					.strRef = ""
					.intSoak = 0
					.intSample = 0
					.intPause = 0
					.intWind = 0
					.sngDevMax = 0
					.sngDevMin = 0
					.intHeater = 0
					.intDehu = 0
					.intSubHu = 0
					.intAutoDrain = 0
					' New Integer(16) creates 17 elements, indexes 0 to 16.
					.intTS = New Integer(16) {}
					.intPressCtrl = 0
					.intVent = 0
					' The inert count defaults to 1, while the other fields reset to zero, False
					' or an empty string.
					.intInertCnt = 1
					.intInertMax = 0
					.intInertMin = 0
				End With
				.intCnt -= 1
			End With
		Next

		Sub_Mode_Del = True

proc_exit:

	End Function

	''' <summary>
	''' 包含モード実行の関数
	''' </summary>
	''' <param name="e">このコマンドが起動されたときのパラメータ</param>
	''' <returns>処理が実行されたかのフラグ</returns>
	''' <remarks>自分はこの区間を含むように設定されます</remarks>
	Public Function Sub_Mode_Incl(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean

		Dim intKind As Integer
		Dim intSelLine As Integer

		intKind = g_GEI.int_Kind
		' SelLine's result is used as the index of a segment's end point, so segment n runs from
		' point n-1 to point n.
		intSelLine = SelLine(e)
		Sub_Mode_Incl = False
		If intSelLine <= 0 Then GoTo proc_exit
		' The include flag can be toggled only when both ends of the segment are enabled on the
		' active chart, and only that chart's end point changes.
		If g_GD(intKind).GDI(intSelLine).bleNot Or g_GD(intKind).GDI(intSelLine - 1).bleNot Then GoTo proc_exit

		SetUndo()
		g_GD(intKind).GDI(intSelLine).bleIncl = Not g_GD(intKind).GDI(intSelLine).bleIncl

		Sub_Mode_Incl = True

proc_exit:

	End Function

	''' <summary>
	''' 無視モード実行の関数
	''' </summary>
	''' <param name="e">このコマンドが起動されたときのパラメータ</param>
	''' <returns>処理が実行されたかのフラグ</returns>
	''' <remarks>すべてのチャートに反映される</remarks>
	Public Function Sub_Mode_Not(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean

		Dim intKind As Integer
		Dim intSelDot As Integer
		Dim j As Integer
		Dim intFrom As Integer
		Dim intTo As Integer

		intKind = g_GEI.int_Kind
		' Toggles the ignore flag of the hit point on the active chart only; 0 or less cancels, so
		' the start point cannot be toggled.
		intSelDot = SelDot(e)
		Sub_Mode_Not = False
		If intSelDot <= 0 Then GoTo proc_exit   '--->

		SetUndo()   'Undoの設定

		g_GD(intKind).GDI(intSelDot).bleNot = Not g_GD(intKind).GDI(intSelDot).bleNot

		' Re-enabling a point leaves the stored values unchanged and still reports success.
		If g_GD(intKind).GDI(intSelDot).bleNot = False Then
			GoTo Mode_Not_exit   '--->
		End If

		' GetFromToBol fills intFrom and intTo with the bounds of the current section around the
		' point.
		GetFromToBol(intSelDot, intFrom, intTo, intKind)   '現在の区間を探す

		With g_GD(intKind)
			' When the section runs to the last point and that point is also disabled, every point
			' after intFrom takes intFrom's value.
			If intTo = .intCnt Then
				If .GDI(intTo).bleNot Then
					For j = intFrom + 1 To intTo
						.GDI(j).sngData = .GDI(intFrom).sngData
					Next j
				End If
			End If

			' Interior points of the section take the value at intTo. For example, with intFrom 1
			' and intTo 4, points 2 and 3 copy point 4's value.
			For j = intFrom + 1 To intTo - 1	 '後ろは現在の終点をー１する場合(手前の区間に入れる)
				If Not j = .intCnt Then
					.GDI(j).sngData = .GDI(intTo).sngData
				Else	''最後の点だけは前の値で統一
					.GDI(j).sngData = .GDI(j - 1).sngData
				End If
			Next j
		End With

		' Disabling also ends with the result True, since the data has changed and an undo
		' was recorded.

Mode_Not_exit:

		Sub_Mode_Not = True

proc_exit:

	End Function


	''' <summary>
	''' データ追加モード実行の関数
	''' </summary>
	''' <param name="e">このコマンドが起動されたときのパラメータ</param>
	''' <returns>処理が実行されたかのフラグ</returns>
	''' <remarks>すべてのチャートに反映される</remarks>
	Public Function Sub_Mode_Add_Scr(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
		' Works in stages: it picks the insertion position from the click, prefills the dialog for
		' each chart, checks the free time span, shows the dialog, and then inserts the confirmed
		' point into all three charts at the matching time.
		Dim intKind As Integer
		Dim intKindWk As Integer
		Dim i As Integer
		Dim intTblCnt As Integer
		Dim sngTime As Single
		Dim sngData As Single
		Dim sngTempData As Single
		Dim sngHumiData As Single
		Dim sngPressData As Single
		Dim frmSetData As New frmPgmGraphData
		Dim bleSlope As Boolean
		Dim bleOff As Boolean
		Dim cmbPressCtrl As Integer

		intKind = g_GEI.int_Kind
		intTblCnt = -1
		sngTime = GetSelTime(e.X, -1)								'イベントハンドラからMouseMove用の数値を取得
		sngTempData = GetSelData(e.Y, enmKind.kindTemp)			'イベントハンドラからMouseMove用の数値を取得
		sngHumiData = GetSelData(e.Y, enmKind.kindHumi)
		sngPressData = GetSelData(e.Y, enmKind.kindPress)
		sngPressData = LimitCutSngData(sngPressData, enmKind.kindPress)
		cmbPressCtrl = 1
		bleSlope = True
		bleOff = False
		' Leaves through Mode_Add_Scr_exit with the function's default result False; execution
		' falls through to proc_exit, so the dialog is still disposed.
		If sngTime = 0 Then	  '追加する時間が０の時はデータ追加を行わない(同時刻に２個目のデータを入れない)
			GoTo Mode_Add_Scr_exit   '--->
		End If
		sngTempData = LimitCutSngData(sngTempData, enmKind.kindTemp)			'Min~Maxの範囲を超えていないかチェック
		sngHumiData = LimitCutSngData(sngHumiData, enmKind.kindHumi)

		Sub_Mode_Add_Scr = False
		frmSetData.Text = rm.getString("ADD_S")
		With g_GD(intKind)
			' Finds the last point of the active chart at or before the click and turns sngTime
			' into an offset from it. With points at 0, 3600 and 7200 and a click at 5400,
			' intTblCnt is 1 and the offset is 1800.
			If .intCnt > 0 Then
				For i = .intCnt To 0 Step -1
					If sngTime >= .GDI(i).sngTime Then
						intTblCnt = i
						Exit For   '------------------>
					End If
				Next i
				sngTime = sngTime - .GDI(intTblCnt).sngTime
				' The offset must be a whole multiple of the grid: 1800 passes with a grid of 600,
				' but with a grid of 1000 it leaves 800 and the add is cancelled.
				If sngTime Mod g_GEI.GJTime.sng_Grid > 0 Then GoTo proc_exit   '--->
			Else
				' With intCnt 0 or less, the offset stays the absolute click time.
				intTblCnt = 0
			End If
		End With
		' Works out the value, slope state and off flag to show for each chart. The active chart
		' keeps its clicked value, and the other charts derive theirs from their own points.
		For intKindWk = 2 To 0 Step -1
			Dim sngDefSlope As Single
			Dim bleNot As Boolean

			If intKindWk = enmKind.kindTemp Then	 '温度
				sngData = sngTempData
				sngDefSlope = FrmEdit.NUD_StartTemp.Value
			ElseIf intKindWk = enmKind.kindHumi Then  '湿度
				sngData = sngHumiData
				sngDefSlope = FrmEdit.NUD_StartHumi.Value
			Else								 '圧力
				sngData = sngPressData
				sngDefSlope = FrmEdit.NUD_StartPress.Value
			End If
			bleSlope = True
			bleNot = False

			With g_GD(intKindWk)
				' On an empty chart, an offset of 0 makes the point disabled. Otherwise, on charts
				' other than the active one, temperature stays enabled while humidity and pressure
				' are disabled.
				If .intCnt = -1 Then
					If sngTime = 0 Then	  '同時刻
						bleNot = True
					ElseIf Not intKindWk = g_GEI.int_Kind Then   '同時刻ではないとき（対象のチャート以外）
						If intKindWk = 0 Then	'温度の時以外無視データにする
							bleNot = False
						Else
							bleNot = True
						End If
					End If
				' An insertion inside the current span splits the segment that ends at
				' intTblCnt+1, so that end point's include flag becomes the prefilled slope state.
				ElseIf .GDI(intTblCnt).sngTime + sngTime < .GDI(.intCnt).sngTime Then	  'データが現在の終点よりも手前の時
																						  '終点の処置と計算(現在の区間を分割するので終点データでは計算しない)
					bleSlope = .GDI(intTblCnt + 1).bleIncl  '現在の終点の状態が残るので現在の終点の区間補正を区間データとして設定する
					If Not intKindWk = g_GEI.int_Kind Then
						' If either neighbour is disabled, the new point is disabled and takes the
						' left neighbour's value. Without the include flag, LineTimeData
						' interpolates the value at the new time; with it, the right neighbour's
						' value is used.
						If .GDI(intTblCnt).bleNot Or .GDI(intTblCnt + 1).bleNot Then
							sngData = .GDI(intTblCnt).sngData
							bleNot = True
						ElseIf bleSlope = False Then
							Dim lngStartInf As Long

							If intKindWk = 0 Then		'温度
								lngStartInf = g_PgmData1.DataIdxInf.lngStartInfTemp
							ElseIf intKindWk = 2 Then	'圧力
								lngStartInf = g_PgmData1.DataIdxInf.lngStartInfPress
							Else						'湿度
								lngStartInf = g_PgmData1.DataIdxInf.lngStartInfHumi
							End If

							' When the segment starts at point 0 and that kind's start info is 2,
							' the interpolation starts at time 0 from the edit form's start value
							' instead of point 0's data.
							If intTblCnt = 0 And lngStartInf = 2 Then	 '無限大開始点の場合
								sngData = LineTimeData(0, sngDefSlope, .GDI(intTblCnt + 1).sngTime, .GDI(intTblCnt + 1).sngData, .GDI(intTblCnt).sngTime + sngTime)
							Else
								sngData = LineTimeData(.GDI(intTblCnt).sngTime, .GDI(intTblCnt).sngData, .GDI(intTblCnt + 1).sngTime, .GDI(intTblCnt + 1).sngData, .GDI(intTblCnt).sngTime + sngTime)
							End If
						Else
							sngData = .GDI(intTblCnt + 1).sngData
						End If
					End If
				Else
					' When appending after the end point, the other charts copy the end point's
					' value and off flag. If they have no segments yet, they get 0, with humidity
					' and pressure disabled.
					i = .intCnt							   '現在の終点
					If i > 0 Then
						bleSlope = .GDI(i).bleIncl					   '終点の現在の状態
					End If
					If Not intKindWk = g_GEI.int_Kind Then	 '対象のチャート以外が追加されるとき
						If i > 0 Then
							sngData = .GDI(i).sngData
							bleNot = .GDI(i).bleNot
						Else
							sngData = 0
							If intKindWk = enmKind.kindHumi Or intKindWk = enmKind.kindPress Then
								bleNot = True
							End If
						End If
					End If
				End If
				' NumericUpDown throws when Value is set outside Minimum..Maximum, so each value
				' is clamped to the control's range first.
				If intKindWk = enmKind.kindTemp Then
					If frmSetData.NUD_DataTemp.Maximum < sngData Then
						frmSetData.NUD_DataTemp.Value = frmSetData.NUD_DataTemp.Maximum
					ElseIf frmSetData.NUD_DataTemp.Minimum > sngData Then
						frmSetData.NUD_DataTemp.Value = frmSetData.NUD_DataTemp.Minimum
					Else
						frmSetData.NUD_DataTemp.Value = sngData
					End If
					' The combo gets SetOFF when the include flag is set and SetON otherwise;
					' after the dialog, index 1 is read back as "no include flag".
					frmSetData.cmb_SlopeTemp.SelectedIndex = IIf(bleSlope, enmEditIdx.SetOFF, enmEditIdx.SetON)
					frmSetData.chk_TempOff.Checked = bleNot
				ElseIf intKindWk = enmKind.kindPress Then
					If frmSetData.NUD_DataPress.Maximum < sngData Then
						frmSetData.NUD_DataPress.Value = frmSetData.NUD_DataPress.Maximum
					ElseIf frmSetData.NUD_DataPress.Minimum > sngData Then
						frmSetData.NUD_DataPress.Value = frmSetData.NUD_DataPress.Minimum
					Else
						frmSetData.NUD_DataPress.Value = sngData
					End If
					frmSetData.cmb_SlopePress.SelectedIndex = IIf(bleSlope, enmEditIdx.SetOFF, enmEditIdx.SetON)
					' Pressure has no off checkbox, and its control combo starts at index 1.
					frmSetData.cmb_PressCtrl.SelectedIndex = cmbPressCtrl
				Else
					If frmSetData.NUD_DataHumi.Maximum < sngData Then
						frmSetData.NUD_DataHumi.Value = frmSetData.NUD_DataHumi.Maximum
					ElseIf frmSetData.NUD_DataHumi.Minimum > sngData Then
						frmSetData.NUD_DataHumi.Value = frmSetData.NUD_DataHumi.Minimum
					Else
						frmSetData.NUD_DataHumi.Value = sngData
					End If
					frmSetData.cmb_SlopeHumi.SelectedIndex = IIf(bleSlope, enmEditIdx.SetOFF, enmEditIdx.SetON)
					frmSetData.chk_HumiOff.Checked = bleNot
				End If
			End With
		Next


		intKindWk = g_GEI.int_Kind
		' When inserting between two points, the new offset is limited to the gap minus 1: points
		' at 3600 and 7200 give 3599, which must lie within lngTimeMin..lngTimeMax or the add is
		' cancelled. When appending, the limit is lngTimeMax.
		If intTblCnt < g_GD(intKindWk).intCnt Then
			Dim sngLimit As Single

			sngLimit = g_GD(intKindWk).GDI(intTblCnt + 1).sngTime - g_GD(intKindWk).GDI(intTblCnt).sngTime - 1
			If sngLimit < 1 Then GoTo proc_exit
			frmSetData.psngLimitHour = sngLimit
			If sngLimit < g_PgmData1.HedDBInf.lngTimeMin Then GoTo proc_exit
			If sngLimit <= g_PgmData1.HedDBInf.lngTimeMax Then GoTo next_proc
			GoTo proc_exit
		Else
			frmSetData.psngLimitHour = g_PgmData1.HedDBInf.lngTimeMax
		End If
next_proc:

		' Clamps the prefilled offset into lngTimeMin..lngTimeMax.
		If sngTime > g_PgmData1.HedDBInf.lngTimeMax Then   'もし設定時間が上限を超えていれば
			sngTime = g_PgmData1.HedDBInf.lngTimeMax				 '時間上限にする
		ElseIf sngTime < g_PgmData1.HedDBInf.lngTimeMin Then	 'もし設定時間が下限を超えていれば
			sngTime = g_PgmData1.HedDBInf.lngTimeMin				 '時間下限にする
		End If

		' Tag passes the left neighbour's index to the dialog.
		frmSetData.Tag = intTblCnt
		frmSetData.NUD_Hour.Enabled = True
		frmSetData.NUD_Minute.Enabled = True
		' Splits the offset into whole hours and minutes, so 5430 seconds shows as 1 h 30 min. The
		' remaining 30 seconds are shown only when lngPress is 1; otherwise the seconds field is
		' disabled and set to 0.
		frmSetData.NUD_Hour.Value = sngTime \ 3600	'時間,分を設定
		frmSetData.NUD_Minute.Value = (sngTime Mod 3600) \ 60

		If g_PrgInit.PrgInit.lngPress <> 1 Then
			frmSetData.NUD_Sec.Enabled = False
			frmSetData.NUD_Sec.Text = ""
			frmSetData.NUD_Sec.Value = 0
		Else
			frmSetData.NUD_Sec.Enabled = True
			frmSetData.NUD_Sec.Value = sngTime Mod 3600 Mod 60
		End If

		frmSetData.ShowDialog(FrmEdit)					  'メニュー0で実行

		If Not frmSetData.DialogResult = System.Windows.Forms.DialogResult.OK Then
			GoTo proc_exit
		End If

		' Rebuilds the offset from the dialog. Pressure control index 4 forces the offset to 0, so
		' the new point gets the same time as its left neighbour.
		sngTime = frmSetData.NUD_Hour.Value * 3600 + frmSetData.NUD_Minute.Value * 60	'時間を設定
		If g_PrgInit.PrgInit.lngPress = 1 Then	   '中間圧制御がいればSecを加算
			sngTime = sngTime + frmSetData.NUD_Sec.Value
			If frmSetData.cmb_PressCtrl.SelectedIndex = 4 Then   'ポンプ制御時は時間を変更させない
				sngTime = 0
			End If
		End If

		' Adding the left neighbour's time turns the offset into an absolute time; at index 0 the
		' offset is used as it is.
		If intTblCnt > 0 Then
			sngTime = sngTime + g_GD(intKind).GDI(intTblCnt).sngTime	'前の点から加算
		End If

		' Each value is rounded down to the configured number of decimals and passed through its
		' display format string, then converted back to Single on assignment.
		sngTempData = GetRoundDownVal(frmSetData.NUD_DataTemp.Value, g_PgmData1.HedDBInf.lngTempFormat).ToString(g_PgmData1.HedDBInf.strTempFormat)	   'データをフォーマット
		sngHumiData = GetRoundDownVal(frmSetData.NUD_DataHumi.Value, g_PgmData1.HedDBInf.lngHumiFormat).ToString(g_PgmData1.HedDBInf.strHumiFormat)	   'データをフォーマット
		'データをフォーマット(表示桁数にあつめる)
		sngPressData = GetRoundDownVal(frmSetData.NUD_DataPress.Value, g_PgmData1.HedDBInf.lngPressFormat).ToString(g_PgmData1.HedDBInf.strPressFormat)	   'データをフォーマット

		' A single undo record covers the insertion into all three charts.
		SetUndo()   'Undoの設定

		For i = 2 To 0 Step -1	  'i:kindTemp,	2:kindPress,	1:kindHumi
			If i = enmKind.kindTemp Then	 '温度
				sngData = sngTempData
				If frmSetData.cmb_SlopeTemp.SelectedIndex = 1 Then
					bleSlope = False
				Else
					bleSlope = True
				End If
				' The temperature off flag is honoured only when lngPress or lngCompact is 1.
				If g_PrgInit.PrgInit.lngPress = 1 _
					Or g_PrgInit.PrgInit.lngCompact = 1 Then
					bleOff = IIf(frmSetData.chk_TempOff.Checked, True, False)
				Else
					bleOff = False
				End If
			ElseIf i = enmKind.kindPress Then	 '圧力
				sngData = sngPressData
				If frmSetData.cmb_SlopePress.SelectedIndex = 1 Then
					bleSlope = False
				Else
					bleSlope = True
				End If
				' Pressure counts as off for any control index other than 0 or 1.
				If frmSetData.cmb_PressCtrl.SelectedIndex <> 0 _
					And frmSetData.cmb_PressCtrl.SelectedIndex <> 1 Then
					bleOff = True
				Else
					bleOff = False
				End If
			Else					'湿度
				sngData = sngHumiData
				If frmSetData.cmb_SlopeHumi.SelectedIndex = 1 Then
					bleSlope = False
				Else
					bleSlope = True
				End If
				bleOff = IIf(frmSetData.chk_HumiOff.Checked, True, False)
			End If
			' The pressure control index is read from the dialog only when lngPress is 1;
			' otherwise every chart gets 1.
			If g_PrgInit.PrgInit.lngPress = 1 Then   '圧力制御
				cmbPressCtrl = frmSetData.cmb_PressCtrl.SelectedIndex
			End If
			With g_GD(i)
				' An empty chart also gets the dialog value as its start point, and the new point
				' becomes index 1 with defaults: deviation ±10, inert count 10, and inert limits
				' of 1013 and 3 when the configured pressure range contains them, or otherwise the
				' range's rounded-down max and min.
				If .intCnt = -1 Then
					.GDI(0).sngData = sngData
					.intCnt = 1
					intTblCnt = .intCnt
					g_GD(i).GDI(intTblCnt).sngDevMax = (10L).ToString(g_PgmData1.HedDBInf.strTempFormat)
					g_GD(i).GDI(intTblCnt).sngDevMin = (-10L).ToString(g_PgmData1.HedDBInf.strTempFormat)
					g_GD(i).GDI(intTblCnt).intInertCnt = (10L).ToString("#0")
					If g_PrgInit.PrgInit.lngPressMin <= 1013 _
						And 1013 <= g_PrgInit.PrgInit.lngPressMax Then
						g_GD(i).GDI(intTblCnt).intInertMax = (1013L).ToString(g_PgmData1.HedDBInf.strPressFormat)
					Else
						g_GD(i).GDI(intTblCnt).intInertMax = (GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData1.HedDBInf.lngPressFormat).ToString(g_PgmData1.HedDBInf.strPressFormat))
					End If
					If g_PrgInit.PrgInit.lngPressMin <= 3 _
						And 3 <= g_PrgInit.PrgInit.lngPressMax Then
						g_GD(i).GDI(intTblCnt).intInertMin = (3L).ToString(g_PgmData1.HedDBInf.strPressFormat)
					Else
						g_GD(i).GDI(intTblCnt).intInertMin = (GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData1.HedDBInf.lngPressFormat).ToString(g_PgmData1.HedDBInf.strPressFormat))
					End If
				ElseIf sngTime < .GDI(.intCnt).sngTime Then   '現在の終点より小さい時
					For j As Integer = .intCnt To 0 Step -1   '終点からサーチ
						If sngTime >= .GDI(j).sngTime Then
							intTblCnt = j + 1
							Exit For   '----->
						End If
					Next j
					.intCnt += 1   '点を１つ追加
					For j As Integer = .intCnt To intTblCnt Step -1
						.GDI(j) = .GDI(j - 1)	'間に新しい点を入れる
					Next j
					.GDI(intTblCnt).intTS = New Integer(16) {}
				Else	 '終点と同じ時
					' A time at or after the end point appends a new end point with the same
					' defaults as an empty chart.
					.intCnt += 1   '点を１つ追加
					intTblCnt = .intCnt	'新しい点の序数(=一つ前の終点の序数+1)
					g_GD(i).GDI(intTblCnt).sngDevMax = (10L).ToString(g_PgmData1.HedDBInf.strTempFormat)
					g_GD(i).GDI(intTblCnt).sngDevMin = (-10L).ToString(g_PgmData1.HedDBInf.strTempFormat)
					g_GD(i).GDI(intTblCnt).intInertCnt = (10L).ToString("#0")
					If g_PrgInit.PrgInit.lngPressMin <= 1013 _
						And 1013 <= g_PrgInit.PrgInit.lngPressMax Then
						g_GD(i).GDI(intTblCnt).intInertMax = (1013L).ToString(g_PgmData1.HedDBInf.strPressFormat)
					Else
						g_GD(i).GDI(intTblCnt).intInertMax = (GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData1.HedDBInf.lngPressFormat).ToString(g_PgmData1.HedDBInf.strPressFormat))
					End If
					If g_PrgInit.PrgInit.lngPressMin <= 3 _
						And 3 <= g_PrgInit.PrgInit.lngPressMax Then
						g_GD(i).GDI(intTblCnt).intInertMin = (3L).ToString(g_PgmData1.HedDBInf.strPressFormat)
					Else
						g_GD(i).GDI(intTblCnt).intInertMin = (GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData1.HedDBInf.lngPressFormat).ToString(g_PgmData1.HedDBInf.strPressFormat))
					End If
				End If
				' Only time, value, include flag, off flag and pressure control come from the
				' dialog.
				With .GDI(intTblCnt)
					.sngTime = sngTime
					.sngData = sngData
					.bleIncl = bleSlope
					.bleNot = bleOff
					.intPressCtrl = cmbPressCtrl
				End With
			End With
		Next

		Sub_Mode_Add_Scr = True

Mode_Add_Scr_exit:

proc_exit:
		' Reached on every path, including a cancelled dialog and every early exit.
		frmSetData.Dispose()


	End Function

End Module
