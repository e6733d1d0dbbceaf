' Prepares the program-edit form from the loaded step data each time it initializes. It finds the
' last used step and clamps the temperature fields of every step up to it. When pressure is
' enabled, it also clamps the pressure fields. That step count is then passed to a chain of
' per-feature init routines. Next, the controls in the seven displayed rows are cleared or set up
' according to the feature flags in g_PrgInit. Finally the list is redrawn at the scrollbar
' position and the OK handler is run, all while BleInit is held True.
Namespace EditTri
Partial Public Class FrmEditTri
    Inherits System.Windows.Forms.Form

#Region "FrmInit(初期値処理)"
    ''' <summary>
    '''   初期化
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub FrmInitResult(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' BleInit stays True for the whole routine, including the cmd_GOK_Click call near the end,
        ' and is set back to False only on the last line.
        BleInit = True

        InitSet(False)

        '■RSの表示設計      meddy
        Dim lngMaxStep As Long
        Dim lngRow As Long
        Dim lngMaxRow As Long = 0
        ' BlnMeddy becomes True only when strTS is non-empty and differs from the OFF_F resource
        ' string; when it stays False, the TSON boxes are emptied below.
        Dim BlnMeddy As Boolean = False

        If g_PrgInit.PrgInit.strTS <> "" Then
            If g_PrgInit.PrgInit.strTS <> rm.getString("OFF_F") Then
                BlnMeddy = True                         'meddy
            End If
        End If

        '■ステップロジックの取得
        For lngMaxStep = 99 To 1 Step -1

            '★データがあれば終了
            For lngRow = 1 To 28
                ' Steps are scanned from 99 down. The first step with any non-empty column among 1
                ' to 28 becomes lngMaxRow. For example, if only steps 1 to 5 hold data, lngMaxRow
                ' is 5. If every step is empty, it stays 0 and the clamping loop below runs zero
                ' times.
                If g_PgmData3.str_Data(lngMaxStep, lngRow) <> "" Then
                    lngMaxRow = lngMaxStep
                    Exit For
                End If
            Next

            ' The inner Exit For only leaves the column loop, so this check is what stops the step
            ' scan.
            If lngMaxRow > 0 Then
                Exit For
            End If

        Next

        For j As Long = 1 To lngMaxRow

            '★温度設定の値範囲チェック
            If g_PgmData3.str_Data(j, 9) <> "" Then
                ' Column 9 is kept within 0 to 50 and column 10 within -50 to 0, and the bound is
                ' written back with strTempFormat. For example, a column 9 value of 62.5 is
                ' replaced by 50 in that format. In-range and empty values are left as they are.
                If CSng(g_PgmData3.str_Data(j, 9)) < 0 Then
                    g_PgmData3.str_Data(j, 9) = CLng(0).ToString(g_PgmData3.HedDBInf.strTempFormat)
                ElseIf CSng(g_PgmData3.str_Data(j, 9)) > 50 Then
                    g_PgmData3.str_Data(j, 9) = CLng(50).ToString(g_PgmData3.HedDBInf.strTempFormat)
                End If
            End If

            If g_PgmData3.str_Data(j, 10) <> "" Then
                If CSng(g_PgmData3.str_Data(j, 10)) < -50 Then
                    g_PgmData3.str_Data(j, 10) = CLng(-50).ToString(g_PgmData3.HedDBInf.strTempFormat)
                ElseIf CSng(g_PgmData3.str_Data(j, 10)) > 0 Then
                    g_PgmData3.str_Data(j, 10) = CLng(0).ToString(g_PgmData3.HedDBInf.strTempFormat)
                End If
            End If

            ' Pressure columns are clamped only when lngPress is 1. Column 16 is kept within 1 to
            ' 99 as whole-number text. Columns 17 and 18 are kept within lngPressMin to
            ' lngPressMax, and the bound goes through GetRoundDownVal with lngPressFormat before
            ' being formatted with strPressFormat.
            If g_PrgInit.PrgInit.lngPress = 1 Then
                If g_PgmData3.str_Data(j, 16) <> "" Then
                    If CSng(g_PgmData3.str_Data(j, 16)) < 1 Then
                        g_PgmData3.str_Data(j, 16) = CLng(1).ToString("#0")
                    ElseIf CSng(g_PgmData3.str_Data(j, 16)) > 99 Then
                        g_PgmData3.str_Data(j, 16) = CLng(99).ToString("#0")
                    End If
                End If
                If g_PgmData3.str_Data(j, 17) <> "" Then
                    If CSng(g_PgmData3.str_Data(j, 17)) < g_PrgInit.PrgInit.lngPressMin Then
                        g_PgmData3.str_Data(j, 17) = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData3.HedDBInf.lngPressFormat).ToString(g_PgmData3.HedDBInf.strPressFormat)
                    ElseIf CSng(g_PgmData3.str_Data(j, 17)) > g_PrgInit.PrgInit.lngPressMax Then
                        g_PgmData3.str_Data(j, 17) = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData3.HedDBInf.lngPressFormat).ToString(g_PgmData3.HedDBInf.strPressFormat)
                    End If
                End If
                If g_PgmData3.str_Data(j, 18) <> "" Then
                    If CSng(g_PgmData3.str_Data(j, 18)) < g_PrgInit.PrgInit.lngPressMin Then
                        g_PgmData3.str_Data(j, 18) = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMin, g_PgmData3.HedDBInf.lngPressFormat).ToString(g_PgmData3.HedDBInf.strPressFormat)
                    ElseIf CSng(g_PgmData3.str_Data(j, 18)) > g_PrgInit.PrgInit.lngPressMax Then
                        g_PgmData3.str_Data(j, 18) = GetRoundDownVal(g_PrgInit.PrgInit.lngPressMax, g_PgmData3.HedDBInf.lngPressFormat).ToString(g_PgmData3.HedDBInf.strPressFormat)
                    End If
                End If
            End If

        Next

        ' Each routine gets the data after clamping, together with the same last-step count.
        Call humiInitResult(g_PgmData3, lngMaxRow)
        Call sampleInitResult(g_PgmData3, lngMaxRow)
        Call windInitResult(g_PgmData3, lngMaxRow)
        Call refInitResult(g_PgmData3, lngMaxRow)
        Call heaterInitResult(g_PgmData3, lngMaxRow)
        Call dehuInitResult(g_PgmData3, lngMaxRow)
        Call subhuInitResult(g_PgmData3, lngMaxRow)
        Call autodrainInitResult(g_PgmData3, lngMaxRow)
        Call timesignalInitResult(g_PgmData3, lngMaxRow)

        ' For each feature whose flag is not 1, the matching controls in rows 0 to 6 are blanked
        ' or deselected.
        For i As Long = 0 To 6

            If g_PrgInit.PrgInit.lngHumi <> 1 Then
                txt_Humi(i).Text = ""
                cmb_Humi(i).SelectedIndex = -1
            End If

            If g_PrgInit.PrgInit.lngSample <> 1 Then
                cmb_Sample(i).SelectedIndex = -1
                txt_DevMax(i).Text = ""
                txt_DevMin(i).Text = ""
            End If

            '■設定値 制御(傾斜)
            If g_PrgInit.PrgInit.lngCngRate = 0 Then
                ' lngCngRate 0 disables the time box, and any other value enables it.
                txt_TimeS(i).Enabled = False
            Else
                txt_TimeS(i).Enabled = True
            End If

            ' ON_CR is offered in the temperature combo only when lngCngRate is exactly 1. The
            ' FindStringExact checks prevent a duplicate entry when the form is initialized again.
            ' With lngCngRate 2, the time box is enabled but ON_CR is removed.
            If g_PrgInit.PrgInit.lngCngRate = 1 Then
                If Not (cmb_Temp(i).FindStringExact(rm.getString("ON_CR")) > -1) Then
                    cmb_Temp(i).Items.Add(rm.getString("ON_CR"))
                End If
            Else
                If cmb_Temp(i).FindStringExact(rm.getString("ON_CR")) > -1 Then
                    cmb_Temp(i).Items.Remove(rm.getString("ON_CR"))
                End If
            End If

            If g_PrgInit.PrgInit.lngWind <> 1 Then
                cmb_Wind(i).SelectedIndex = -1
            End If

            If g_PrgInit.PrgInit.lngRef <> 1 Then
                txt_Ref(i).Text = ""
            End If

            If g_PrgInit.PrgInit.lngHeater <> 1 Then
                cmb_Heater(i).SelectedIndex = -1
            End If
            If g_PrgInit.PrgInit.lngDehu <> 1 Then
                cmb_Dehu(i).SelectedIndex = -1
            End If
            If g_PrgInit.PrgInit.lngSubHu <> 1 Then
                cmb_SubHu(i).SelectedIndex = -1
            End If
            If g_PrgInit.PrgInit.lngAutoDrain <> 1 Then
                cmb_AutoDrain(i).SelectedIndex = -1
            End If

            If BlnMeddy = False Then
                txt_TSON(i).Text = ""
            End If

            ' When pressure is off, all seven pressure-related controls in the row are cleared
            ' together.
            If g_PrgInit.PrgInit.lngPress <> 1 Then
                txt_Press(i).Text = ""
                cmb_Press(i).SelectedIndex = -1
                cmb_PressCtrl(i).SelectedIndex = -1
                cmb_Vent(i).SelectedIndex = -1
                txt_InertCnt(i).Text = ""
                txt_InertMax(i).Text = ""
                txt_InertMin(i).Text = ""
            End If

        Next

        '■リスト移動
        ListMove(VSB_List.Value)

        '■OK
        Call cmd_GOK_Click(sender, e)

        ' This is cleared only after ListMove and the OK handler have both run under
        ' initialization.
        BleInit = False

    End Sub

#End Region

End Class
End Namespace
