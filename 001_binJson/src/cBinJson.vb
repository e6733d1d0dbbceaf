''' <summary>
''' Holds the program's configuration record. PRG_Init turns an array of setting strings, read by
''' position, into typed fields for temperature, humidity, warning, display, grid, cursor-position,
''' directory and language settings. Any entry that is missing or not numeric gets a fixed default.
''' PRG_ItemList keeps a private list of such records, and cBinJson declares no members.
''' </summary>
Public Class cBinJson

End Class
Public Class PRG_ItemList
    Private Customers As New List(Of PRG_Init)
End Class

Public Class PRG_Init
    '設定ファイルから読み込んだ変数

    Public lngTempMin As Single
    Public lngTempMax As Single
    Public lngHumiMin As Long
    Public lngHumiMax As Long
    Public lngHumi As Long
    Public lngRef As Long
    Public lngSample As Long
    Public sngWarnTempMin As Single
    Public sngWarnTempMax As Single
    Public lngWarnHumiMin As Long
    Public lngWarnHumiMax As Long
    Public lngWind As Long
    Public lngPrgDataType As Long
    Public strTS As String
    Public lngDspTempMin As Long
    Public lngDspTempMax As Long
    Public lngDspHumiMin As Long
    Public lngDspHumiMax As Long
    Public lngGridTemp As Long
    Public lngGridHumi As Long
    Public intGridTime As Integer
    Public lngCurInfPos_X As Long
    Public lngCurInfPos_Y As Long
    Public strFileDialogDir As String
    Public lngLang As Long

    Public Sub New(ByVal strTemp() As String)
        '配列の数を調べて指定数に満たない場合拡張する

        If (strTemp.Length < 25) Then
            ReDim Preserve strTemp(24)
        End If


        If (IsNumeric(strTemp(0))) Then
            lngTempMin = strTemp(0)
        Else
            lngTempMin = -100
        End If

        If (IsNumeric(strTemp(1))) Then
            lngTempMax = strTemp(1)
        Else
            lngTempMax = 800
        End If

        If (IsNumeric(strTemp(2))) Then
            ' CInt rounds half to even, so "2.5" gives 2 and "3.5" gives 4. Text outside the
            ' Integer range passes IsNumeric but throws OverflowException, even though the field
            ' is Long.
            lngHumiMin = CInt(strTemp(2))
        Else
            lngHumiMin = 0
        End If

        If (IsNumeric(strTemp(3))) Then
            lngHumiMax = CInt(strTemp(3))
        Else
            lngHumiMax = 100
        End If

        If (IsNumeric(strTemp(4))) Then
            lngHumi = CInt(strTemp(4))
        Else
            lngHumi = 1
        End If


        If (IsNumeric(strTemp(5))) Then
            lngRef = CInt(strTemp(5))
        Else
            lngRef = 1
        End If


        ' Index 6 feeds two fields: strTS keeps the raw text even when it is empty or not numeric,
        ' while lngSample takes its numeric value or 1.
        strTS = strTemp(6)
        If (IsNumeric(strTemp(6))) Then
            lngSample = CInt(strTemp(6))
        Else
            lngSample = 1
        End If

        If (IsNumeric(strTemp(7))) Then
            sngWarnTempMin = strTemp(7)
        Else
            sngWarnTempMin = -110
        End If

        If (IsNumeric(strTemp(8))) Then
            sngWarnTempMax = strTemp(8)
        Else
            sngWarnTempMax = 810
        End If

        If (IsNumeric(strTemp(9))) Then
            ' Going through Single means "45.6" converts to 45.6 first and then rounds to 46.
            lngWarnHumiMin = CLng(CSng(strTemp(9)))
        Else
            lngWarnHumiMin = 0
        End If

        If (IsNumeric(strTemp(10))) Then
            lngWarnHumiMax = CLng(CSng(strTemp(10)))
        Else
            lngWarnHumiMax = 100
        End If

        If (IsNumeric(strTemp(11))) Then
            lngWind = CInt(strTemp(11))
        Else
            lngWind = 1
        End If

        If (IsNumeric(strTemp(12))) Then
            lngPrgDataType = CInt(strTemp(12))
        Else
            lngPrgDataType = 0
        End If

        ' The display range falls back to the limits parsed above, so when indexes 0 and 13 are
        ' both blank, lngTempMin and lngDspTempMin both end up as -100. These blocks must
        ' therefore stay after those assignments.
        If (IsNumeric(strTemp(13))) Then
            lngDspTempMin = CInt(strTemp(13))
        Else
            lngDspTempMin = lngTempMin
        End If

        If (IsNumeric(strTemp(14))) Then
            lngDspTempMax = CInt(strTemp(14))
        Else
            lngDspTempMax = lngTempMax
        End If

        If (IsNumeric(strTemp(15))) Then
            lngDspHumiMin = CInt(strTemp(15))
        Else
            lngDspHumiMin = lngHumiMin
        End If

        If (IsNumeric(strTemp(16))) Then
            lngDspHumiMax = CInt(strTemp(16))
        Else
            lngDspHumiMax = lngHumiMax
        End If

        If (IsNumeric(strTemp(17))) Then
            lngGridTemp = CInt(strTemp(17))
        Else
            lngGridTemp = 5
        End If

        If (IsNumeric(strTemp(18))) Then
            lngGridHumi = CInt(strTemp(18))
        Else
            lngGridHumi = 5
        End If

        If (IsNumeric(strTemp(19))) Then
            intGridTime = strTemp(19)
        Else
            intGridTime = 3
        End If

        If (IsNumeric(strTemp(20))) Then
            lngCurInfPos_X = CInt(strTemp(20))
        Else
            lngCurInfPos_X = 12
        End If

        If (IsNumeric(strTemp(21))) Then
            lngCurInfPos_Y = CInt(strTemp(21))
        Else
            lngCurInfPos_Y = 0
        End If

        ' The directory is stored exactly as given, and it is Nothing when the input array had
        ' fewer than 23 entries.
        strFileDialogDir = strTemp(22)

        If (IsNumeric(strTemp(23))) Then
            lngLang = CInt(strTemp(23))
        Else
            lngLang = 0
        End If

    End Sub

End Class
