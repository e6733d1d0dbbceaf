' Lays out and draws the boxed header of a printed step table during a PrintPage event.
' MakeVerticalSkip picks the widest text each parameter column can show and turns the column order
' into running x positions. CompDrawStrWidth makes that widest-text choice. WriteTblPrintHeader
' then draws a two-row header on those positions and moves the caller's top coordinate below it.
' Both methods take the same ColParamOrder, so positions must be built from that order before the
' header is drawn with it.
Option Explicit On
Imports System.Drawing.Printing

Namespace EditCustom
Partial Public Class FrmEditCustom
    Inherits System.Windows.Forms.Form

#Region "Create a printer data"
    '*******************************************
    '***********　印刷用定数した　　　　　***************
    '*******************************************
    Private Sub MakeVerticalSkip(ByVal e As System.Drawing.Printing.PrintPageEventArgs, _
                          ByVal WritePos As Integer, _
                          ByRef Val As Integer(), _
                          ByVal objFont As System.Drawing.Font, _
                          ByVal VarticalSkip As Integer, _
                          ByVal ColParamOrder As Integer())


        ' Indexed by column parameter id, not by print position; ids not assigned below (such as
        ' 5, 6, 12 or 16 to 18) stay Nothing.
        Dim strTmp(30 - 1) As String

        Dim I As Integer
        Dim strSize As SizeF

        '*****「グラフデータ」定数*****
        Dim strTSON As String
        Dim strTSOFF As String
        strTSON = ""
        ' Builds "1,2,...,16", the longest on/off channel list, as the sample whose width sizes
        ' the TSON column.
        For I = 1 To 16
            strTSON = strTSON & CStr(I)
            If I < 16 Then
                strTSON = strTSON & ","
            End If
        Next
        ' The TSOFF column is sized for the same sixteen-entry list.
        strTSOFF = strTSON

        ' Each entry keeps whichever is widest: the header label or the extreme sample values. For
        ' example, the step column compares the STEP_N label with "99".
        strTmp(0) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("STEP_N")), CStr(99))
        strTmp(1) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("TEMP")), _
                                                 Format(800, g_PgmData2.HedDBInf.strTempFormat), _
                                                 Format(-100, g_PgmData2.HedDBInf.strTempFormat))
        strTmp(2) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("HUMI")), _
                                                 Format(100, g_PgmData2.HedDBInf.strHumiFormat), _
                                                 Format(0, g_PgmData2.HedDBInf.strHumiFormat))
        ' Pressure samples use the temperature format string, so they show the same number of
        ' decimals as temperatures.
        strTmp(3) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("PRESS")), _
                                                 Format(101.3, g_PgmData2.HedDBInf.strTempFormat), _
                                                 Format(0, g_PgmData2.HedDBInf.strTempFormat))

        strTmp(4) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("WALLTEMP")), _
                                                 Format(800, g_PgmData2.HedDBInf.strTempFormat), _
                                                 Format(-100, g_PgmData2.HedDBInf.strTempFormat))
        ' The time sample joins the maxima of the hour, minute and second controls with colons,
        ' e.g. "H:M:S" at full width.
        strTmp(7) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("TIME")), _
                                                 CStr(FrmPgmGraphDataCustom.NUD_Hour.Maximum) & _
                                                   ":" & CStr(FrmPgmGraphDataCustom.NUD_Minute.Maximum) & _
                                                   ":" & CStr(FrmPgmGraphDataCustom.NUD_Sec.Maximum))
        strTmp(11) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("TEMP")), _
                                                  CStr(rm.GetString("ON_F")), _
                                                  CStr(rm.GetString("OFF_F")))
        strTmp(13) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("HUMI")), _
                                       CStr(rm.GetString("ON_F")), _
                                       CStr(rm.GetString("OFF_F")))
        strTmp(14) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("PRESS")), _
                                       CStr(rm.GetString("ON_F")), _
                                       CStr(rm.GetString("OFF_F")))
        strTmp(15) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("WALLTEMP")), _
                                       CStr(rm.GetString("ON_F")), _
                                       CStr(rm.GetString("OFF_F")))
        ' The soak column also weighs the ON_AIR text, since it can print three states instead of
        ' two.
        strTmp(19) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("SOAK")), _
                                       CStr(rm.GetString("ON_F")), _
                                       CStr(rm.GetString("OFF_F")), _
                                       CStr(rm.GetString("ON_AIR")))
        strTmp(8) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("SAMPLE")), _
                                        CStr(rm.GetString("ON_F")), _
                                        CStr(rm.GetString("OFF_F")))
        strTmp(9) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("DEVMAX")), _
                                        Format(50, g_PgmData2.HedDBInf.strTempFormat), _
                                        Format(0, g_PgmData2.HedDBInf.strTempFormat))
        strTmp(10) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("DEVMIN")), _
                                        Format(0, g_PgmData2.HedDBInf.strTempFormat), _
                                         Format(-50, g_PgmData2.HedDBInf.strTempFormat))
        strTmp(20) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("PAUSE")), _
                                        CStr(rm.GetString("ON_F")), _
                                        CStr(rm.GetString("OFF_F")))
        strTmp(21) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("WIND")), _
                                         CStr(10))

        ' The sample is four OFF texts joined by commas, the longest list this column prints.
        strTmp(22) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("REF")), _
                          CStr(CStr(rm.getString("OFF_F") & "," & rm.getString("OFF_F") & _
                                    "," & rm.getString("OFF_F") & "," & rm.getString("OFF_F"))))

        strTmp(27) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("TSON")), strTSON)
        strTmp(28) = CompDrawStrWidth(e, objFont, CStr(rm.GetString("TSOFF")), strTSOFF)

        ' Val(0) is the left edge, and each later entry is the previous edge plus the measured
        ' width plus the gap. So Val needs ColParamOrder.Length + 1 slots. Example: WritePos 10,
        ' gap 4, widths 20 and 30 give 10, 34, 68.
        Val(0) = WritePos
        For I = 0 To ColParamOrder.Length - 1
            ' Width is limited to c_MaxPixel, so text longer than that wraps and cannot widen a
            ' column past it.
            strSize = e.Graphics.MeasureString(strTmp(ColParamOrder(I)), objFont, c_MaxPixel)
            ' The sum is a Single; CInt rounds it to the nearest integer (ties to even), so each
            ' column edge is rounded on its own.
            Val(I + 1) = CInt(Val(I) + strSize.Width + VarticalSkip)
        Next
    End Sub
    ' ***********************************************************
    ' *　最大幅の文字列を返す関数　　　　　　 *
    ' ***********************************************************
    Private Function CompDrawStrWidth(ByVal e As System.Drawing.Printing.PrintPageEventArgs, _
                                       ByVal objFont As System.Drawing.Font, _
                                       ByVal StrA As String, _
                                       ByVal ParamArray StrArr() As String) As String

        Dim Arrnum As Integer
        Dim TmpStr As String
        Dim StrWidth As Integer
        Dim I, TmpWidth As Integer
        ' A ParamArray called with no extra values is an empty array, not Nothing, so Length is 0.
        Arrnum = StrArr.Length     '配列数を得る

        TmpStr = StrA
        ' Widths are compared as CInt-rounded pixels, so texts within a rounding step of each
        ' other count as equal.
        StrWidth = CInt(e.Graphics.MeasureString(StrA, objFont, c_MaxPixel).Width)

        ' With no candidates the label itself is the widest.
        If Arrnum < 1 Then
            Return StrA
        End If

        For I = 0 To Arrnum - 1
            TmpWidth = CInt(e.Graphics.MeasureString(StrArr(I), objFont, c_MaxPixel).Width)
            ' Strict less-than keeps the earlier string on a tie, so the label wins over samples
            ' of equal width.
            If StrWidth < TmpWidth Then
                TmpStr = StrArr(I)
                StrWidth = TmpWidth
            End If
        Next

        ' Returns the text, not its width; MakeVerticalSkip measures it again to get the column
        ' width.
        Return TmpStr
    End Function

    ''' <summary>
    ''' Expects iVerticlePos from MakeVerticalSkip, built with the same ColParamOrder. The right
    ''' edge is taken from its second-to-last element. top is passed ByRef and returned below the
    ''' header.
    ''' </summary>
    Private Sub WriteTblPrintHeader(ByVal e As System.Drawing.Printing.PrintPageEventArgs, _
                            ByVal ColParamOrder As Integer(), _
                            ByVal iVerticlePos As Integer(), _
                            ByVal c_BaseLineSkip As Integer, _
                            ByRef top As Integer, _
                            ByVal pBlackNormal As Pen, _
                            ByVal pBlackFat As Pen)

        '*****「グラフデータ」定数*****
        Dim strParam(29) As String

        Dim strStepTitle As String
        Dim strPointTitle As String
        Dim strSlopeTitle As String
        Dim strDetectTitle As String

        Dim iIndex As Integer
        Dim iLeftSpace As Integer
        Dim iTopSpace As Integer
        Dim Ind As Integer
        Dim iCurTop As Integer

        strStepTitle = rm.GetString("STEP_N")
        strPointTitle = rm.GetString("POINT")
        strSlopeTitle = rm.GetString("SLOPES")
        strDetectTitle = rm.GetString("DET_SEL")

        ' Second-row labels, indexed by column id like the width table. The group ids 0 and 1 get
        ' no label here.
        strParam(1) = rm.GetString("TEMP")
        strParam(2) = rm.GetString("HUMI")
        strParam(3) = rm.GetString("PRESS")
        strParam(4) = rm.GetString("WALLTEMP")
        strParam(7) = rm.GetString("TIME")
        strParam(8) = rm.GetString("SAMPLE")
        strParam(9) = rm.GetString("DEVMAX")
        strParam(10) = rm.GetString("DEVMIN")
        strParam(11) = rm.GetString("TEMP")
        strParam(13) = rm.GetString("HUMI")
        strParam(14) = rm.GetString("PRESS")
        strParam(15) = rm.GetString("WALLTEMP")
        strParam(19) = rm.GetString("SOAK")
        strParam(20) = rm.GetString("PAUSE")
        strParam(21) = rm.GetString("WIND")
        strParam(22) = rm.GetString("REF")
        strParam(27) = rm.GetString("TSON")
        strParam(28) = rm.GetString("TSOFF")

        ' Size-6 font named by the FONT resource, created for each call and disposed at End Using.
        Using fnt As New Font(rm.GetString("FONT").ToString, 6)

        iLeftSpace = 0
        iTopSpace = 2
        iCurTop = top
        ' Thick top border from the left edge to the right edge.
        e.Graphics.DrawLine(pBlackFat, iVerticlePos(0), iCurTop, iVerticlePos(iVerticlePos.Length - 2), iCurTop)
        '***ステップ番号の項目***
        iIndex = Array.IndexOf(ColParamOrder, 0)
        ' Each first-row group title needs its id (0, 1, 11 or 19) somewhere in ColParamOrder. If
        ' one is missing, a general Exception is thrown after only part of the header is drawn.
        If iIndex < 0 Then
            Throw New Exception("A target row is not found. ")
        End If
        ' The group title sits at the left of the column holding its id. Its divider spans only
        ' the first row.
        e.Graphics.DrawString(strStepTitle, fnt, System.Drawing.Brushes.Black, iVerticlePos(iIndex) + iLeftSpace, iCurTop + iTopSpace)
        e.Graphics.DrawLine(pBlackNormal, iVerticlePos(iIndex), CInt(top), iVerticlePos(iIndex), iCurTop + c_BaseLineSkip)

        '***ポイント数の項目***
        iIndex = Array.IndexOf(ColParamOrder, 1)
        If iIndex < 0 Then
            Throw New Exception("A target row is not found. ")
        End If
        e.Graphics.DrawString(strPointTitle, fnt, System.Drawing.Brushes.Black, iVerticlePos(iIndex) + iLeftSpace, iCurTop + iTopSpace)
        e.Graphics.DrawLine(pBlackNormal, iVerticlePos(iIndex), CInt(top), iVerticlePos(iIndex), iCurTop + c_BaseLineSkip)

        '***上昇下降の項目***
        iIndex = Array.IndexOf(ColParamOrder, 11)
        If iIndex < 0 Then
            Throw New Exception("A target row is not found. ")
        End If
        e.Graphics.DrawString(strSlopeTitle, fnt, System.Drawing.Brushes.Black, iVerticlePos(iIndex) + iLeftSpace, iCurTop + iTopSpace)
        e.Graphics.DrawLine(pBlackNormal, iVerticlePos(iIndex), CInt(top), iVerticlePos(iIndex), iCurTop + c_BaseLineSkip)

        '***Detect Selの項目***
        iIndex = Array.IndexOf(ColParamOrder, 19)
        If iIndex < 0 Then
            Throw New Exception("A target row is not found. ")
        End If
        e.Graphics.DrawString(strDetectTitle, fnt, System.Drawing.Brushes.Black, iVerticlePos(iIndex) + iLeftSpace, iCurTop + iTopSpace)
        e.Graphics.DrawLine(pBlackNormal, iVerticlePos(iIndex), CInt(top), iVerticlePos(iIndex), iCurTop + c_BaseLineSkip)

        ' Moves down to the second row, which holds one label per column.
        iCurTop = iCurTop + c_BaseLineSkip
        ' Starts at iVerticlePos(1), so no rule crosses the step column and its cell spans both
        ' rows.
        e.Graphics.DrawLine(pBlackNormal, iVerticlePos(1), iCurTop, iVerticlePos(iVerticlePos.Length - 2), iCurTop)

        ' Starts at 1 because the step column's title was already drawn in the first row. Each
        ' label is looked up by the column's id, not by its position.
        For Ind = 1 To ColParamOrder.Length - 1
            e.Graphics.DrawString(strParam(ColParamOrder(Ind)), fnt, System.Drawing.Brushes.Black, iVerticlePos(Ind) + iLeftSpace, iCurTop + iTopSpace)
            e.Graphics.DrawLine(pBlackNormal, iVerticlePos(Ind), iCurTop, iVerticlePos(Ind), iCurTop + c_BaseLineSkip)
        Next

        ' Closes the second row with a double rule drawn 2 pixels apart.
        iCurTop = iCurTop + c_BaseLineSkip
        e.Graphics.DrawLine(pBlackNormal, iVerticlePos(0), iCurTop, iVerticlePos(iVerticlePos.Length - 2), iCurTop)
        iCurTop = iCurTop + 2
        e.Graphics.DrawLine(pBlackNormal, iVerticlePos(0), iCurTop, iVerticlePos(iVerticlePos.Length - 2), iCurTop)
        ' Thick outer sides run from the original top down to the lower rule of the double line.
        e.Graphics.DrawLine(pBlackFat, iVerticlePos(0), top, iVerticlePos(0), iCurTop)
        e.Graphics.DrawLine(pBlackFat, iVerticlePos(iVerticlePos.Length - 2), top, iVerticlePos(iVerticlePos.Length - 2), iCurTop)
        ' The header is 2 × c_BaseLineSkip + 2 tall. Example: top 100 and skip 15 give a new top
        ' of 132, where the caller starts the data rows.
        top = iCurTop
        End Using
    End Sub

#End Region
End Class
End Namespace
