' Converts between pixel positions in the graph area and values on the edit graph: time in seconds
' on X, and temperature, humidity or pressure on Y. GraphEditInit fills the shared g_GEI axis
' scales from g_PrgInit settings, and every other function reads those scales together with the
' gc_sngGA_* area bounds, so it must run first. GetSelTime and GetSelData turn a click into a
' value snapped to the grid. GetGraphTime and GetGraphData map a value back to a pixel. The Y axis
' is inverted, so the top edge shows the axis maximum.
Option Strict Off
Option Explicit On

Imports System

Namespace EditTri
Partial Module Mdl_GraphEditTri


    '------------------------------------------------------------------------------------------------
    '＜機能＞　グラフデータ初期設定
    '------------------------------------------------------------------------------------------------
    Public Sub GraphEditInit(Optional ByVal blnTimeUpdate As Boolean = True)
        ' Each axis gets Min, Max, Grid and Scr = Max - Min. Scr is the divisor in every
        ' conversion below, so equal Min and Max give a zero span.
        Try
            '------------------------------------------------------------------------------
            'データ初期設定
            '------------------------------------------------------------------------------
            g_GEI.int_SelStep = -1          'ステップは未選択
            g_GEI.int_Kind = enmKind.kindTemp    '温度が対象
            g_GEI.int_Mode = enmMode.ModeNoSel   'モードにも未選択を設定

            '温度目盛設定
            With g_GEI.GJTemp
                .sng_Min = g_PrgInit.PrgInit.lngDspTempMin  '最小値(表示最低温度)
                .sng_Max = g_PrgInit.PrgInit.lngDspTempMax  '最大値(表示最高温度)
                .sng_Grid = g_PrgInit.PrgInit.lngGridTemp   'グリッド(目盛り)間隔
                .sng_Scr = .sng_Max - .sng_Min      'スケール(表示レンジ)
            End With
            '湿度目盛設定
            With g_GEI.GJHumi
                .sng_Min = g_PrgInit.PrgInit.lngDspHumiMin  '最小値(表示最低湿度)
                .sng_Max = g_PrgInit.PrgInit.lngDspHumiMax  '最大値(表示最高湿度)
                .sng_Grid = g_PrgInit.PrgInit.lngGridHumi   'グリッド(目盛り)間隔
                .sng_Scr = .sng_Max - .sng_Min      'スケール(表示レンジ)
            End With

            '圧力目盛設定
            With g_GEI.GJPress
                .sng_Min = g_PrgInit.PrgInit.lngDspPressMin  '最小値(表示最低圧力)
                .sng_Max = g_PrgInit.PrgInit.lngDspPressMax  '最大値(表示最高圧力)
                ' intGridPress holds a choice index, not a value. Codes 0 to 5 select 1 to 100
                ' kPa, and any other code falls back to 5.
                Select Case g_PrgInit.PrgInit.intGridPress  '目盛り間隔
                    Case 0 : .sng_Grid = 1     ' 1KPa
                    Case 1 : .sng_Grid = 5     ' 5KPa
                    Case 2 : .sng_Grid = 10    ' 10KPa
                    Case 3 : .sng_Grid = 20    ' 20KPa
                    Case 4 : .sng_Grid = 50    ' 50KPa
                    Case 5 : .sng_Grid = 100   '100KPa
                    Case Else : .sng_Grid = 5  ' 5KPa（初期値）
                End Select

                .sng_Scr = .sng_Max - .sng_Min      'スケール(表示レンジ)
            End With

            '時間目盛設定（毎回ではなく一度のみUPDATEする）
            If blnTimeUpdate = True Then
                ' When blnTimeUpdate is False, the time axis keeps its current Min, Scr, Grid and
                ' Max untouched.
                With g_GEI.GJTime
                    .sng_Min = 0                '最小値
                    ' 36000 seconds is a 10 hour window.
                    .sng_Scr = 36000     '36000.0:10時間		'スケール(表示レンジ)

                    Select Case g_PrgInit.PrgInit.intGridTime   '目盛り間隔
                        Case 0 : .sng_Grid = 1     ' 1分
                        Case 1 : .sng_Grid = 5     ' 5分
                        Case 2 : .sng_Grid = 10    '10分
                        Case 3 : .sng_Grid = 30    '30分
                        Case 4 : .sng_Grid = 60    '60分
                        Case Else : .sng_Grid = 30 '30分（初期値）
                    End Select
                    ' The grid is chosen in minutes and stored in seconds, for example code 3
                    ' gives 30 * 60 = 1800.
                    .sng_Grid = .sng_Grid * 60          '目盛り間隔を秒に変換

                    ' Max follows from Min and Scr, so with Min 0 it is 36000.
                    .sng_Max = .sng_Scr + .sng_Min      '最大値
                    .int_Type = 1                       'ディスプレイ
                End With
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------
    '＜機能＞　クリックした位置の時間を取得し"SEC"にて返す
    '------------------------------------------------------------------------------------------------
    Public Function GetSelTime(ByVal intX As Long, Optional ByVal lngStep_Prev As Long = -1) As Single
        ' X maps linearly: gc_sngGA_Left gives GJTime.sng_Min, and Left + Width gives Min + Scr.
        Dim sngTime As Single

        Dim lngStepSel As Long '対象ステップ

        '初期設定
        GetSelTime = 0

        '秒に変換する
        sngTime = g_GEI.GJTime.sng_Min + (intX - gc_sngGA_Left) / gc_sngGA_Width * g_GEI.GJTime.sng_Scr

        '前回ステップの推定
        If g_GD(0).intCnt > 0 Then  'ステップが１ステップ以上登録されている場合
            ' Scans from index intCnt down to 0 and stops at the last step whose time is at or
            ' before the click. If none matches, the loop leaves lngStepSel at -1.
            For lngStepSel = g_GD(0).intCnt To 0 Step -1
                If sngTime >= g_GD(0).GDI(lngStepSel).sngTime Then
                    Exit For
                End If
            Next

            ' A caller-supplied step overrides the search result.
            If lngStep_Prev >= 0 Then '関数コール時に取得ステップ値が指定されている場合
                lngStepSel = lngStep_Prev  '対象ステップを指定されたステップに変更
            End If

            ' Step 0 and the no-match case (-1) both use 0 as the base time.
            If lngStepSel > 0 Then '前ステップが存在する
                GetSelTime = g_GD(0).GDI(lngStepSel).sngTime '前ステップのセット
            Else ' 前ステップが存在しない（スタートを考慮する必要あり）
                GetSelTime = 0
            End If
        End If

        ' Snapping is done relative to the base step time, not on the absolute grid. With base
        ' 1000, grid 1800 and a click at 3000: 2000 + 900 = 2900, /1800 = 1.61, Int gives 1, so
        ' the result is 1800 + 1000 = 2800.
        sngTime = sngTime - GetSelTime

        '調整
        If g_GEI.GJTime.sng_Grid > 0 Then 'グリッド設定がある場合には補正する
            sngTime = Int((sngTime + g_GEI.GJTime.sng_Grid / 2) / g_GEI.GJTime.sng_Grid) * g_GEI.GJTime.sng_Grid
        End If

        '前ステップの秒数を加算する
        GetSelTime = sngTime + GetSelTime
    End Function

    '------------------------------------------------------------------------------------------------
    '＜機能＞　クリックした位置のデータを取得
    '------------------------------------------------------------------------------------------------
    Public Function GetSelData(ByVal intY As Integer, ByVal intK As Mdl_GraphEditTri.enmKind) As Single
        Dim sngData As Single, sngGridD As Single

        '初期設定
        GetSelData = 0

        '測定値に変換する
        Select Case intK
            ' Case Else handles humidity and any other kind value.
            Case 0  '温度
                ' The Y axis is inverted: gc_sngGA_Top gives sng_Max, and the bottom edge gives
                ' Max - Scr.
                sngData = g_GEI.GJTemp.sng_Max - (intY - gc_sngGA_Top) / gc_sngGA_Height * g_GEI.GJTemp.sng_Scr
                sngGridD = g_GEI.GJTemp.sng_Grid
            Case enmKind.kindPress  '圧力
                sngData = g_GEI.GJPress.sng_Max - (intY - gc_sngGA_Top) / gc_sngGA_Height * g_GEI.GJPress.sng_Scr
                sngGridD = g_GEI.GJPress.sng_Grid
            Case Else   '湿度
                sngData = g_GEI.GJHumi.sng_Max - (intY - gc_sngGA_Top) / gc_sngGA_Height * g_GEI.GJHumi.sng_Scr
                sngGridD = g_GEI.GJHumi.sng_Grid
        End Select

        '調整
        If sngGridD > 0 Then    'グリッド設定がある場合には補正する
            ' Int floors, so adding half a grid rounds to the nearest line, with halves going up.
            ' For example, 23 on a grid of 5: 25.5 / 5 = 5.1, Int gives 5, so the result is 25.
            sngData = Int((sngData + sngGridD / 2) / sngGridD) * sngGridD
        End If

        GetSelData = sngData
    End Function

    '*******************************  指定時間のX座標を返す *******************************
    Public Function GetGraphTime(ByVal sngTime As Single) As Long
        ' This is the inverse of GetSelTime's linear mapping without snapping. The result is
        ' rounded to a whole pixel by the conversion to Long.
        GetGraphTime = gc_sngGA_Left + (sngTime - g_GEI.GJTime.sng_Min) / g_GEI.GJTime.sng_Scr * gc_sngGA_Width
    End Function

    '*******************************  指定測定値のY座標を返す *******************************
    Public Function GetGraphData(ByVal sngData As Single, ByVal intK As Mdl_GraphEditTri.enmKind) As Integer
        'スケール設定
        Select Case intK
            Case 0
                ' Subtracting from the bottom edge maps sng_Min to Top + Height and sng_Max to
                ' Top, mirroring GetSelData.
                GetGraphData = gc_sngGA_Top + gc_sngGA_Height - ((sngData - g_GEI.GJTemp.sng_Min) / g_GEI.GJTemp.sng_Scr * gc_sngGA_Height)
            Case enmKind.kindPress  '圧力
                GetGraphData = gc_sngGA_Top + gc_sngGA_Height - ((sngData - g_GEI.GJPress.sng_Min) / g_GEI.GJPress.sng_Scr * gc_sngGA_Height)
            Case Else
                GetGraphData = gc_sngGA_Top + gc_sngGA_Height - ((sngData - g_GEI.GJHumi.sng_Min) / g_GEI.GJHumi.sng_Scr * gc_sngGA_Height)
        End Select
    End Function

End Module
End Namespace
