' Prints a program's run conditions onto a print page, converts step run times into a time scale
' for the graph editor, and opens the initial-settings dialog to route the user to an editor.
' WritePgmInfoLast draws the start conditions, end processing, count settings and two alarm blocks
' line by line, reading g_PgmData1, g_PrgInit and the form's controls. It takes Y by reference and
' returns the row after its last line, so the caller can keep drawing below it. SetNoCntTotalHour
' sums the step times in g_PgmData1 and writes the resulting scale into g_GEI.
' TSM_Edit_Chang_Click opens FrmInit and picks the editor from g_PrgInit.PrgInit.lngType after the
' dialog returns OK.
Imports System.Windows.Forms
Imports P_Common
Imports P_Common.Common
Imports P_Editor.Mdl_Program
Imports P_Editor.Mdl_Main
Imports P_Editor.Mdl_Graph
Imports P_Editor.Mdl_GraphEdit
Imports P_Editor.Mdl_Graph.SetEditData
Imports System.io

Partial Public Class FrmEdit
    Inherits System.Windows.Forms.Form

#Region "印刷処理"
    '************************************************
    '     処理説明 : 条件
    '     引    数 : In  e         : ｲﾍﾞﾝﾄ情報
    '                   c_BaseLineSkip: ベースラインスキップ
    '                   objFont    : 標準フォント
    '                 Out Y         : Y座標
    '     機能説明 : プログラム情報印字処理を行う
    '     備    考 : なし
    '************************************************
    Private Sub WritePgmInfoLast(ByVal e As System.Drawing.Printing.PrintPageEventArgs, _
                            ByVal c_BaseLineSkip As Integer, ByVal objFont As Font, _
                            ByVal X As Integer, ByRef Y As Integer)

        '終了処理
        Dim s_Exit As String = rm.GetString("PG_EXIT")
        ' A full-width colon is appended to each sub-item label so the value can be concatenated
        ' directly after it.
        Dim s_Exit1 As String = rm.GetString("PG_EXIT1") & "："
        Dim s_Exit2 As String = rm.GetString("PG_EXIT2") & "："
        Dim s_Exit3 As String = rm.GetString("PG_EXIT3") & "："

        'ｶｳﾝﾄ
        Dim s_Count As String = rm.GetString("PG_CNT")
        ' Index 0 is left blank so the count loop below can use indexes 1 and 2 directly; each
        ' entry is PG_CNT5, a space, then PG_CNT1 or PG_CNT2.
        Dim s_Kei As String() = {"", rm.getString("PG_CNT5") & " " & rm.GetString("PG_CNT1"), rm.getString("PG_CNT5") & " " & rm.GetString("PG_CNT2")}
        Dim s_Kaisu As String = rm.GetString("PG_CNT3")
        Dim s_Syuukan As String = rm.GetString("PG_CNT4")

        Dim s_Start As String = rm.GetString("PG_STR1")
        Dim s_Temp1 As String = rm.GetString("PG_STR2") & "："
        Dim s_Temp2 As String = rm.GetString("PG_STR3") & "："
        Dim s_ND As String
        Dim s_Str As String

        Dim s_Warn As String = rm.GetString("PG_WARN")
        Dim s_WarnDev As String = rm.GetString("PG_WARNDEV")
        ' Limit labels join a quantity name and LOWER or UPPER, e.g. TEMP, a space, LOWER and a
        ' full-width colon.
        Dim s_TL As String = rm.GetString("TEMP") & " " & rm.GetString("LOWER") & "："
        Dim s_TU As String = rm.GetString("TEMP") & " " & rm.GetString("UPPER") & "："
        Dim s_HL As String = rm.GetString("HUMI") & " " & rm.GetString("LOWER") & "："
        Dim s_HU As String = rm.GetString("HUMI") & " " & rm.GetString("UPPER") & "："
        Dim s_Temp3 As String = rm.GetString("PG_STR4") & "："
        Dim s_H2 As String
        Dim s_PL As String = rm.GetString("PRESS") & " " & rm.GetString("LOWER") & "："
        Dim s_PU As String = rm.GetString("PRESS") & " " & rm.GetString("UPPER") & "："
        Dim s_H1 As String

        Dim work As Integer
        ' work is a local cursor that is copied back to Y only at the end, so an exception partway
        ' through leaves the caller's Y unchanged.
        work = Y
        '開始表示設定
        e.Graphics.drawString(s_Start, objFont, Brushes.Black, X, work)
        work = work + c_BaseLineSkip

        ' The stored start-temperature mode is used as an index into cmb_StartTemp.Items, so it
        ' must be within that combo's item range.
        s_ND = s_Temp1 & cmb_StartTemp.Items(g_PgmData1.DataIdxInf.lngStartInfTemp)
        'モード２の場合、設定値表示
        If g_PgmData1.DataIdxInf.lngStartInfTemp = 2 Then
            ' Only mode index 2 appends the numeric setting, formatted with strTempFormat.
            s_ND = s_ND & " " & NUD_StartTemp.Value.ToString(g_PgmData1.HedDBInf.strTempFormat)
        End If
        e.Graphics.drawString(s_ND, objFont, Brushes.Black, X + 20, work)
        work = work + c_BaseLineSkip

        ' When pressure is enabled (lngPress = 1), the pressure start line is printed in place of
        ' the humidity line, and humidity is never printed in that case.
        If g_PrgInit.PrgInit.lngPress = 1 Then
            s_H2 = s_Temp3 & cmb_StartPress.Items(g_PgmData1.DataIdxInf.lngStartInfPress)
            'モード２の場合、設定値表示
            If g_PgmData1.DataIdxInf.lngStartInfPress = 2 Then
                s_H2 = s_H2 & " " & NUD_StartPress.Value.ToString(g_PgmData1.HedDBInf.strPressFormat)
            End If
            e.Graphics.drawString(s_H2, objFont, Brushes.Black, X + 20, work)
            work = work + c_BaseLineSkip
        Else
            '整合モード if
            s_Str = s_Temp2 & cmb_StartHumi.Items(g_PgmData1.DataIdxInf.lngStartInfHumi)
            'モード２の場合、設定値表示 if
            If g_PgmData1.DataIdxInf.lngStartInfHumi = 2 Then
                s_Str = s_Str & " " & NUD_StartHumi.Value.ToString(g_PgmData1.HedDBInf.strHumiFormat)
            End If
            If g_PrgInit.PrgInit.lngHumi = 1 Then
                e.Graphics.drawString(s_Str, objFont, Brushes.Black, X + 20, work)
                work = work + c_BaseLineSkip
            End If
        End If

        '終了処理
        e.Graphics.drawString(s_Exit, objFont, Brushes.Black, X, work)
        work = work + c_BaseLineSkip

        s_Str = s_Exit1
        ' The end processing text comes from the combo's current selection, not from g_PgmData1,
        ' so a SelectedIndex of -1 would make this index lookup fail.
        s_Str = s_Str & cmb_Exit_Syori.Items(cmb_Exit_Syori.SelectedIndex)
        e.Graphics.drawString(s_Str, objFont, Brushes.Black, X + 20, work)
        work = work + c_BaseLineSkip

        s_H2 = s_Exit2
        '「２．最後のパターンで連続運転する」が選択されている if
        If cmb_Exit_Syori.SelectedIndex = 3 Then
            s_H2 = s_H2 & NUD_PGMNo.Value.ToString
            e.Graphics.drawString(s_H2, objFont, Brushes.Black, X + 20, work)
            work = work + c_BaseLineSkip
        End If

        s_H1 = s_Exit3
        '「３．指定パターンで連続運転する」が選択されている if
        If cmb_Exit_Syori.SelectedIndex = 2 Then
            s_H1 = s_H1 & NUD_ConNo.Value.ToString
            e.Graphics.drawString(s_H1, objFont, Brushes.Black, X + 20, work)
            work = work + c_BaseLineSkip
        End If

        'ｶｳﾝﾄ処理条件に変更がのため、設定を見直す。
        e.Graphics.drawString(s_Count, objFont, Brushes.Black, X, work)
        work = work + c_BaseLineSkip
        ' This loop prints the two count entries, and the zero-based Count array is read with iCnt
        ' - 1.
        For iCnt As Integer = 1 To 2
            s_Str = s_Kei(iCnt) & "："
            s_Str = s_Str & cmb_Count1.Items(g_PgmData1.DataIdxInf.Count(iCnt - 1).lngCountSet)
            '2007.02.02 悪さをするのでパラメータセットされていない場合、パラメータを表示しない
            If g_PgmData1.DataIdxInf.Count(iCnt - 1).lngCountSet = 0 Then
                'パラメータセットの場合、機能しないため表示しない。
                s_Str = s_Str & " " & g_PgmData1.DataIdxInf.Count(iCnt - 1).lngCount & " " & s_Syuukan
                s_Str = s_Str & "  " & g_PgmData1.DataIdxInf.Count(iCnt - 1).lngFrom & " " & s_Kaisu & " " & g_PgmData1.DataIdxInf.Count(iCnt - 1).lngTo
            End If
            e.Graphics.drawString(s_Str, objFont, Brushes.Black, X + 20, work)
            work = work + c_BaseLineSkip
        Next iCnt
        '2007.01.31 システムがステップ機ではない場合
        If g_PrgInit.PrgInit.lngPrgDataType <> 1 Then
            '警報警報１
            '○ 温調
            s_Str = ""
            ' In the flag arrays, index 0 is read for temperature, index 1 for humidity and index
            ' 6 for pressure; each enabled limit adds its label, its value and two spaces.
            If g_PgmData1.HedDBInf.blnWarnMin(0) = True Then
                s_Str = s_Str & s_TL & NUD_WarnTempMin.Value.ToString(g_PgmData1.HedDBInf.strTempFormat) & "  "
            End If
            If g_PgmData1.HedDBInf.blnWarnMax(0) = True Then
                s_Str = s_Str & s_TU & NUD_WarnTempMax.Value.ToString(g_PgmData1.HedDBInf.strTempFormat) & "  "
            End If
            '整合モード if
            s_H1 = ""
            If g_PrgInit.PrgInit.lngHumi = 1 Then
                If g_PgmData1.HedDBInf.blnWarnMin(1) = True Then
                    s_H1 = s_H1 & s_HL & NUD_WarnHumiMin.Value.ToString(g_PgmData1.HedDBInf.strHumiFormat) & "  "
                End If
                If g_PgmData1.HedDBInf.blnWarnMax(1) = True Then
                    s_H1 = s_H1 & s_HU & NUD_WarnHumiMax.Value.ToString(g_PgmData1.HedDBInf.strHumiFormat) & "  "
                End If
            End If
            s_H2 = ""
            If g_PrgInit.PrgInit.lngPress = 1 Then
                If g_PgmData1.HedDBInf.blnWarnMin(6) = True Then
                    s_H2 = s_H2 & s_PL & NUD_WarnPressMin.Value.ToString(g_PgmData1.HedDBInf.strPressFormat) & "  "
                End If
                If g_PgmData1.HedDBInf.blnWarnMax(6) = True Then
                    s_H2 = s_H2 & s_PU & NUD_WarnPressMax.Value.ToString(g_PgmData1.HedDBInf.strPressFormat) & "  "
                End If
            End If
            ' The heading is drawn only if at least one of the three lines is non-empty, so no
            ' empty alarm heading is printed; each non-empty line gets its own row.
            If s_Str <> "" Or s_H1 <> "" Or s_H2 <> "" Then
                e.Graphics.drawString(s_Warn, objFont, Brushes.Black, X, work)
                work = work + c_BaseLineSkip
                If s_Str <> "" Then
                    e.Graphics.drawString(s_Str, objFont, Brushes.Black, X + 20, work)
                    work = work + c_BaseLineSkip
                End If
                If s_H1 <> "" Then
                    e.Graphics.drawString(s_H1, objFont, Brushes.Black, X + 20, work)
                    work = work + c_BaseLineSkip
                End If
                If s_H2 <> "" Then
                    e.Graphics.drawString(s_H2, objFont, Brushes.Black, X + 20, work)
                    work = work + c_BaseLineSkip
                End If
            End If

            '警報警報２
            '○ 温調
            s_Str = ""
            ' The second block has the same structure as the first but reads the blnWarnDev flags
            ' and the NUD_WarnDev controls under the s_WarnDev heading.
            If g_PgmData1.HedDBInf.blnWarnDevMin(0) = True Then
                s_Str = s_Str & s_TL & NUD_WarnDevTempMin.Value.ToString(g_PgmData1.HedDBInf.strTempFormat) & "  "
            End If
            If g_PgmData1.HedDBInf.blnWarnDevMax(0) = True Then
                s_Str = s_Str & s_TU & NUD_WarnDevTempMax.Value.ToString(g_PgmData1.HedDBInf.strTempFormat) & "  "
            End If
            '整合モード if
            s_H1 = ""
            If g_PrgInit.PrgInit.lngHumi = 1 Then
                If g_PgmData1.HedDBInf.blnWarnDevMin(1) = True Then
                    s_H1 = s_H1 & s_HL & NUD_WarnDevHumiMin.Value.ToString(g_PgmData1.HedDBInf.strHumiFormat) & "  "
                End If
                If g_PgmData1.HedDBInf.blnWarnDevMax(1) = True Then
                    s_H1 = s_H1 & s_HU & NUD_WarnDevHumiMax.Value.ToString(g_PgmData1.HedDBInf.strHumiFormat) & "  "
                End If
            End If
            s_H2 = ""
            If g_PrgInit.PrgInit.lngPress = 1 Then
                If g_PgmData1.HedDBInf.blnWarnDevMin(6) = True Then
                    s_H2 = s_H2 & s_PL & NUD_WarnDevPressMin.Value.ToString(g_PgmData1.HedDBInf.strPressFormat) & "  "
                End If
                If g_PgmData1.HedDBInf.blnWarnDevMax(6) = True Then
                    s_H2 = s_H2 & s_PU & NUD_WarnDevPressMax.Value.ToString(g_PgmData1.HedDBInf.strPressFormat) & "  "
                End If
            End If
            If s_Str <> "" Or s_H1 <> "" Or s_H2 <> "" Then
                e.Graphics.drawString(s_WarnDev, objFont, Brushes.Black, X, work)
                work = work + c_BaseLineSkip
                If s_Str <> "" Then
                    e.Graphics.drawString(s_Str, objFont, Brushes.Black, X + 20, work)
                    work = work + c_BaseLineSkip
                End If
                If s_H1 <> "" Then
                    e.Graphics.drawString(s_H1, objFont, Brushes.Black, X + 20, work)
                    work = work + c_BaseLineSkip
                End If
                If s_H2 <> "" Then
                    e.Graphics.drawString(s_H2, objFont, Brushes.Black, X + 20, work)
                    work = work + c_BaseLineSkip
                End If
            End If
        End If
        '現在地を見直す。（SetPrintInf.YとWritePgmInfoが表示している一番最後の座標があっているかのチェックのため）
        Y = work
    End Sub
