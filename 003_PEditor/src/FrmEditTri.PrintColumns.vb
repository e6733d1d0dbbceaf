' Works out where each column of a printed step table starts, sizing every column to fit its
' widest expected text in the given font. For each parameter, MakeVerticalSkip asks
' CompDrawStrWidth to choose between the column heading and sample values that are likely to be
' the widest, and stores the chosen text. It then walks ColParamOrder, adding each chosen text's
' measured width plus a fixed gap to get the next column's X position. The results go back into
' the caller's array. Both methods measure through the page's Graphics, so they must run inside a
' PrintPage handler and use the font that will draw the table.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic


Namespace EditTri
Partial Public Class FrmEditTri
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Val receives ColParamOrder.Length + 1 offsets, so the caller must size it that large. Val(0)
    ''' is WritePos, and each later entry is where the next column starts. Each ColParamOrder entry
    ''' must be an index from 0 to 29 into the content slots below.
    ''' </summary>
    Private Sub MakeVerticalSkip(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal WritePos As Integer, ByRef Val() As Integer,
                                 ByVal objFont As System.Drawing.Font, ByVal VarticalSkip As Integer, ByVal ColParamOrder() As Integer)
        ' Slots are keyed by parameter, not by print position; ColParamOrder maps the printed
        ' column sequence onto them.
        Dim PrintContent(29) As String

        ' Builds all sixteen step numbers separated by commas, used as the width sample for the
        ' TSON and TSOFF columns.
        Dim strStepNumber As String = ""
        For i As Integer = 1 To 16
            strStepNumber &= CStr(i)
            ' A comma goes only between numbers, so the string ends in "16" with no trailing
            ' separator.
            If (i < 16) Then
                strStepNumber &= ","
            End If
        Next

        '段数
        PrintContent(0) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("STEP_N")), CStr(99))

        '温度
        PrintContent(1) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("TEMP")), Format(800, g_PgmData3.HedDBInf.strTempFormat),
                                            Format(-100, g_PgmData3.HedDBInf.strTempFormat))
        '湿度
        PrintContent(2) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("HUMI")), Format(100L, g_PgmData3.HedDBInf.strHumiFormat),
                                            Format(0L, g_PgmData3.HedDBInf.strHumiFormat))
        '時間
        PrintContent(7) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("TIME")),
                                    CStr(FrmPgmGraphDataTri.NUD_Hour.Maximum) & ":" &
                                    CStr(FrmPgmGraphDataTri.NUD_Minute.Maximum) & ":" &
                                    CStr(FrmPgmGraphDataTri.NUD_Sec.Maximum))

        '温度 ON OFF
        PrintContent(11) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("TEMP")), CStr(rm.GetString("ON_F")), CStr(rm.GetString("OFF_F")))
        '湿度 ON OFF
        PrintContent(13) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("HUMI")), CStr(rm.GetString("ON_F")), CStr(rm.GetString("OFF_F")))
        '参照段
        PrintContent(22) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("REF")),
                                    CStr(rm.getString("OFF_F") & "," & rm.getString("OFF_F") & "," & rm.getString("OFF_F") & "," & rm.getString("OFF_F")))
        '浸水
        PrintContent(19) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("SOAK")), CStr(rm.GetString("ON_F")), CStr(rm.GetString("OFF_F")))
        '試料
        PrintContent(8) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("SAMPLE")), CStr(rm.GetString("ON_F")), CStr(rm.GetString("OFF_F")))
        '設定値上限
        PrintContent(9) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("DEVMAX")), Format(50L, g_PgmData3.HedDBInf.strTempFormat),
                                            Format(0L, g_PgmData3.HedDBInf.strTempFormat)) 'ΔT10℃の時には逆転
        '設定値下限
        PrintContent(10) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("DEVMIN")), Format(0L, g_PgmData3.HedDBInf.strTempFormat),
                                            Format(-50L, g_PgmData3.HedDBInf.strTempFormat)) 'ΔT10℃の時には逆転

        '昇降温速度
        PrintContent(12) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("CHANGE_RATE")), Format(0.1, "0.0"), Format(30.0, "0.0"))

        '一時停止
        PrintContent(20) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("PAUSE")), CStr(rm.GetString("ON_F")), CStr(rm.GetString("OFF_F")))
        '送風機
        PrintContent(21) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("WIND")), 10L.ToString())
        '加熱器
        PrintContent(23) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("HEATER")), 10L.ToString())
        '除湿器
        PrintContent(24) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("DEHU")), CStr(rm.getString("AUTO_F")))
        '加湿器
        PrintContent(25) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("SUBHU")), CStr(rm.getString("AUTO_F")))
        '自動排水
        PrintContent(26) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("AUTODRAIN")), CStr(rm.GetString("ON_F")), CStr(rm.GetString("OFF_F")))


        '温度状態制御
        PrintContent(27) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("TSON")), CStr(strStepNumber))

        '"電源ＯＦＦ時温度状態制御"
        PrintContent(28) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("TSOFF")), CStr(strStepNumber))

        '"PID制御範囲"""
        PrintContent(3) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("PRESS")), Format(Module1.GetPressMax(), g_PgmData3.HedDBInf.strPressFormat), Format(0L, g_PgmData3.HedDBInf.strPressFormat))


        '圧力制御範囲
        PrintContent(5) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("PRESSCTRL")), CStr(rm.GetString("USUALCTRL")), CStr(rm.GetString("AIREXPOSURE")), CStr(rm.GetString("VACUUMING")), CStr(rm.GetString("INERT")))
        'CDA/窒素
        PrintContent(6) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("VENT")), CStr(rm.GetString("ON_F")), CStr(rm.GetString("OFF_F")))


        '大気開放
        PrintContent(14) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("PRESS")), CStr(rm.GetString("ON_F")), CStr(rm.GetString("OFF_F")))
        ''チェンバー内圧力 減圧サイクル
        PrintContent(16) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("INERTCNT")), Format(99L, "#"), Format(1L, "#"))
        ''チェンバー内圧力 上限 PID？
        PrintContent(17) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("INERTMAX")), Format(Module1.GetPressMax(), g_PgmData3.HedDBInf.strPressFormat), Format(0L, g_PgmData3.HedDBInf.strPressFormat))

        ''チェンバー内圧力 下限 PID？
        PrintContent(18) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("INERTMIN")), Format(Module1.GetPressMax(), g_PgmData3.HedDBInf.strPressFormat), Format(0L, g_PgmData3.HedDBInf.strPressFormat))


        '設定内容作り込み
        Val(0) = WritePos
        ' Running sum: with WritePos 50, gap 10 and chosen widths of 40 and 60, Val becomes 50,
        ' 100, 170.
        For i = 0 To ColParamOrder.Length - 1
            ' Width is measured with c_MaxPixel as the layout width, so text longer than that
            ' limit wraps and its reported width stays within the limit.
            Dim Size As SizeF = e.Graphics.MeasureString(PrintContent(ColParamOrder(i)), objFont, c_MaxPixel) '印字出来るか確認
            ' CInt rounds the fractional total to the nearest integer, with ties going to even.
            ' Because each step builds on the previous rounded offset, the positions can drift
            ' from the exact sum by a fraction of a pixel per column.
            Val(i + 1) = CInt(Val(i) + Size.Width + VarticalSkip)
        Next


    End Sub

    ''' <summary>
    ''' 印字要素幅の内、最大サイズの要素を戻す
    ''' </summary>
    ''' <param name="objFont">印字するために必要なフォント</param>
    ''' <param name="StrA">0番目に入れる文字列</param>
    ''' <param name="StrArr">可変個数</param>
    ''' <returns>要素単位戻り値</returns>
    ''' <remarks>
    ''' 要素戻り値使用箇所
    ''' ①PrintStepLayoutWidth
    '''</remarks>
    Private Function CompDrawStrWidth(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal objFont As System.Drawing.Font, ByVal StrA As String, ByVal ParamArray StrArr() As String) As String

        ' StrA, the column heading, is always a candidate; StrArr holds the sample values to
        ' compare against it.
        Dim MaxLen As Integer = StrArr.Length
        Dim StrRet As String = StrA
        Dim Size As SizeF = e.Graphics.MeasureString(StrA, objFont, c_MaxPixel) '印字出来るか確認
        ' Widths are compared as rounded integers, so texts that differ by less than a pixel can
        ' compare equal.
        Dim MaxSize As Integer = CInt(Size.Width)

        ' With no sample values, the heading is returned without measuring anything further.
        If (MaxLen < 1) Then
            Return (StrA)
        End If

        For i As Integer = 0 To MaxLen - 1 '比べる
            Size = e.Graphics.MeasureString(StrArr(i), objFont, c_MaxPixel) '印字出来るか確認
            Dim CurSize As Integer = CInt(Size.Width)
            ' Strict less-than keeps the earlier text on a tie, so the heading wins over an
            ' equally wide value. For example, a 40 px heading with values of 35 px and 45 px
            ' returns the 45 px value.
            If (MaxSize < CurSize) Then
                StrRet = StrArr(i)
                MaxSize = CurSize
            End If
        Next

        ' The text itself is returned, not its width, so the caller measures it again with the
        ' same font when it lays out the columns.
        Return (StrRet)

    End Function
End Class
End Namespace
