' Holds one set of settings (measurement ranges, alarm limits, equipment values, chart display
' ranges and grid steps, cursor position, language and dialog folder) built from a positional
' string array. The constructor reads indexes 0 to 39, each into a fixed field, and uses a default
' whenever an entry is not numeric. Some defaults copy fields read earlier, so the order of the
' assignments matters. Clone returns a field-by-field copy of the whole set.
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic
Public Class PRG_Init
    ''' <summary>
    ''' These range fields are Single despite the prefix; the constructor fills them from indexes 0
    ''' to 3 and falls back to the value noted beside each.
    ''' </summary>
    Public lngTempMin As Single ''-100
    Public lngTempMax As Single ''800
    Public lngHumiMin As Single ''0
    Public lngHumiMax As Single ''100
    Public lngHumi As Long
    Public lngRef As Long
    Public lngRefCnt As Long
    Public lngSample As Long
    '''警報項目
    Public sngWarnTempMin As Single ''-110
    Public sngWarnTempMax As Single ''810
    Public lngWarnHumiMin As Single ''0
    Public lngWarnHumiMax As Single ''100
    Public lngWind As Long
    Public lngHeater As Long
    Public lngDehu As Long
    Public lngSubHu As Long
    Public lngAutoDrain As Long
    Public lngCngRate As Single
    Public lngWallTemp As Long
    Public lngProdTempMon As Long
    Public lngAtReturn As Long
    Public lngHumiPressCtrl As Long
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
    Public strFileDialogDir As String '初期表示ディレクトリ
    Public lngLang As Long '0=Jp,1=En
    Public lngPressMin As Single
    Public lngPressMax As Single
    Public lngWarnPressMin As Single
    Public lngWarnPressMax As Single
    Public lngWallTempMin As Single
    Public lngWallTempMax As Single
    Public lngWarnWallTempMin As Single
    Public lngWarnWallTempMax As Single
    Public lngPress As Long
    Public lngDspPressMin As Single
    Public lngDspPressMax As Single
    Public intGridPress As Integer
    Public lngDspWallTempMin As Long
    Public lngDspWallTempMax As Long
    Public intGridWallTemp As Integer
    Public lngCompact As Long
    Public lngType As Long
    ''' <summary>
    ''' MemberwiseClone copies every field, and all fields are numbers or strings, so assigning
    ''' fields on the copy leaves this instance unchanged.
    ''' </summary>
    Public Function Clone() As PRG_Init
        Clone = MemberwiseClone()
    End Function
    ''' <summary>
    ''' Index positions are fixed: 0-6 ranges and counts, 7 strTS, 8-18 sample, alarm limits and
    ''' equipment values, 19-27 display, grid and cursor values, 28 dialog folder, 29-38 language
    ''' and pressure fields, 39 lngCngRate.
    ''' </summary>
    Public Sub New(ByVal strTemp() As String)
        ' Shorter arrays, empty ones included, are padded to 40 entries. The added entries are
        ' Nothing, which IsNumeric rejects, so each missing field gets its default. Because the
        ' parameter is ByVal, the caller's array keeps its size.
        If strTemp.Length < 40 Then
            ReDim Preserve strTemp(39)
        End If
        If IsNumeric(strTemp(0)) Then lngTempMin = CSng(strTemp(0)) Else lngTempMin = -100
        If IsNumeric(strTemp(1)) Then lngTempMax = CSng(strTemp(1)) Else lngTempMax = 800
        If IsNumeric(strTemp(2)) Then lngHumiMin = CSng(strTemp(2)) Else lngHumiMin = 0
        If IsNumeric(strTemp(3)) Then lngHumiMax = CSng(strTemp(3)) Else lngHumiMax = 100
        ' CInt rounds ties to even, so "2.5" gives 2 and "3.5" gives 4. Text outside the Integer
        ' range throws OverflowException, even though the field is Long.
        If IsNumeric(strTemp(4)) Then lngHumi = CInt(strTemp(4)) Else lngHumi = 1
        If IsNumeric(strTemp(5)) Then lngRef = CInt(strTemp(5)) Else lngRef = 1
        If IsNumeric(strTemp(6)) Then lngRefCnt = CInt(strTemp(6)) Else lngRefCnt = 4
        ' This is copied without a numeric check, so for a padded array it is Nothing.
        strTS = strTemp(7)
        If IsNumeric(strTemp(8)) Then lngSample = CInt(strTemp(8)) Else lngSample = 1
        If IsNumeric(strTemp(9)) Then sngWarnTempMin = CSng(strTemp(9)) Else sngWarnTempMin = -110
        If IsNumeric(strTemp(10)) Then sngWarnTempMax = CSng(strTemp(10)) Else sngWarnTempMax = 810
        If IsNumeric(strTemp(11)) Then lngWarnHumiMin = CSng(strTemp(11)) Else lngWarnHumiMin = 0
        If IsNumeric(strTemp(12)) Then lngWarnHumiMax = CSng(strTemp(12)) Else lngWarnHumiMax = 100
        If IsNumeric(strTemp(13)) Then lngWind = CInt(strTemp(13)) Else lngWind = 1
        If IsNumeric(strTemp(14)) Then lngHeater = CInt(strTemp(14)) Else lngHeater = 1
        If IsNumeric(strTemp(15)) Then lngDehu = CInt(strTemp(15)) Else lngDehu = 1
        If IsNumeric(strTemp(16)) Then lngSubHu = CInt(strTemp(16)) Else lngSubHu = 1
        If IsNumeric(strTemp(17)) Then lngAutoDrain = CInt(strTemp(17)) Else lngAutoDrain = 1
        If IsNumeric(strTemp(18)) Then lngPrgDataType = CInt(strTemp(18)) Else lngPrgDataType = 0
        ' The display range defaults to the measurement range read above, rounded by CLng: a
        ' lngTempMin of -100.4 gives -100.
        If IsNumeric(strTemp(19)) Then lngDspTempMin = CInt(strTemp(19)) Else lngDspTempMin = CLng(lngTempMin)
        If IsNumeric(strTemp(20)) Then lngDspTempMax = CInt(strTemp(20)) Else lngDspTempMax = CLng(lngTempMax)
        If IsNumeric(strTemp(21)) Then lngDspHumiMin = CInt(strTemp(21)) Else lngDspHumiMin = CLng(lngHumiMin)
        If IsNumeric(strTemp(22)) Then lngDspHumiMax = CInt(strTemp(22)) Else lngDspHumiMax = CLng(lngHumiMax)
        If IsNumeric(strTemp(23)) Then lngGridTemp = CInt(strTemp(23)) Else lngGridTemp = 5
        If IsNumeric(strTemp(24)) Then lngGridHumi = CInt(strTemp(24)) Else lngGridHumi = 5
        If IsNumeric(strTemp(25)) Then intGridTime = CInt(strTemp(25)) Else intGridTime = 3
        If IsNumeric(strTemp(26)) Then lngCurInfPos_X = CInt(strTemp(26)) Else lngCurInfPos_X = 12
        If IsNumeric(strTemp(27)) Then lngCurInfPos_Y = CInt(strTemp(27)) Else lngCurInfPos_Y = 0
        strFileDialogDir = strTemp(28)
        If IsNumeric(strTemp(29)) Then lngLang = CInt(strTemp(29)) Else lngLang = 0
        If IsNumeric(strTemp(30)) Then lngPressMin = CSng(strTemp(30)) Else lngPressMin = 0
        ' Both pressure maximums fall back to GetPressMax(), which is called separately for each
        ' one.
        If IsNumeric(strTemp(31)) Then lngPressMax = CSng(strTemp(31)) Else lngPressMax = GetPressMax()
        If IsNumeric(strTemp(32)) Then lngWarnPressMin = CSng(strTemp(32)) Else lngWarnPressMin = 0
        If IsNumeric(strTemp(33)) Then lngWarnPressMax = CSng(strTemp(33)) Else lngWarnPressMax = GetPressMax()
        If IsNumeric(strTemp(34)) Then lngPress = CInt(strTemp(34)) Else lngPress = 0
        ' Falls back to lngPressMin, set above. A read value is kept as Single, fraction included.
        If IsNumeric(strTemp(35)) Then lngDspPressMin = CSng(strTemp(35)) Else lngDspPressMin = lngPressMin
        If IsNumeric(strTemp(36)) Then lngDspPressMax = CSng(strTemp(36)) Else lngDspPressMax = lngPressMax
        If IsNumeric(strTemp(37)) Then intGridPress = CInt(strTemp(37)) Else intGridPress = 3
        If IsNumeric(strTemp(38)) Then lngCompact = CInt(strTemp(38)) Else lngCompact = 0
        If IsNumeric(strTemp(39)) Then lngCngRate = CSng(strTemp(39)) Else lngCngRate = 1
        ' This is set to 6 for every instance, whatever the input array holds.
        lngType = 6
    End Sub
End Class