#End Region

#Region "ＳＴＥＰデータからオートエディットデータに変換する"
    ''************************************************
    ''     処理説明 : 運転時間を計算
    ''     引    数 : Out TotalTime : 運転時間（秒）
    ''     戻 り 値 : TRUE  : 時間の単位確定
    ''                    FALSE : 時間単位再計算が必要
    ''     機能説明 : 運転時間から運転時間単位を計算し、
    ''                ｸﾞﾗﾌｴﾃﾞｨﾀｰに設定する
    ''     備    考 :
    ''************************************************
    Private Function SetNoCntTotalHour(ByRef TotalTime As Long) As Boolean
        ' The function returns True only when the scale is capped at the 500-hour limit below.
        Dim blnRet As Boolean = False

        Dim GJTime As Integer = 0
        Dim sngTime As Long = 0

        '運転時間を計算
        For iCnt As Integer = 1 To 99

            Dim sWork As String
            sWork = g_PgmData1.str_Data(iCnt, 7)
            '運転時間が設定されていない場合、ループを抜ける
            If sWork = "" Then
                Exit For
            End If

            '運転時間を秒変換する
            Dim pTime As Long = CLng(sWork.Substring(0, g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length)) * 3600
            pTime += CLng(sWork.Substring(g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length + 1, 2)) * 60
            pTime += CLng(sWork.Substring(g_PgmData1.HedDBInf.lngTimeMax_Hour.ToString.Length + 4, 2))

            sngTime += pTime
        Next iCnt

        ' TotalTime receives the raw sum, before the extra second is added.
        TotalTime = sngTime

        '時間に１秒足す。（整合点表示をされるため）
        sngTime += 1

        '時間表示単位を計算（１時間単位で表示するため、時間を切り上げる）
        GJTime = CInt(Math.Ceiling(sngTime / 3600))

        '分表示時間
        If GJTime > 500 Then
            g_GEI.GJTime.sng_Scr = 1800000
            blnRet = True
        Else
            g_GEI.GJTime.sng_Scr = GJTime * 3600
            blnRet = False
        End If
        ' int_Type is set to 1 whichever branch ran.
        g_GEI.GJTime.int_Type = 1

        Return blnRet
    End Function

    ''************************************************
    ''     処理説明 : 初期設定を行う
    ''     引    数 : In  sender : ｲﾍﾞﾝﾄ情報
    ''                       e      : ｲﾍﾞﾝﾄ情報
    ''     機能説明 : 初期設定を行う
    ''     備    考 : なし
    ''************************************************
    Public Sub TSM_Edit_Chang_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TSM_Edit_Chang.Click
        Dim MyDlg As FrmInit = Nothing

        Try
            ' The dialog is built around g_PgmData1 and shown modally with this form as its owner.
            MyDlg = New FrmInit(g_PgmData1)
            MyDlg.ShowDialog(Me)
            ' Any result other than OK leaves all the editors untouched.
            If MyDlg.DialogResult = DialogResult.OK Then

                'オートエディット実行？
                If 3 = g_PrgInit.PrgInit.lngType Then

                    ' This form is hidden first; the two-argument Show is used when the target
                    ' editor is already visible, and the plain Show otherwise.
                    Me.Hide()
                    If FrmEditCustom.Visible = True Then
                        FrmEditCustom.Show(Me, True)
                    Else
                        FrmEditCustom.Show()
                    End If
                    ' The custom editor's FrmInitResult receives an extra True argument, while
                    ' FrmEditTri's call passes only sender and e.
                    FrmEditCustom.FrmInitResult(sender, e, True)

                ElseIf 4 = g_PrgInit.PrgInit.lngType Then
                    Me.Hide()
                    If FrmEditTri.Visible = True Then
                        FrmEditTri.Show(Me, True)
                    Else
                        FrmEditTri.Show()
                    End If
                    FrmEditTri.FrmInitResult(sender, e)

                Else

                    'メインのエディターを表示

                    FrmInitResult(sender, e)  ' 初期設定結果を処理
                End If

            End If
            ' The dialog is disposed on the normal path, and the Catch block disposes it only if
            ' it was created, before reporting the exception text in a message box.
            MyDlg.Dispose()

        Catch ex As Exception
            If MyDlg IsNot Nothing Then MyDlg.Dispose()
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

#End Region

End Class
