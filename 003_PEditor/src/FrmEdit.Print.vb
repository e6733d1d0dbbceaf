' Prints a program's header block onto a print page: file name, program name with its number, memo
' and total time, each on its own line at the given X. Each line is drawn only when VirtualRun is
' True, but Y, passed by reference, always advances by c_BaseLineSkip per line. The caller
' therefore gets Y back four line skips lower either way.
Option Strict Off
Option Explicit On

Namespace EditCustom
Partial Public Class FrmEditCustom
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its trimmed text is printed as the memo line.
    ''' </summary>
    Friend WithEvents txt_PrgMemo As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Its trimmed text is printed on the program name line, ahead of the program number.
    ''' </summary>
    Friend WithEvents txt_PrgName As System.Windows.Forms.TextBox

    Private Sub WritePgmInfo(ByVal e As System.Drawing.Printing.PrintPageEventArgs, _
                             ByVal c_BaseLineSkip As Integer, _
                             ByVal objFont As System.Drawing.Font, _
                             ByVal X As Integer, _
                             ByRef Y As Integer, _
                             ByVal VirtualRun As Boolean)

        ' Each label text comes from the resource manager with a full-width colon appended.
        Dim lblFileText As String = rm.GetString("FILE_NAME") & "："
        Dim lblPgNameText As String = rm.GetString("PG_NAME") & "："
        Dim lblPgNoText As String = rm.GetString("PG_NO") & "："
        Dim lblPgMemoText As String = rm.GetString("PG_MEMO") & "："
        Dim lblPgSumText As String = rm.GetString("PG_SUM") & "："
        Dim lblHourText As String = " " & rm.GetString("HOUR")
        Dim lblMinText As String = " " & rm.GetString("MIN")
        Dim lblSecText As String = " " & rm.GetString("SEC")

        ' ﾌｧｲﾙ名 
        If VirtualRun = True Then
            ' Only the file name part of the full path is printed, trimmed.
            e.Graphics.DrawString(lblFileText & System.IO.Path.GetFileName(g_PgmData2.strPgmNameFull).Trim, _
                                  objFont, _
                                  Brushes.Black, _
                                  CType(X, Single), _
                                  CType(Y, Single))
        End If
        Y += c_BaseLineSkip

        ' ﾌﾟﾛｸﾞﾗﾑ名 
        If VirtualRun = True Then
            e.Graphics.DrawString(lblPgNameText & txt_PrgName.Text.Trim & " " & _
                                  lblPgNoText & g_PgmData2.DataIdxInf.lngPgmNo, _
                                  objFont, _
                                  Brushes.Black, _
                                  CType(X, Single), _
                                  CType(Y, Single))
        End If
        Y += c_BaseLineSkip

        ' ﾌﾟﾛｸﾞﾗﾑについて 
        If VirtualRun = True Then
            e.Graphics.DrawString(lblPgMemoText & txt_PrgMemo.Text.Trim, _
                                  objFont, _
                                  Brushes.Black, _
                                  CType(X, Single), _
                                  CType(Y, Single))
        End If
        Y += c_BaseLineSkip

        ' 合計時間 
        Dim lngTemp1 As String = CStr(g_PgmData2.lng_SumTime \ 3600) '時間
        Dim lngTemp2 As String = Format((g_PgmData2.lng_SumTime Mod 3600) \ 60, "00") '分
        Dim lngTemp3 As String = Format(g_PgmData2.lng_SumTime Mod 3600 Mod 60, "00") '秒

        Dim lblSumText As String
        lblSumText = lblPgSumText & lngTemp1 & lblHourText & " " & lngTemp2 & lblMinText

        ' Seconds are appended only when lngPress is 1; otherwise the total shows hours and
        ' minutes only.
        If g_PrgInit.PrgInit.lngPress = 1 Then
            lblSumText = lblSumText & " " & lngTemp3 & lblSecText
        End If

        If VirtualRun = True Then
            e.Graphics.DrawString(lblSumText, _
                                  objFont, _
                                  Brushes.Black, _
                                  CType(X, Single), _
                                  CType(Y, Single))
        End If
        ' Y still advances when nothing was drawn, keeping the layout the same for both runs.
        Y += c_BaseLineSkip

    End Sub

End Class
End Namespace
