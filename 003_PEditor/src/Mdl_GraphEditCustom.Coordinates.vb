' Converts between on-screen graph positions and data values for the edit graph, using the axis
' settings held in g_GEI and the fixed graph-area constants gc_sngGA_*. GetSelData turns a Y pixel
' into a value on the chosen axis and snaps it to that axis's grid. GetGraphData maps a value back
' to a Y pixel, and GetGraphTime maps a time in seconds to an X pixel.
Option Strict Off
Option Explicit On

Namespace EditCustom
Partial Module Mdl_GraphEditCustom
#Region "グラフからTEXTデータへの変換 用構造体/定数"

#End Region

#Region "グラフからTEXTデータへの変換 定数/API/変数"

#End Region

    '==============================================================================
    '　機能： データ位置（Y）を入れ位置を返す（数字により小数点の位置を返す）
    '
    '　返値： 取得位置
    '
    '　機能説明：
    '   　　（データ位置（Y）は指定された単位（enmKind）で行う。
    '
    '　備考：
    '==============================================================================
    Public Function GetSelData(ByVal intY As Integer, ByVal intK As enmKind) As Single

        Dim sng As Single
        Dim sngGrid As Single

        'データ取得
        With g_GEI
            ' Wall temperature shares the temperature axis, and any kind not matched here falls
            ' through to the humidity axis.
            If intK = enmKind.kindTemp Then
                ' Y grows downward, so the top edge reads sng_Max; with Max 100, Scr 50, Top 10,
                ' Height 200 and intY 110, the result is 100 - 100/200*50 = 75.
                sng = .GJTemp.sng_Max - (intY - gc_sngGA_Top) / gc_sngGA_Height * .GJTemp.sng_Scr

                sngGrid = .GJTemp.sng_Grid
            ElseIf intK = enmKind.kindPress Then
                sng = .GJPress.sng_Max - (intY - gc_sngGA_Top) / gc_sngGA_Height * .GJPress.sng_Scr
                sngGrid = .GJPress.sng_Grid
            ElseIf intK = enmKind.kindWallTemp Then
                sng = .GJTemp.sng_Max - (intY - gc_sngGA_Top) / gc_sngGA_Height * .GJTemp.sng_Scr
                sngGrid = .GJTemp.sng_Grid
            Else
                sng = .GJHumi.sng_Max - (intY - gc_sngGA_Top) / gc_sngGA_Height * .GJHumi.sng_Scr
                sngGrid = .GJHumi.sng_Grid
            End If
        End With

        'データ整理
        If sngGrid > 0 Then
            ' Rounds to the nearest grid step, with halves going up: for 75 with grid 2,
            ' Int(76/2)*2 gives 76; a grid of zero or less keeps the raw value.
            sng = Int((sng + sngGrid / 2) / sngGrid) * sngGrid
        End If

        GetSelData = sng

    End Function

    '==============================================================================
    '　機能： データ位置（X）を入れ位置を返す（数字により小数点の位置を返す）
    '
    '　返値： データ位置（X）
    '
    '　機能説明：
    '   　　（データ位置（X）は時刻を秒数に変換した値を元に変換される）
    '
    '　備考：
    '==============================================================================
    Public Function GetGraphTime(ByVal sngTime As Single) As Long

        ' With Option Strict Off, the Single result is converted to Long by rounding to nearest,
        ' with ties to even, rather than by truncation.
        GetGraphTime = gc_sngGA_Left + (sngTime - g_GEI.GJTime.sng_Min) / g_GEI.GJTime.sng_Scr * gc_sngGA_Width

    End Function
    '==============================================================================
    '　機能： データ位置（Y）を入れ位置を返す（数字により小数点の位置を返す）
    '
    '　返値： データ位置（Y）
    '
    '　機能説明：
    '   　　（データ位置（Y）は指定された単位（enmKind）で行う。
    '
    '　備考：
    '==============================================================================
    Public Function GetGraphData(ByVal sngData As Single, ByVal intK As enmKind) As Integer

        'データ取得
        With g_GEI
            If intK = enmKind.kindTemp Then
                ' This is the reverse of the screen-to-value mapping, measured up from the bottom
                ' edge at sng_Min; an unmatched kind leaves the return value at 0.
                GetGraphData = gc_sngGA_Top + gc_sngGA_Height - (sngData - .GJTemp.sng_Min) / .GJTemp.sng_Scr * gc_sngGA_Height
            ElseIf intK = enmKind.kindPress Then
                GetGraphData = gc_sngGA_Top + gc_sngGA_Height - (sngData - .GJPress.sng_Min) / .GJPress.sng_Scr * gc_sngGA_Height
            ElseIf intK = enmKind.kindWallTemp Then
                GetGraphData = gc_sngGA_Top + gc_sngGA_Height - (sngData - .GJTemp.sng_Min) / .GJTemp.sng_Scr * gc_sngGA_Height
            ElseIf intK = enmKind.kindHumi Then
                GetGraphData = gc_sngGA_Top + gc_sngGA_Height - (sngData - .GJHumi.sng_Min) / .GJHumi.sng_Scr * gc_sngGA_Height
            End If
        End With

    End Function

End Module
End Namespace
