''' <summary>
''' Reads the language setting from entry 24 of an array of startup values, falling back to
''' gc_lngLang_Def when that entry is not numeric.
''' </summary>
Public Class PRG_Init
    '起動時の初期情報
    Public lngLang As Long              '言語


    ' プログラム初期情報
    Public Sub New(ByVal strTemp() As String)

        ' プログラム初期情報数の再設定
        If strTemp.Length < 26 Then
            ' Pads a short array to 26 entries so that index 24 exists. The added entries are
            ' Nothing, which IsNumeric rejects, so a 10-entry array yields the default language.
            ReDim Preserve strTemp(25)
        End If

        '起動時情報データ

        If IsNumeric(strTemp(24)) = True Then
            '言語
            lngLang = CInt(strTemp(24))
        Else
            '言語
            lngLang = gc_lngLang_Def
        End If
    End Sub
End Class
