' Turns the edited temperature, humidity, pressure and wall-temperature point series in g_GD into
' the text table g_PgmData2.str_Data. It also provides helpers that fill unused points and clamp
' values to configured limits. GraphtoPrg resets the shared g_GDNow record and then walks the four
' series in step. For each row, SetNowData loads the current temperature point's attributes into
' g_GDNow, and WriteData formats every column from g_GDNow and the four current points. NextStep
' advances each series index until it reaches that series' intCnt, so a shorter series repeats its
' last point; SumDataNot, through GetFromToBol, rewrites the values of points flagged bleNot from
' their used neighbours.
Option Explicit On

Imports System.Math


Namespace EditCustom
Partial Module Mdl_GraphEditCustom


#Region "列挙体"
	''' <summary>単位</summary>
	Public Enum enmKind
		''' <summary>温度</summary>
		kindTemp
		''' <summary>湿度</summary>
		kindHumi
		''' <summary>気圧</summary>
		kindPress
		''' <summary>壁面温度</summary>
		kindWallTemp
		''' <summary>
		''' kindMax follows the four kinds, so its value 4 equals their count; kinds 0 to 3 index
		''' g_GD directly, as SumDataNot's loop over 0 To 3 does.
		''' </summary>
		kindMax
	End Enum

	''' <summary>現在の編集状態</summary>
	Public Enum enmMode
		''' <summary>未選択</summary>
		ModeNoSel
		''' <summary>移動</summary>
		ModeMove
		''' <summary>時間</summary>
		ModeTime
		''' <summary>定値</summary>
		ModeIncl
		''' <summary>情報</summary>
		ModeInfo
		''' <summary>追加</summary>
		ModeAdd
		''' <summary>削除</summary>
		ModeDel
		''' <summary>説明 不使用</summary>
		ModeNot
		''' <summary>最後の操作戻し</summary>
		ModoUndo
	End Enum

	Public Enum enmEditIdx
		SetNone
		SetON
		SetOFF
	End Enum

	Public Enum enmTSSet
		SetNone
		SetOn
		SetOff
	End Enum

	Public Enum enmGridTimeIdx
		Grid_1
		Grid_5
		Grid_10
		Grid_30
		Grid_60
	End Enum

	Public Enum enmDspTimeIdx
		DspDate
		DspHour
	End Enum

#End Region

#Region "構造体"
	''' <summary>1データ構造体</summary>
	Public Structure g_GraphDateItem
		''' <summary>
		''' WriteData formats this into the series' column (1 to 4) unless bleNot is set.
		''' </summary>
		Dim sngData As Single       '温度値
		''' <summary>
		''' Only the temperature series' times reach output; WriteData splits them by 3600 and 60
		''' into hours, minutes and seconds.
		''' </summary>
		Dim sngTime As Single       '時刻
		''' <summary>
		''' True makes WriteData write OFF in the series' flag column (11, 13, 14 or 15); False
		''' writes ON.
		''' </summary>
		Dim bleIncl As Boolean      '定値
		Dim strRef As String        '説明
		''' <summary>
		''' A value of -1 or less writes OFF; otherwise it indexes strSoak (0 to 2) or strSoak2 (0
		''' to 3) in WriteData.
		''' </summary>
		Dim intSoak As Integer      '恒温
		''' <summary>
		''' Same -1 rule; it also decides whether sngDevMax/sngDevMin or the fixed 10/-10 go to
		''' columns 9 and 10.
		''' </summary>
		Dim intSample As Integer    '測定
		Dim sngDevMax As Single     '測定 Max
		Dim sngDevMin As Single     '測定 Min
		Dim intPause As Integer     'ポーズ
		''' <summary>
		''' A value of -1 or less leaves column 21 empty; otherwise it indexes strWind.
		''' </summary>
		Dim intWind As Integer      'W.ナンバー
		''' <summary>
		''' 17 slots: a nonzero slot 0 turns both T/S columns into NAS; slots 1 to 16 hold 1 (listed
		''' in column 27) or 2 (column 28).
		''' </summary>
		Dim intTS() As Integer      'T/S
		''' <summary>
		''' True marks the point unused: WriteData writes NAS for its value and SumDataNot
		''' overwrites its sngData from used neighbours.
		''' </summary>
		Dim bleNot As Boolean       '説明
	End Structure

	''' <summary>1単位データ構造体</summary>
	Public Structure g_GraphDate
		''' <summary>
		''' Indexes run from 0 to intCnt, so GDI needs intCnt+1 elements; GraphtoPrg starts output
		''' at index 1 and stays at 0 only for a series whose intCnt is 0.
		''' </summary>
		Dim GDI() As g_GraphDateItem
		Dim intCnt As Integer
	End Structure

	''' <summary>1シリアライズ構造体</summary>
	Public Structure g_GraphJiku
		Dim sng_Min As Single '軸のMINを示す
		Dim sng_Max As Single '軸のMAXを示す
		Dim sng_Grid As Single
		Dim sng_Scr As Single
		Dim int_Type As Integer '軸の種類を示す 1=TEMP .. 
	End Structure

	''' <summary>初期値データ構造体</summary>
	Public Structure g_GraphEditInit
		Dim int_SelStep As Integer
		Dim int_Kind As enmKind
		Dim int_Mode As enmMode
		Dim GJTemp As g_GraphJiku
		Dim GJHumi As g_GraphJiku
		Dim GJPress As g_GraphJiku
		Dim GJTime As g_GraphJiku
	End Structure

#End Region

#Region "定数定義"
#End Region

#Region "初期値記録変数"
#End Region


#Region "内部処理変数"


#End Region

	''' <summary>
	''' Copies one point's step attributes into the shared g_GDNow, which WriteData reads for the
	''' next row; sngData isn't copied because WriteData reads values straight from the series, and
	''' a missing strRef becomes the AUTO_F text.
	''' </summary>
	Private Sub SetNowData(ByVal typGData As g_GraphDateItem)
		Try

			If typGData.sngTime <> g_GDNow.sngTime Then g_GDNow.sngTime = typGData.sngTime
			If typGData.strRef IsNot Nothing Then
				g_GDNow.strRef = typGData.strRef
			Else
				g_GDNow.strRef = rm.getString("AUTO_F")
			End If
			g_GDNow.intSoak = typGData.intSoak
			g_GDNow.intSample = typGData.intSample
			g_GDNow.sngDevMax = typGData.sngDevMax
			g_GDNow.sngDevMin = typGData.sngDevMin
			g_GDNow.intPause = typGData.intPause
			g_GDNow.intWind = typGData.intWind
			' Both arrays need at least 17 slots; g_GDNow gets them from GraphtoPrg's ReDim, and a
			' shorter source raises an exception that ends the copy with a message box.
			If typGData.intTS IsNot Nothing Then
				For idx As Integer = 0 To 16
					g_GDNow.intTS(idx) = typGData.intTS(idx)
					'T S同時はありえない
					If (typGData.intTS(idx) <> 0) And (idx <> 0) Then g_GDNow.intTS(0) = 0
				Next
			Else
				ReDim g_GDNow.intTS(16)
			End If

		Catch ex As Exception
			MessageBox.Show(ex.Message, "ERROR", _
			  MessageBoxButtons.OK, _
			  MessageBoxIcon.Exclamation)
			Return
		End Try
	End Sub

	''' <summary>
	''' Linear interpolation on the line through both points; both differences run point1 minus
	''' point2, so their signs cancel. Example: (0,10) and (60,40) at time 30 gives 10 +
	''' (-30)*(30/-60) = 25. Equal times return sngData1 before any division by zero.
	''' </summary>
	Private Function LineTimeData(ByVal sngTime1 As Single, ByVal sngData1 As Single, _
					  ByVal sngTime2 As Single, ByVal sngData2 As Single, ByVal sngTime As Single) As Single
		If (sngTime1 = sngTime2) Or (sngData1 = sngData2) Or (sngTime1 = sngTime) Then
			Return sngData1
		Else
			Return sngData1 + (sngData1 - sngData2) * ((sngTime - sngTime1) / (sngTime1 - sngTime2))
		End If
	End Function

	''' <summary>PgmDataを作成する</summary>
	Public Sub GraphtoPrg()
		Dim intTime As Integer
		Dim intData1 As Integer
		Dim intData2 As Integer
		Dim intData3 As Integer
		Dim intData4 As Integer
		Dim bleFlgTime As Boolean
		Dim bleFlgData1 As Boolean
		Dim bleFlgData2 As Boolean
		Dim intWrtStep As Integer

		Try
			intTime = 0
			intData1 = 0
			intData2 = 0
			intData3 = 0
			intData4 = 0
			intWrtStep = -1

			'構造体初期化
			g_GDNow.sngData = 0
			' Defaults are deviation limits 10/-10, strRef AUTO_F and zero T/S; SetNowData
			' overwrites them from the temperature point before every row.
			g_GDNow.sngTime = 0
			g_GDNow.strRef = rm.getString("AUTO_F")
			g_GDNow.intSoak = 0
			g_GDNow.intSample = 0
			g_GDNow.sngDevMax = 10
			g_GDNow.sngDevMin = -10
			g_GDNow.intPause = 0
			g_GDNow.intWind = 0
			ReDim g_GDNow.intTS(16)

			intTime = 0
			' NextStep moves each index from 0 to 1 when its series has points, so row 1 uses
			' index 1; a series with intCnt 0 stays at 0. The pressure and wall results share
			' bleFlgData2, which the loop doesn't test.
			bleFlgTime = NextStep(g_GD(enmKind.kindTemp).intCnt, intTime)
			intData1 = 0
			bleFlgData1 = NextStep(g_GD(enmKind.kindHumi).intCnt, intData1)
			intData2 = 0
			bleFlgData2 = NextStep(g_GD(enmKind.kindPress).intCnt, intData2)
			intData3 = 0
			bleFlgData2 = NextStep(g_GD(enmKind.kindWallTemp).intCnt, intData3)

			ReDim g_PgmData2.str_Data(0, 28)
			' Rows 0 to 99 and columns 0 to 28; rows 1 to 99 are written.
			ReDim g_PgmData2.str_Data(99, 28)

			intWrtStep = 1

			' Rows continue until both the temperature and humidity indexes reach their intCnt, so
			' counts 3 and 5 give rows (T,H) = (1,1),(2,2),(3,3),(3,4),(3,5); pressure and wall
			' points beyond that row count aren't written, and two zero counts give no row.
			Do Until bleFlgTime And bleFlgData1

				'１ステップデータ作成
				SetNowData(g_GD(enmKind.kindTemp).GDI(intTime))

				' SetNowData must run first, since WriteData takes time, description and step
				' attributes from g_GDNow, which here always come from the temperature point.
				WriteData(intTime, intData1, intData2, intData3, intWrtStep)

				'次のステップは？
				bleFlgTime = NextStep(g_GD(enmKind.kindTemp).intCnt, intTime)
				bleFlgData1 = NextStep(g_GD(enmKind.kindHumi).intCnt, intData1)
				bleFlgData2 = NextStep(g_GD(enmKind.kindPress).intCnt, intData2)
				bleFlgData2 = NextStep(g_GD(enmKind.kindWallTemp).intCnt, intData3)

				intWrtStep = intWrtStep + 1
				' After row 99 the counter reaches 100 and the loop stops even if points remain.
				If intWrtStep > 99 Then Exit Do

			Loop
			Return
		Catch ex As Exception
			MessageBox.Show(ex.Message, "ERROR", _
			  MessageBoxButtons.OK, _
			  MessageBoxIcon.Exclamation)
			Return
		End Try
	End Sub


	''' <summary>
	''' Returns False after advancing while intStep is below intCnt; at intCnt it leaves the index
	''' alone and returns True, so a finished series keeps its last point.
	''' </summary>
	Private Function NextStep(ByVal intCnt As Integer, ByRef intStep As Integer) As Boolean
		If intCnt > intStep Then
			intStep = intStep + 1
			Return False
		End If
		Return True
	End Function

	''' <summary>
	''' Fills row intStep: columns 1 to 4 come from the four current points and the rest from
	''' g_GDNow; intTS here is the temperature index, not the T/S array.
	''' </summary>
	Private Sub WriteData(ByVal intTS As Integer, intHS As Integer, intPS As Integer, intWS As Integer, _
						  ByVal intStep As Integer)

		Try
			Static intSav() As Integer
			' Static, so the previous row's time survives between calls and column 7 can hold step
			' durations.
			Static sngTimeSav As Single
			Dim strVal As String
			Dim strValBlank As String = ""
			Dim strONF As String = rm.getString("ON_F")
			Dim strOFF As String = rm.getString("OFF_F")
			Dim strNAS As String = rm.getString("NAS")
			Dim strONAIR As String = rm.getString("ON_AIR")
			Dim strONSAMPLE As String = rm.getString("ON_SAMPLE")
			Dim intIdx As Integer
			' strSoak maps 0 and 2 to OFF and 1 to ON; strSoak2 maps 1 and 2 to the air and sample
			' ON texts.
			Dim strSoak() As String = {strOFF, strONF, strOFF}
			Dim strSoak2() As String = {strOFF, strONAIR, strONSAMPLE, strOFF}
			' Slot 0 holds the maximum, then one slot per value from WindMin to WindMax; min 1 and
			' max 3 give {"3","1","2","3"}, so intWind 2 reads "2".
			Dim strWind() As String = {g_PgmData2.HedDBInf.lngWindMax.ToString}
			For intIdx = CInt(g_PgmData2.HedDBInf.lngWindMin) To CInt(g_PgmData2.HedDBInf.lngWindMax)
				ReDim Preserve strWind(strWind.Length)
				strWind(strWind.Length - 1) = Trim(Str(intIdx))
			Next
			Dim strHeater() As String = {g_PgmData2.HedDBInf.lngHeaterMin.ToString}
			For intIdx = CInt(g_PgmData2.HedDBInf.lngHeaterMin) To CInt(g_PgmData2.HedDBInf.lngHeaterMax)
				ReDim Preserve strHeater(strHeater.Length)
				strHeater(strHeater.Length - 1) = Trim(Str(intIdx))
			Next
			' Two AUTO_F slots come first, then one per value from min to max, with 0 shown as
			' OFF_F.
			Dim strDehum() As String = {rm.getString("AUTO_F"), rm.getString("AUTO_F")}
			For intIdx = CInt(g_PgmData2.HedDBInf.lngDehuMin) To CInt(g_PgmData2.HedDBInf.lngDehuMax)
				ReDim Preserve strDehum(strDehum.Length)
				If intIdx = 0 Then
					strDehum(strDehum.Length - 1) = rm.getString("OFF_F")
				Else
					strDehum(strDehum.Length - 1) = Trim(Str(intIdx))
				End If
			Next
			Dim strSubhum() As String = {rm.getString("AUTO_F"), rm.getString("AUTO_F")}
			For intIdx = CInt(g_PgmData2.HedDBInf.lngSubHuMin) To CInt(g_PgmData2.HedDBInf.lngSubHuMax)
				ReDim Preserve strSubhum(strSubhum.Length)
				If intIdx = 0 Then
					strSubhum(strSubhum.Length - 1) = rm.getString("OFF_F")
				Else
					strSubhum(strSubhum.Length - 1) = Trim(Str(intIdx))
				End If
			Next
			Dim strVacConfirm() As String = {rm.getString("USUALCTRL"), rm.getString("USUALCTRL"), rm.getString("VACUUMING"), rm.getString("AIREXPOSURE"), rm.getString("INERT"), rm.getString("OFF_F")}
			Dim strTS1 As String = ""
			Dim strTS2 As String = ""
			Dim intCntLoop As Integer

			'温度
			strVal = IIf(g_GD(enmKind.kindTemp).GDI(intTS).bleNot, strNAS, g_GD(enmKind.kindTemp).GDI(intTS).sngData.ToString(g_PgmData2.HedDBInf.strTempFormat))
			' A bleNot point prints NAS; pressure and wall temperature reuse the temperature
			' format.
			g_PgmData2.str_Data(intStep, 1) = strVal

			'湿度
			strVal = IIf(g_GD(enmKind.kindHumi).GDI(intHS).bleNot, strNAS, g_GD(enmKind.kindHumi).GDI(intHS).sngData.ToString(g_PgmData2.HedDBInf.strHumiFormat))
			g_PgmData2.str_Data(intStep, 2) = strVal

			'ﾌﾟﾗｽﾞﾏ温度
			strVal = IIf(g_GD(enmKind.kindPress).GDI(intPS).bleNot, strNAS, g_GD(enmKind.kindPress).GDI(intPS).sngData.ToString(g_PgmData2.HedDBInf.strTempFormat))
			g_PgmData2.str_Data(intStep, 3) = strVal

			'壁面温度
			strVal = IIf(g_GD(enmKind.kindWallTemp).GDI(intWS).bleNot, strNAS, g_GD(enmKind.kindWallTemp).GDI(intWS).sngData.ToString(g_PgmData2.HedDBInf.strTempFormat))
			g_PgmData2.str_Data(intStep, 4) = strVal


			' Row 1 takes the point's absolute time, later rows the difference from the previous
			' row's time; values past TimeMax/TimeMin print the header's stored hour, minute and
			' second parts instead.
			If intStep = 1 Then
				If g_GDNow.sngTime > g_PgmData2.HedDBInf.lngTimeMax Then
					g_PgmData2.str_Data(intStep, 7) = g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString & ":" & g_PgmData2.HedDBInf.lngTimeMax_Min.ToString("00") & ":" & g_PgmData2.HedDBInf.lngTimeMax_Sec.ToString("00")
				ElseIf g_GDNow.sngTime < g_PgmData2.HedDBInf.lngTimeMin Then
					g_PgmData2.str_Data(intStep, 7) = g_PgmData2.HedDBInf.lngTimeMin_Hour.ToString(g_PgmData2.HedDBInf.strFormatMax) & ":" & g_PgmData2.HedDBInf.lngTimeMin_Min.ToString("00") & ":" & g_PgmData2.HedDBInf.lngTimeMin_Sec.ToString("00")
				Else
					' Example: 3725 gives 3725\3600 = 1 hour and (3725 Mod 3600)\60 = 2 minutes;
					' with lngPress 1 the seconds 125 Mod 60 = 5 are added, giving 1:02:05,
					' otherwise :00.
					g_PgmData2.str_Data(intStep, 7) = (CLng(g_GDNow.sngTime) \ 3600).ToString(g_PgmData2.HedDBInf.strFormatMax) & ":" & (CLng(g_GDNow.sngTime Mod 3600) \ 60).ToString("00")
					'分かざりなし時は 秒後に" "00"を付加する
					If g_PrgInit.PrgInit.lngPress = 1 Then
						g_PgmData2.str_Data(intStep, 7) = g_PgmData2.str_Data(intStep, 7) & ":" & ((g_GDNow.sngTime Mod 3600) Mod 60).ToString("00")
					Else
						g_PgmData2.str_Data(intStep, 7) = g_PgmData2.str_Data(intStep, 7) & ":00"
					End If
				End If
			Else
				' Once the temperature series has run out its last point repeats, so the
				' difference is 0 and the TimeMin branch applies whenever TimeMin is above 0.
				If (g_GDNow.sngTime - sngTimeSav) > g_PgmData2.HedDBInf.lngTimeMax Then
					g_PgmData2.str_Data(intStep, 7) = g_PgmData2.HedDBInf.lngTimeMax_Hour.ToString & ":" & g_PgmData2.HedDBInf.lngTimeMax_Min.ToString("00") & ":" & g_PgmData2.HedDBInf.lngTimeMax_Sec.ToString("00")
				ElseIf (g_GDNow.sngTime - sngTimeSav) < g_PgmData2.HedDBInf.lngTimeMin Then
					g_PgmData2.str_Data(intStep, 7) = g_PgmData2.HedDBInf.lngTimeMin_Hour.ToString(g_PgmData2.HedDBInf.strFormatMax) & ":" & g_PgmData2.HedDBInf.lngTimeMin_Min.ToString("00") & ":" & g_PgmData2.HedDBInf.lngTimeMin_Sec.ToString("00")
				Else
					g_PgmData2.str_Data(intStep, 7) = (CLng(g_GDNow.sngTime - sngTimeSav) \ 3600).ToString(g_PgmData2.HedDBInf.strFormatMax) & ":" & (CLng((g_GDNow.sngTime - sngTimeSav) Mod 3600) \ 60).ToString("00")
					If g_PrgInit.PrgInit.lngPress = 1 Then
						g_PgmData2.str_Data(intStep, 7) = g_PgmData2.str_Data(intStep, 7) & ":" & (((g_GDNow.sngTime - sngTimeSav) Mod 3600) Mod 60).ToString("00")
					Else
						g_PgmData2.str_Data(intStep, 7) = g_PgmData2.str_Data(intStep, 7) & ":00"
					End If
				End If
			End If
			' Saved after use, so the next row measures its duration from this row's time.
			sngTimeSav = g_GDNow.sngTime

			'真空前
			If intTS = 0 Then
				g_PgmData2.str_Data(intStep, 11) = strOFF
			Else
				g_PgmData2.str_Data(intStep, 11) = IIf(g_GD(enmKind.kindTemp).GDI(intTS).bleIncl, strOFF, strONF)
			End If

			'真空後
			If intHS = 0 Then
				g_PgmData2.str_Data(intStep, 13) = strOFF
			Else
				g_PgmData2.str_Data(intStep, 13) = IIf(g_GD(enmKind.kindHumi).GDI(intHS).bleIncl, strOFF, strONF)
			End If

			'プラズマ
			If intPS = 0 Then
				g_PgmData2.str_Data(intStep, 14) = strOFF
			Else
				g_PgmData2.str_Data(intStep, 14) = IIf(g_GD(enmKind.kindPress).GDI(intPS).bleIncl, strOFF, strONF)
			End If

			'壁面
			If intWS = 0 Then
				g_PgmData2.str_Data(intStep, 15) = strOFF
			Else
				g_PgmData2.str_Data(intStep, 15) = IIf(g_GD(enmKind.kindWallTemp).GDI(intWS).bleIncl, strOFF, strONF)
			End If

			'説明
			g_PgmData2.str_Data(intStep, 22) = g_GDNow.strRef


			If g_GDNow.intSoak <= -1 Then
				g_PgmData2.str_Data(intStep, 19) = strOFF
			Else
				' strSoak serves when the data type is 1 or product temperature monitoring is 0;
				' an index past the chosen table raises an exception caught below.
				If g_PrgInit.PrgInit.lngPrgDataType = 1 OrElse g_PrgInit.PrgInit.lngProdTempMon = 0 Then
					g_PgmData2.str_Data(intStep, 19) = strSoak(g_GDNow.intSoak)
				Else
					g_PgmData2.str_Data(intStep, 19) = strSoak2(g_GDNow.intSoak)

				End If
			End If


			'測定
			If g_GDNow.intSample <= -1 Then
				g_PgmData2.str_Data(intStep, 8) = strOFF
				g_PgmData2.str_Data(intStep, 9) = 10L.ToString(g_PgmData2.HedDBInf.strTempFormat)
				g_PgmData2.str_Data(intStep, 10) = (-10L).ToString(g_PgmData2.HedDBInf.strTempFormat)
			Else
				g_PgmData2.str_Data(intStep, 8) = strSoak(g_GDNow.intSample)
				g_PgmData2.str_Data(intStep, 9) = g_GDNow.sngDevMax.ToString(g_PgmData2.HedDBInf.strTempFormat)
				g_PgmData2.str_Data(intStep, 10) = g_GDNow.sngDevMin.ToString(g_PgmData2.HedDBInf.strTempFormat)
			End If
			'ポーズ
			If g_GDNow.intPause <= -1 Then
				g_PgmData2.str_Data(intStep, 20) = strOFF
			Else
				g_PgmData2.str_Data(intStep, 20) = strSoak(g_GDNow.intPause)
			End If

			'ワイド
			If g_GDNow.intWind <= -1 Then
				g_PgmData2.str_Data(intStep, 21) = ""
			Else
				g_PgmData2.str_Data(intStep, 21) = strWind(g_GDNow.intWind)
			End If

			'T/S
			If g_GDNow.intTS(0) = 0 Then
				' Slots with value 1 gather into a comma list for column 27 and value 2 into one
				' for column 28; both branches collect alike.
				If intStep = 1 Then
					For intCntLoop = 1 To 16
						If g_GDNow.intTS(intCntLoop) = 1 Then
							strTS1 = strTS1 & "," & Trim(Str(intCntLoop))
						ElseIf g_GDNow.intTS(intCntLoop) = 2 Then
							strTS2 = strTS2 & "," & Trim(Str(intCntLoop))
						End If
					Next
				Else
					For intCntLoop = 1 To 16
						If g_GDNow.intTS(intCntLoop) = 1 Then
							strTS1 = strTS1 & "," & Trim(Str(intCntLoop))
						ElseIf g_GDNow.intTS(intCntLoop) = 2 Then
							strTS2 = strTS2 & "," & Trim(Str(intCntLoop))
						End If
					Next
				End If
			End If
			If g_GDNow.intTS(0) = 0 Then
				If strTS1 = "" Then
					g_PgmData2.str_Data(intStep, 27) = strValBlank
				Else
					' Mid from 2 drops the leading comma: slots 3 and 5 set to 1 give ",3,5" and
					' then "3,5".
					g_PgmData2.str_Data(intStep, 27) = Mid(strTS1, 2)
				End If
				If strTS2 = "" Then
					g_PgmData2.str_Data(intStep, 28) = strValBlank
				Else
					g_PgmData2.str_Data(intStep, 28) = Mid(strTS2, 2)
				End If
			Else
				' Reached only when slot 0 is nonzero, which SetNowData allows only if slots 1 to
				' 16 are zero.
				g_PgmData2.str_Data(intStep, 27) = strNAS
				g_PgmData2.str_Data(intStep, 28) = strNAS
			End If

			intSav = g_GDNow.intTS

		Catch ex As Exception
			' An exception ends the row where it occurred; columns not yet written stay as they
			' were.
			MessageBox.Show(ex.Message, "ERROR", _
			  MessageBoxButtons.OK, _
			  MessageBoxIcon.Exclamation)
		End Try

	End Sub

	''' <summary>From To 両方を求める</summary>
	Public Function GetFromToBol(ByVal intsel As Integer, ByRef intF As Integer, ByRef intT As Integer, ByVal intK As Integer) As Boolean
		' intF becomes the nearest used index among 1 to intsel-1, or 0 if none; intT the nearest
		' used index after intsel, or intCnt if none, the downward loop leaving the smallest
		' match. Used, unused, unused, used, used at 1 to 5 with intsel 3 give intF 1, intT 4.
		Dim igds As Integer
		With g_GD(intK)
			intF = 0
			For igds = 1 To intsel - 1
				If .GDI(igds).bleNot = False Then intF = igds
			Next
			intT = .intCnt
			For igds = .intCnt To intsel + 1 Step -1
				If .GDI(igds).bleNot = False Then intT = igds
			Next
			Return True
		End With
	End Function

	''' <summary>各温度の不使用状態をSumする</summary>
	Public Sub SumDataNot()
		' The last used point copies its value to every later point; each unused point takes the
		' next used value if that point directly follows, else the previous used value (index 0
		' when none). Values 10,-,-,40,50 become 10,10,40,40,50.
		Dim igdi As Integer
		Dim igds As Integer
		Dim igd As Integer
		Dim intSinc As Integer
		Dim intT As Integer
		Dim intF As Integer
		intSinc = 0
		For igd = 0 To 3
			intSinc = 0
			'ファイル 0だけシンクロだといけない
			For igds = g_GD(igd).intCnt To 1 Step -1
				With g_GD(igd).GDI(igds)
					If intSinc = 0 AndAlso .bleNot = False Then
						For igdi = igds + 1 To g_GD(igd).intCnt
							g_GD(igd).GDI(igdi).sngData = .sngData
						Next
						intSinc = igds
					ElseIf .bleNot = True Then
						GetFromToBol(igds, intF, intT, igd)
						If igds + 1 = intT Then
							.sngData = g_GD(igd).GDI(intT).sngData
						Else
							.sngData = g_GD(igd).GDI(intF).sngData
						End If
					End If
				End With
			Next
			' With no used point in 1 to intCnt the whole series, index 0 included, becomes 0;
			' otherwise a used index 0 copies index 1's value.
			If intSinc = 0 Then
				For igdi = 0 To g_GD(igd).intCnt
					g_GD(igd).GDI(igdi).sngData = 0
				Next
			Else
				If g_GD(igd).GDI(0).bleNot = False Then
					g_GD(igd).GDI(0).sngData = g_GD(igd).GDI(1).sngData
				End If
			End If
		Next

	End Sub


	''' <summary>各設定値のMAX/MIN値(kindに序列)を適用した値を返す</summary>
	Public Function LimitCutSngData(ByVal vsngOrgData As Single, ByVal vintKind As Integer) As Single

		' In-range values return unchanged; an out-of-range one becomes its limit passed through
		' GetRoundDownVal, any kind other than temperature, pressure and wall temperature using
		' humidity limits, and the min check wins if both apply.
		Dim sngData As Single = vsngOrgData
		If vintKind = enmKind.kindTemp Then
			If vsngOrgData > g_PrgInit.PrgInit.lngTempMax Then sngData = GetRoundDownVal(g_PrgInit.PrgInit.lngTempMax, g_PgmData2.HedDBInf.lngTempFormat)
			If vsngOrgData < g_PrgInit.PrgInit.lngTempMin Then sngData = GetRoundDownVal(g_PrgInit.PrgInit.lngTempMin, g_PgmData2.HedDBInf.lngTempFormat)
		ElseIf vintKind = enmKind.kindPress Then
			If vsngOrgData > g_PrgInit.PrgInit.lngPressMax Then sngData = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData2.HedDBInf.lngTempFormat)
			If vsngOrgData < g_PrgInit.PrgInit.lngPressMin Then sngData = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData2.HedDBInf.lngTempFormat)
		ElseIf vintKind = enmKind.kindWallTemp Then
			If vsngOrgData > g_PrgInit.PrgInit.lngWallTempMax Then sngData = GetRoundDownVal(g_PrgInit.PrgInit.lngWallTempMax, g_PgmData2.HedDBInf.lngTempFormat)
			If vsngOrgData < g_PrgInit.PrgInit.lngWallTempMin Then sngData = GetRoundDownVal(g_PrgInit.PrgInit.lngWallTempMin, g_PgmData2.HedDBInf.lngTempFormat)
		Else
			If vsngOrgData > g_PrgInit.PrgInit.lngHumiMax Then sngData = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMax, g_PgmData2.HedDBInf.lngHumiFormat)
			If vsngOrgData < g_PrgInit.PrgInit.lngHumiMin Then sngData = GetRoundDownVal(g_PrgInit.PrgInit.lngHumiMin, g_PgmData2.HedDBInf.lngHumiFormat)
		End If
		Return sngData

	End Function

End Module
End Namespace
