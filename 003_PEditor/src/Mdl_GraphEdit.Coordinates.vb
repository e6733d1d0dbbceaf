' Converts between graph-area pixels and time or temperature, pressure and humidity values, using
' the shared g_GEI scales and the gc_sngGA_* bounds. GetSelTime and GetSelData turn a position
' into a grid-snapped value, while GetGraphTime and GetGraphData map values back to pixels without
' snapping.
Option Strict Off
Option Explicit On

Partial Module Mdl_GraphEdit

    ''' <summary>
    ''' グラフ時間取得
    ''' </summary>
    ''' <param name="intX">グラフ座標</param>
    ''' <returns>時間</returns>
    Public Function GetSelTime(intX As Long, Optional ByVal lngStep_Prev As Long = -1) As Single
        Dim sngTime As Single
        ' Grid origin for the time snap; it stays zero unless a point above index 0 is chosen.
        Dim sngTime_Min As Single = 0.0#
        Dim lngSet As Long

        '時間取得
        sngTime = g_GEI.GJTime.sng_Min + (intX - gc_sngGA_Left) / gc_sngGA_Width * g_GEI.GJTime.sng_Scr

        If g_GD(0).intCnt > 0 Then
            'データ検索
            lngSet = g_GD(0).intCnt
            ' Scans back from intCnt for the last point whose time is not later than the computed
            ' time; if no point qualifies, lngSet ends at -1.
            Do While lngSet >= 0
                If sngTime >= g_GD(0).GDI(lngSet).sngTime Then Exit Do
                lngSet -= 1
            Loop
            '前回読込値
            If lngStep_Prev >= 0 Then lngSet = lngStep_Prev
            ' A given lngStep_Prev overrides the search result before the origin is taken.
            If lngSet > 0 Then
                sngTime_Min = g_GD(0).GDI(lngSet).sngTime
            End If
        End If

        ' Snaps relative to the origin: with grid 5, origin 12 and time 19.4, the offset 7.4 gives
        ' Int(9.9/5)*5 = 5, which becomes 17 once the origin is added back.
        sngTime -= sngTime_Min
        '補正調整
        If g_GEI.GJTime.sng_Grid > 0 Then
            '四捨五入
            sngTime = Int((sngTime + g_GEI.GJTime.sng_Grid / 2) / g_GEI.GJTime.sng_Grid) * g_GEI.GJTime.sng_Grid
        End If
        sngTime += sngTime_Min
        '情報返し
        Return sngTime
    End Function

    ''' <summary>
    ''' 目盛・グラフデータ取得
    ''' </summary>
    ''' <param name="intY">グラフ座標</param>
    ''' <param name="intK">温湿圧区分</param>
    ''' <returns>データ</returns>
    Public Function GetSelData(intY As Integer, intK As enmKind) As Single
        ' Snapped to multiples of the grid counted from zero, so grid 0.5 turns 23.3 into
        ' Int(47.1)*0.5 = 23.5.
        Dim sngData As Single
        Dim sngGrid As Single

        'データ取得
        Select Case intK
            ' Pixel Y grows downward, so the top edge of the area yields sng_Max.
            Case enmKind.kindTemp
                sngData = g_GEI.GJTemp.sng_Max - (intY - gc_sngGA_Top) / gc_sngGA_Height * g_GEI.GJTemp.sng_Scr
                sngGrid = g_GEI.GJTemp.sng_Grid
            Case enmKind.kindPress
                sngData = g_GEI.GJPress.sng_Max - (intY - gc_sngGA_Top) / gc_sngGA_Height * g_GEI.GJPress.sng_Scr
                sngGrid = g_GEI.GJPress.sng_Grid
            ' Any kind other than temperature and pressure uses the humidity scale.
            Case Else
                sngData = g_GEI.GJHumi.sng_Max - (intY - gc_sngGA_Top) / gc_sngGA_Height * g_GEI.GJHumi.sng_Scr
                sngGrid = g_GEI.GJHumi.sng_Grid
        End Select
        '補正調整
        If sngGrid > 0 Then
            '四捨五入
            sngData = Int((sngData + sngGrid / 2) / sngGrid) * sngGrid
        End If
        '情報返し
        Return sngData
    End Function

    ''' <summary>
    ''' グラフ位置取得（時間）
    ''' </summary>
    ''' <param name="sngTime">時間</param>
    ''' <returns>グラフ座標</returns>
    Public Function GetGraphTime(sngTime As Single) As Long
        ' Unsnapped inverse of the time formula; storing the result into the Long rounds it to a
        ' whole pixel.
        Dim lngGraphX As Long

        'Pixel取得
        lngGraphX = gc_sngGA_Left + (sngTime - g_GEI.GJTime.sng_Min) / g_GEI.GJTime.sng_Scr * gc_sngGA_Width
        '情報返し
        Return (lngGraphX)
    End Function

    ''' <summary>
    ''' 目盛・グラフ位置取得（データ）
    ''' </summary>
    ''' <param name="sngData">データ（部分的に実数）</param>
    ''' <param name="intK">温湿圧区分</param>
    ''' <returns>グラフ座標</returns>
    Public Function GetGraphData(sngData As Single, intK As enmKind) As Integer
        Dim intGraphY As Integer

        'Pixel取得
        Select Case intK
            ' sng_Min maps to the bottom edge and larger values move up; the Integer assignment
            ' rounds the result.
            Case enmKind.kindTemp
                intGraphY = gc_sngGA_Top + gc_sngGA_Height - (sngData - g_GEI.GJTemp.sng_Min) / g_GEI.GJTemp.sng_Scr * gc_sngGA_Height
            Case enmKind.kindPress
                intGraphY = gc_sngGA_Top + gc_sngGA_Height - (sngData - g_GEI.GJPress.sng_Min) / g_GEI.GJPress.sng_Scr * gc_sngGA_Height
            Case Else
                intGraphY = gc_sngGA_Top + gc_sngGA_Height - (sngData - g_GEI.GJHumi.sng_Min) / g_GEI.GJHumi.sng_Scr * gc_sngGA_Height
        End Select
        '情報返し
        Return (intGraphY)
    End Function


End Module
