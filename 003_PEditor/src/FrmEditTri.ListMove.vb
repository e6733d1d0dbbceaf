' Refreshes the seven visible rows of the step editor so they show program steps starting at a
' given step number. Each row's values come from the shared g_PgmData3.str_Data table, and the
' option flags come from g_PrgInit.PrgInit. For every row the code fills text boxes and combo
' boxes, decides which controls are enabled and greyed, and in several cases rewrites the stored
' step data to match the current options. After the rows it calls GetSumTime, GraphMove and
' tsmFileEnabled. A form-level flag keeps a nested call from running while a refresh is in
' progress.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic

Namespace EditTri
Partial Public Class FrmEditTri
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' IntTop is the step number shown in the first row, and row i shows step IntTop + i, so IntTop
	''' = 5 fills the rows with steps 5 to 11. Every row indexes str_Data without a bounds check, so
	''' IntTop + 6 must stay within the table's first dimension; an out-of-range index raises an
	''' exception that the Catch below reports.
	''' </summary>
	Private Sub ListMove(ByVal IntTop As Integer)
        ' ListMoveCancel is a re-entrancy guard. Setting the scroll value and the control texts
        ' below can fire the form's change events, and if those handlers call ListMove again while
        ' the flag is True, the nested call does nothing.
        If Not ListMoveCancel Then

            ' The flag is set before any control is touched so that events raised by this refresh
            ' see it. It is cleared only after the Try block, which the Catch lets the code reach
            ' even when an error occurs.
            ListMoveCancel = True

            Dim i As Integer 'LOOPCOUNTER
            Dim NowStepNo As Integer
            Dim tmpData As String
            Dim TempBool As Boolean
            Dim HumiEnabled As Boolean
            ' Time-signal columns are shown only when the strTS option holds something other than
            ' an empty string or the OFF_F resource string.
            Dim blnTS As Boolean = (g_PrgInit.PrgInit.strTS <> "" AndAlso g_PrgInit.PrgInit.strTS <> rm.getString("OFF_F"))

            Try
                With Me
                    ' Layout is suspended for the whole seven-row update and resumed in Finally,
                    ' so an exception cannot leave the form suspended.
                    Me.SuspendLayout()
                    VSB_List.Value = IntTop

                    For i = 0 To 6

                        NowStepNo = i + IntTop

                        cmd_Step(i).Text = NowStepNo

                        ' HumiEnabled decides whether the row's secondary controls are editable.
                        ' In compact mode, a step whose column 1 is the NAS string, empty or the
                        ' literal NOTHING counts as unused, and its other controls are disabled,
                        ' greyed and blanked. Outside compact mode every row is editable.
                        If g_PrgInit.PrgInit.lngCompact = 1 Then
                            If g_PgmData3.str_Data(NowStepNo, 1) = rm.getString("NAS") OrElse g_PgmData3.str_Data(NowStepNo, 1) = "" OrElse g_PgmData3.str_Data(NowStepNo, 1) = "NOTHING" Then
                                HumiEnabled = False
                            Else
                                HumiEnabled = True
                            End If
                        Else
                            HumiEnabled = True
                        End If

                        ' Column 1 is shown whatever HumiEnabled says, and txt_Temp is never
                        ' disabled here, so an unused row still displays its temperature text.
                        TextBoxSetTest(txt_Temp(i), g_PgmData3.str_Data(NowStepNo, 1), g_PgmData3.HedDBInf.strTempFormat)

                        If g_PrgInit.PrgInit.lngHumi = 1 Then

                            TextBoxSetTest(txt_Humi(i), g_PgmData3.str_Data(NowStepNo, 2), g_PgmData3.HedDBInf.strHumiFormat)

                            '湿度入力部不活性切替
                            txt_Humi(i).Enabled = HumiEnabled

                            '背景色の切替え
                            txt_Humi(i).BackColor = VB.IIf(HumiEnabled, SystemColors.Window, SystemColors.Control)
                            If Not HumiEnabled Then txt_Humi(i).Text = ""
                        Else
                            ' With the humidity option off, stored humidity data is overwritten
                            ' rather than just hidden. Any non-empty column 2 becomes the NAS
                            ' string and any non-empty column 13 becomes OFF_F, so simply
                            ' scrolling past a step changes its data.
                            If g_PgmData3.str_Data(NowStepNo, 2) <> "" Then g_PgmData3.str_Data(NowStepNo, 2) = rm.getString("NAS")
                            If g_PgmData3.str_Data(NowStepNo, 13) <> "" Then g_PgmData3.str_Data(NowStepNo, 13) = rm.getString("OFF_F")
                        End If

                        tmpData = g_PgmData3.str_Data(NowStepNo, 7)


                        txt_TimeH(i).MaxLength = g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length '時間表示の有効桁数*[10:00:00] 3 [100:00:00] 4

                        If tmpData <> "" AndAlso tmpData <> "NOTHING" Then


                            ' Column 7 is parsed by position as hours, colon, minutes, colon,
                            ' seconds, with the hour width taken from lngTimeMax_Hour. With a
                            ' width of 3 and "012:34:56", hours are characters 0-2 ("012"),
                            ' minutes start at index 4 ("34") and seconds at index 7 ("56"). A
                            ' shorter string makes Substring throw. Each box is assigned only when
                            ' its text differs, so unchanged boxes see no text change.
                            If txt_TimeH(i).Text <> tmpData.Substring(0, g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length) Then txt_TimeH(i).Text = tmpData.Substring(0, g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length)

                            If txt_TimeM(i).Text <> tmpData.Substring(g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2) Then txt_TimeM(i).Text = tmpData.Substring(g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2)

                            ' When lngCngRate is not 1, seconds are not used. The stored time is
                            ' rebuilt from the hour and minute boxes just filled, with ":00"
                            ' appended, and the seconds box is blanked.
                            If g_PrgInit.PrgInit.lngCngRate = 1.0! Then
                                If txt_TimeS(i).Text <> tmpData.Substring(g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2) Then txt_TimeS(i).Text = tmpData.Substring(g_PgmData3.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2)
                            Else

                                g_PgmData3.str_Data(NowStepNo, 7) = txt_TimeH(i).Text & ":" & txt_TimeM(i).Text & ":00"

                                txt_TimeS(i).Text = ""
                            End If
                        Else
                            ' An empty or NOTHING time clears all three boxes, again touching only
                            ' boxes that still hold text.
                            If txt_TimeH(i).Text <> "" Then txt_TimeH(i).Text = ""
                            If txt_TimeM(i).Text <> "" Then txt_TimeM(i).Text = ""
                            If txt_TimeS(i).Text <> "" Then txt_TimeS(i).Text = ""
                        End If


                        If g_PrgInit.PrgInit.lngHumi = 1 Then
                            '''''項目14:湿度制御
                            '無条件で更新
                            ComboBoxSetTest(cmb_Humi(i), g_PgmData3.str_Data(NowStepNo, 13))
                            '湿度入力部不活性切替
                            cmb_Humi(i).Enabled = HumiEnabled

                            '背景色の切替え
                            cmb_Humi(i).BackColor = VB.IIf(HumiEnabled, SystemColors.Window, SystemColors.Control)
                            If Not HumiEnabled Then cmb_Humi(i).Text = ""


                        End If

                        ' Column 11 holding ON_CR puts the step in rate mode. Its rate (column 12)
                        ' becomes editable, and the time boxes are overwritten with the duration
                        ' AskTime returns for the step.
                        If g_PgmData3.str_Data(NowStepNo, 11) = rm.getString("ON_CR") Then
                            txt_ChangeRate(i).Enabled = True

                            ' An empty rate defaults to 1.0, which Option Strict Off converts
                            ' implicitly into the string stored in the table.
                            If "" = g_PgmData3.str_Data(NowStepNo, 12) Then g_PgmData3.str_Data(NowStepNo, 12) = 1.0

                            TextBoxSetTest(txt_ChangeRate(i), g_PgmData3.str_Data(NowStepNo, 12), g_PgmData3.HedDBInf.strTempFormat)

                            ' TS is declared As Object, so TotalHours, Minutes and Seconds are
                            ' resolved by late binding at run time, which Option Strict Off
                            ' allows.
                            Dim TS As Object = AskTime(NowStepNo)
                            If g_PgmData3.str_Data(NowStepNo, 11) = rm.getString("ON_CR") Then

                                ' Hours are floored and written with four digits, independently of
                                ' the lngTimeMax_Hour width used when parsing. A span of 2 hours
                                ' 30 minutes 30 seconds gives "0002", "30", "30". Convert.ToUInt32
                                ' throws on a negative value, which ends the refresh through the
                                ' Catch.
                                txt_TimeH(i).Text = Convert.ToUInt32(Math.Floor(TS.TotalHours)).ToString("0000")
                                txt_TimeM(i).Text = Convert.ToUInt32(TS.Minutes).ToString("00")
                                txt_TimeS(i).Text = Convert.ToUInt32(TS.Seconds).ToString("00")

                            End If
                        End If

                        ''''''項目12:ステップ送り
                        '無条件で更新

                        ComboBoxSetTest(cmb_Temp(i), g_PgmData3.str_Data(NowStepNo, 11))
                        ' The time-box state comes from the combo text after ComboBoxSetTest, not
                        ' from column 11 directly. In rate mode the duration is computed, so all
                        ' three time boxes are locked. Otherwise hours and minutes are editable,
                        ' seconds too when lngCngRate is 1, and the rate box is disabled with
                        ' column 12 cleared in the stored data.
                        If cmb_Temp(i).Text = rm.getString("ON_CR") Then
                            txt_TimeH(i).Enabled = False
                            txt_TimeM(i).Enabled = False
                            txt_TimeS(i).Enabled = False
                        Else
                            txt_TimeH(i).Enabled = True
                            txt_TimeM(i).Enabled = True

                            '時間制御する場合、時間入力部不活性切替
                            If g_PrgInit.PrgInit.lngCngRate = 1.0! Then

                                txt_TimeS(i).Enabled = True
                            End If

                            txt_ChangeRate(i).Enabled = False

                            g_PgmData3.str_Data(NowStepNo, 12) = ""
                            TextBoxSetTest(txt_ChangeRate(i), g_PgmData3.str_Data(NowStepNo, 12), g_PgmData3.HedDBInf.strTempFormat)

                        End If

                        If g_PrgInit.PrgInit.lngRef = 1 Then

                            ' Column 22 is shown as AUTO_F only when it holds exactly that string,
                            ' as MANU_F for any other non-empty value, and as blank when empty.
                            If g_PgmData3.str_Data(NowStepNo, 22) <> "" Then
                                If g_PgmData3.str_Data(NowStepNo, 22) = rm.getString("AUTO_F") Then
                                    TextBoxSetTest(txt_Ref(i), rm.getString("AUTO_F"), "") 'オートモード
                                Else
                                    TextBoxSetTest(txt_Ref(i), rm.getString("MANU_F"), "") 'マニュアルモード
                                End If
                            Else
                                '空白
                                TextBoxSetTest(txt_Ref(i), "", "")
                            End If

                            txt_Ref(i).Enabled = HumiEnabled

                            '背景色の切替え
                            txt_Ref(i).BackColor = VB.IIf(HumiEnabled, SystemColors.Window, SystemColors.Control)
                            If Not HumiEnabled Then txt_Ref(i).Text = ""

                        End If

                        tmpData = g_PgmData3.str_Data(NowStepNo, 19)

                        ' ON_AIR and ON_SAMPLE in column 19 are rewritten to ON_F in the stored
                        ' data before the combo shows the value, so neither of those two values
                        ' reaches cmb_Soak.
                        If tmpData = rm.getString("ON_AIR") OrElse tmpData = rm.getString("ON_SAMPLE") Then g_PgmData3.str_Data(NowStepNo, 19) = rm.getString("ON_F")
                        ComboBoxSetTest(cmb_Soak(i), g_PgmData3.str_Data(NowStepNo, 19))

                        If blnTS Then


                            ' Column 27 takes priority: any value there shows ARI. When only
                            ' column 28 is set, the box shows NAS, and when both are empty it
                            ' stays blank.
                            If g_PgmData3.str_Data(NowStepNo, 27) <> "" OrElse g_PgmData3.str_Data(NowStepNo, 28) <> "" Then
                                If g_PgmData3.str_Data(NowStepNo, 27) <> "" Then
                                    TextBoxSetTest(txt_TSON(i), rm.getString("ARI"), "")
                                Else
                                    TextBoxSetTest(txt_TSON(i), rm.getString("NAS"), "")
                                End If
                            Else
                                '空白
                                TextBoxSetTest(txt_TSON(i), "", "")
                            End If
                            txt_TSON(i).Enabled = HumiEnabled

                            '背景色の切替え
                            txt_TSON(i).BackColor = VB.IIf(HumiEnabled, SystemColors.Window, SystemColors.Control)
                            If Not HumiEnabled Then txt_TSON(i).Text = ""

                        End If

                        ' The sample option shows column 8 in cmb_Sample and columns 9 and 10 in
                        ' the two deviation boxes, all formatted with the temperature format where
                        ' a format applies.
                        If g_PrgInit.PrgInit.lngSample = 1 Then

                            ComboBoxSetTest(cmb_Sample(i), g_PgmData3.str_Data(NowStepNo, 8))

                            TextBoxSetTest(txt_DevMax(i), g_PgmData3.str_Data(NowStepNo, 9), g_PgmData3.HedDBInf.strTempFormat)

                            TextBoxSetTest(txt_DevMin(i), g_PgmData3.str_Data(NowStepNo, 10), g_PgmData3.HedDBInf.strTempFormat)

                            cmb_Sample(i).Enabled = HumiEnabled
                            txt_DevMax(i).Enabled = HumiEnabled
                            txt_DevMin(i).Enabled = HumiEnabled

                            '背景色の切替え
                            cmb_Sample(i).BackColor = VB.IIf(HumiEnabled, SystemColors.Window, SystemColors.Control)
                            txt_DevMax(i).BackColor = VB.IIf(HumiEnabled, SystemColors.Window, SystemColors.Control)
                            txt_DevMin(i).BackColor = VB.IIf(HumiEnabled, SystemColors.Window, SystemColors.Control)
                            If Not HumiEnabled Then
                                cmb_Sample(i).Text = ""
                                txt_DevMax(i).Text = ""
                                txt_DevMin(i).Text = ""
                            End If

                            ' The deviation limits are editable only on a usable row whose column
                            ' 8 is not OFF_F. For example, a row with HumiEnabled True and column
                            ' 8 equal to OFF_F keeps cmb_Sample editable but disables and blanks
                            ' both limit boxes.
                            If HumiEnabled = True Then

                                TempBool = CBool(VB.IIf(g_PgmData3.str_Data(NowStepNo, 8) = rm.getString("OFF_F"), False, True))

                                txt_DevMax(i).Enabled = TempBool

                                '背景色の切替え
                                txt_DevMax(i).BackColor = VB.IIf(TempBool, SystemColors.Window, SystemColors.Control)

                                txt_DevMin(i).Enabled = TempBool

                                '背景色の切替え
                                txt_DevMin(i).BackColor = VB.IIf(TempBool, SystemColors.Window, SystemColors.Control)

                                If TempBool = False Then
                                    txt_DevMax(i).Text = ""
                                    txt_DevMin(i).Text = ""
                                End If

                            End If

                        End If


                        '無条件で更新
                        ComboBoxSetTest(cmb_Pause(i), g_PgmData3.str_Data(NowStepNo, 20))

                        '利用する
                        If g_PrgInit.PrgInit.lngWind = 1 Then

                            '無条件で更新
                            ComboBoxSetTest(cmb_Wind(i), g_PgmData3.str_Data(NowStepNo, 21))
                            '送風部不活性切替
                            cmb_Wind(i).Enabled = HumiEnabled

                            '背景色の切替え
                            cmb_Wind(i).BackColor = VB.IIf(HumiEnabled, SystemColors.Window, SystemColors.Control)
                            ' The heater, dehumidifier, sub-humidifier and auto-drain options
                            ' below repeat this pattern with columns 23 to 26. Each combo is
                            ' filled from its column, then locked, greyed and blanked when the row
                            ' is unused.
                            If Not HumiEnabled Then cmb_Wind(i).Text = ""

                        End If

                        '利用する
                        If g_PrgInit.PrgInit.lngHeater = 1 Then

                            '無条件で更新
                            ComboBoxSetTest(cmb_Heater(i), g_PgmData3.str_Data(NowStepNo, 23))
                            cmb_Heater(i).Enabled = HumiEnabled

                            '背景色の切替え
                            cmb_Heater(i).BackColor = VB.IIf(HumiEnabled, SystemColors.Window, SystemColors.Control)
                            If Not HumiEnabled Then cmb_Heater(i).Text = ""

                        End If

                        '利用する
                        If g_PrgInit.PrgInit.lngDehu = 1 Then

                            '無条件で更新
                            ComboBoxSetTest(cmb_Dehu(i), g_PgmData3.str_Data(NowStepNo, 24))
                            '除湿部不活性切替
                            cmb_Dehu(i).Enabled = HumiEnabled

                            '背景色の切替え
                            cmb_Dehu(i).BackColor = VB.IIf(HumiEnabled, SystemColors.Window, SystemColors.Control)
                            If Not HumiEnabled Then cmb_Dehu(i).Text = ""

                        End If

                        '利用する
                        If g_PrgInit.PrgInit.lngSubHu = 1 Then

                            '無条件で更新
                            ComboBoxSetTest(cmb_SubHu(i), g_PgmData3.str_Data(NowStepNo, 25))
                            '補湿部不活性切替
                            cmb_SubHu(i).Enabled = HumiEnabled

                            '背景色の切替え
                            cmb_SubHu(i).BackColor = VB.IIf(HumiEnabled, SystemColors.Window, SystemColors.Control)
                            If Not HumiEnabled Then cmb_SubHu(i).Text = ""

                        End If

                        '利用する
                        If g_PrgInit.PrgInit.lngAutoDrain = 1 Then
                            '無条件で更新
                            ComboBoxSetTest(cmb_AutoDrain(i), g_PgmData3.str_Data(NowStepNo, 26))
                            '自動排水不活性切替
                            cmb_AutoDrain(i).Enabled = HumiEnabled

                            '背景色の切替え
                            cmb_AutoDrain(i).BackColor = VB.IIf(HumiEnabled, SystemColors.Window, SystemColors.Control)
                            If Not HumiEnabled Then cmb_AutoDrain(i).Text = ""

                        End If

                        If g_PrgInit.PrgInit.lngPress = 1 Then

                            ' The pressure option fills the pressure value, control mode, vent,
                            ' pressure combo and the three inert parameters from columns 3, 5, 6,
                            ' 14, 16, 17 and 18, with the inert count formatted as a plain
                            ' integer.
                            TextBoxSetTest(txt_Press(i), g_PgmData3.str_Data(NowStepNo, 3), g_PgmData3.HedDBInf.strPressFormat)

                            ComboBoxSetTest(cmb_PressCtrl(i), g_PgmData3.str_Data(NowStepNo, 5)) '大気開放部の処理も兼ねる(圧力制御、滞留時間制御に影響を与える為)
                            ComboBoxSetTest(cmb_Vent(i), g_PgmData3.str_Data(NowStepNo, 6))

                            ComboBoxSetTest(cmb_Press(i), g_PgmData3.str_Data(NowStepNo, 14))

                            TextBoxSetTest(txt_InertCnt(i), g_PgmData3.str_Data(NowStepNo, 16), "#0")
                            TextBoxSetTest(txt_InertMax(i), g_PgmData3.str_Data(NowStepNo, 17), g_PgmData3.HedDBInf.strPressFormat)
                            TextBoxSetTest(txt_InertMin(i), g_PgmData3.str_Data(NowStepNo, 18), g_PgmData3.HedDBInf.strPressFormat)

                            ' In column 5, the values AIREXPOSURE, VACUUMING, INERT and OFF_F each
                            ' disable and blank the pressure box and pressure combo. Any other
                            ' value keeps them editable.
                            If g_PgmData3.str_Data(NowStepNo, 5) = rm.getString("AIREXPOSURE") _
                            OrElse g_PgmData3.str_Data(NowStepNo, 5) = rm.getString("VACUUMING") _
                            OrElse g_PgmData3.str_Data(NowStepNo, 5) = rm.getString("INERT") _
                            OrElse g_PgmData3.str_Data(NowStepNo, 5) = rm.getString("OFF_F") Then
                                TempBool = False
                            Else
                                TempBool = True
                            End If

                            '大気開放、真空、不活性の時
                            txt_Press(i).Enabled = TempBool
                            cmb_Press(i).Enabled = TempBool

                            txt_Press(i).BackColor = VB.IIf(TempBool, SystemColors.Window, SystemColors.Control)
                            cmb_Press(i).BackColor = VB.IIf(TempBool, SystemColors.Window, SystemColors.Control)
                            If Not TempBool Then
                                txt_Press(i).Text = ""
                                cmb_Press(i).Text = ""
                            End If

                            ' TempBool is reused and now means the step is not INERT. An INERT
                            ' step gives up the time fields and uses the inert count and limits
                            ' instead, so one group is editable and the other is disabled.
                            If g_PgmData3.str_Data(NowStepNo, 5) = rm.getString("INERT") Then
                                TempBool = False
                            Else
                                TempBool = True
                            End If

                            ' This runs after the step-advance block, so when the pressure option
                            ' is on it sets the final enabled state of the time fields. An INERT
                            ' step disables them, and rate mode or the seconds setting still apply.
                            txt_TimeH(i).Enabled = TempBool AndAlso cmb_Temp(i).Text <> rm.getString("ON_CR")
                            txt_TimeH(i).BackColor = VB.IIf(TempBool, SystemColors.Window, SystemColors.Control)

                            txt_TimeM(i).Enabled = TempBool AndAlso cmb_Temp(i).Text <> rm.getString("ON_CR")
                            txt_TimeM(i).BackColor = VB.IIf(TempBool, SystemColors.Window, SystemColors.Control)
                            txt_TimeS(i).Enabled = TempBool AndAlso cmb_Temp(i).Text <> rm.getString("ON_CR") AndAlso g_PrgInit.PrgInit.lngCngRate = 1.0!
                            txt_TimeS(i).BackColor = VB.IIf(TempBool, SystemColors.Window, SystemColors.Control)

                            txt_InertCnt(i).Enabled = Not TempBool
                            txt_InertCnt(i).BackColor = VB.IIf(TempBool, SystemColors.Control, SystemColors.Window)
                            txt_InertMax(i).Enabled = Not TempBool
                            txt_InertMax(i).BackColor = VB.IIf(TempBool, SystemColors.Control, SystemColors.Window)
                            txt_InertMin(i).Enabled = Not TempBool
                            txt_InertMin(i).BackColor = VB.IIf(TempBool, SystemColors.Control, SystemColors.Window)

                            ' The group that is not in use has its text cleared: the time boxes on
                            ' an INERT step, and the inert boxes on any other step.
                            If Not TempBool Then
                                txt_TimeH(i).Text = ""
                                txt_TimeM(i).Text = ""
                                txt_TimeS(i).Text = ""
                            Else
                                txt_InertCnt(i).Text = ""
                                txt_InertMax(i).Text = ""
                                txt_InertMin(i).Text = ""
                            End If

                        End If

                        '無条件で更新
                        ''''''項目12:ステップ送り
                        cmb_Temp(i).Enabled = HumiEnabled
                        ' cmb_Temp, cmb_Soak and cmb_Pause are handled last. cmb_Temp is blanked
                        ' here only after its text has already been read for the rate-mode checks
                        ' above, so moving this block earlier would change the result of those
                        ' checks on unused rows.
                        cmb_Soak(i).Enabled = HumiEnabled
                        cmb_Pause(i).Enabled = HumiEnabled

                        '背景色の切替え
                        cmb_Temp(i).BackColor = VB.IIf(HumiEnabled, SystemColors.Window, SystemColors.Control)
                        cmb_Soak(i).BackColor = VB.IIf(HumiEnabled, SystemColors.Window, SystemColors.Control)
                        cmb_Pause(i).BackColor = VB.IIf(HumiEnabled, SystemColors.Window, SystemColors.Control)

                        If Not HumiEnabled Then
                            cmb_Temp(i).Text = ""
                            cmb_Soak(i).Text = ""
                            cmb_Pause(i).Text = ""
                        End If

                    Next i

                End With

                ' The total time is recomputed only after every visible row has been refreshed.
                txt_SumTime.Text = GetSumTime()

                ' The graph starts one step before IntTop and is clamped so its window of
                ' intGraphStepCount steps ends at 99. With a count of 10 and IntTop = 95, the
                ' start of 94 is clamped to 89.
                intGraphTopStep = IntTop - 1
                If intGraphTopStep >= (99 - intGraphStepCount) Then
                    intGraphTopStep = 99 - intGraphStepCount
                End If

                GraphMove(pic_Graph, intGraphTopStep, intGraphStepCount)

                tsmFileEnabled()

                d = IntTop

                '/////////////////////////////////////////////////////////////////////////////////
                'エラー処理
                '/////////////////////////////////////////////////////////////////////////////////
            Catch ex As Exception
                ' Any exception in the loop, such as a bad index, a short time string or a
                ' negative duration, stops the refresh part way. Earlier rows stay updated, later
                ' ones keep their old contents, and the error is shown in a warning box instead of
                ' propagating.
                MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Finally
                ' ResumeLayout pairs with the SuspendLayout at the start of the Try, on both the
                ' normal and the error path.
                Me.ResumeLayout()
            End Try

            ' This line is reached after normal completion and after a caught exception, so the
            ' guard is released and later calls can refresh the rows again.
            ListMoveCancel = False

        End If

    End Sub
End Class
End Namespace
