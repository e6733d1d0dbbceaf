' Resets the custom-program editor. It raises BleInit, reruns InitSet, and finds the last used row
' of g_PgmData2.str_Data. It clamps columns 9 and 10 of the used rows, then passes the table and
' that row count to each module's reset routine. It then blanks the controls of modules whose
' g_PrgInit flag is not 1, redraws the list and writes through cmd_GOK_Click before clearing
' BleInit.
Imports System.Resources

Namespace EditCustom
Partial Public Class FrmEditCustom
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' blnChangeType is only forwarded to InitSet.
    ''' </summary>
    Public Overloads Sub FrmInitResult _
        (ByVal sender As System.Object,
         ByVal e As System.EventArgs,
         Optional ByVal blnChangeType As Boolean = False)
        '初期化ボタン押下時処理

        Dim i As Long
        Dim j As Long
        ' Highest row (1 to 99) with any non-empty column 1 to 28. It stays 0 for an empty table,
        ' which skips the clamp loop.
        Dim m_lngBottom As Long = 0
        Dim blnPause As Boolean

        BleInit = True       '初期化処理中 ON
        Call InitSet(False, blnChangeType)
        ' True when strTS is neither empty nor the "OFF_F" resource text; it decides below whether
        ' txt_TSON is kept.
        blnPause = g_PrgInit.PrgInit.strTS <> "" AndAlso g_PrgInit.PrgInit.strTS <> rm.getString("OFF_F")
        ' Exit For leaves only the column loop, so the check on m_lngBottom is what stops the row
        ' scan; with data ending at row 12, m_lngBottom becomes 12.
        For i = 99 To 1 Step -1
            For j = 1 To 28
                If g_PgmData2.str_Data(i, j) <> "" Then
                    m_lngBottom = i
                    Exit For
                End If
            Next j
            If m_lngBottom > 0 Then
                Exit For
            End If
        Next i

        '増えたコメントをクリアから0に変更
        For i = 1 To m_lngBottom
            ' Column 9 is limited to 0..50 and column 10 to -50..0, rewritten with strTempFormat;
            ' for example, "62" becomes 50. CSng throws on non-numeric text.
            If g_PgmData2.str_Data(i, 9) <> "" Then
                If CSng(g_PgmData2.str_Data(i, 9)) < 0 Then
                    g_PgmData2.str_Data(i, 9) = CLng(0).ToString(g_PgmData2.HedDBInf.strTempFormat)
                ElseIf CSng(g_PgmData2.str_Data(i, 9)) > 50 Then
                    g_PgmData2.str_Data(i, 9) = CLng(50).ToString(g_PgmData2.HedDBInf.strTempFormat)
                End If
            End If
            If g_PgmData2.str_Data(i, 10) <> "" Then
                If CSng(g_PgmData2.str_Data(i, 10)) < -50 Then
                    g_PgmData2.str_Data(i, 10) = CLng(-50).ToString(g_PgmData2.HedDBInf.strTempFormat)
                ElseIf CSng(g_PgmData2.str_Data(i, 10)) > 0 Then
                    g_PgmData2.str_Data(i, 10) = CLng(0).ToString(g_PgmData2.HedDBInf.strTempFormat)
                End If
            End If
        Next

        '各モジュールに初期化処理部品追加


        Call humiInitResult(g_PgmData2, m_lngBottom)               '湿度
        Call sampleInitResult(g_PgmData2, m_lngBottom)             'サンプル
        Call windInitResult(g_PgmData2, m_lngBottom)               '風速
        Call refInitResult(g_PgmData2, m_lngBottom)                '比較値
        Call heaterInitResult(g_PgmData2, m_lngBottom)             'ヒーター
        Call dehuInitResult(g_PgmData2, m_lngBottom)               '強制除湿
        Call subhuInitResult(g_PgmData2, m_lngBottom)              '調湿加湿
        Call autodrainInitResult(g_PgmData2, m_lngBottom)          '自動排水
        Call pressInitResult(g_PgmData2, m_lngBottom)              '与圧検出
        Call walltempInitResult(g_PgmData2, m_lngBottom)           '壁面加熱
        Call timesignalInitResult(g_PgmData2, m_lngBottom)         'タイムシグナル

        ' Rows 0 to 6 of each control array.
        For i = 0 To 6
            If g_PrgInit.PrgInit.lngHumi <> 1 Then                '湿度
                txt_Humi(i).Text = ""
                cmb_Humi(i).SelectedIndex = -1
            End If

            If g_PrgInit.PrgInit.lngSample <> 1 Then              'サンプルDa/Ds
                cmb_Sample(i).SelectedIndex = -1
                txt_DevMax(i).Text = ""
                txt_DevMin(i).Text = ""
            End If

            If g_PrgInit.PrgInit.lngWind <> 1 Then                '風速
                cmb_Wind(i).SelectedIndex = -1
            End If

            If g_PrgInit.PrgInit.lngRef <> 1 Then                 '比較値
                txt_Ref(i).Text = ""
            End If

            If blnPause = False Then                              '生命３消費対応（PAUSE）
                txt_TSON(i).Text = ""
            End If
        Next i

        ListMove(VSB_List.Value)                    '再表示

        ' Reuses sender and e, so the write happens while BleInit is still True.
        Call cmd_GOK_Click(sender, e)               'テキストデータ書き込み

        BleInit = False       '初期化処理中 OFF
    End Sub


End Class
End Namespace
