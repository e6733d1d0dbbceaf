' Helper routines that turn a comma-separated list of slot numbers into a bit pattern masked by a
' flag value, pad message text, search a control tree by name, find a selected string's position
' in a generated value list, and cut a double toward zero at a given number of decimals. The
' functions share no state, and two of them read display strings from rm.
Partial Public Module Module1

    Public Function TSStrToInt(ByRef strData As String, ByVal lngTS As Long) As Long
        Dim strTmp As String = ""

        ' A null input or g_strNothing gives 0.
        If strData = g_strNothing OrElse strData Is Nothing Then
            strTmp = strTmp + "0000000000000000"
            TSStrToInt = Convert.ToInt32(strTmp.ToString, 2)

            Exit Function
        End If

        Dim strTS() As String = strData.Split(","c)
        Dim i, j As Integer
        Dim lngPow As Long

        lngPow = 1
        ' When the first entry equals the "NAS" string, the result is also 0.
        If CStr(strTS(0)) <> rm.getString("NAS") Then
            ' Each slot j from 1 to g_intMaxTS adds one digit in front of the others, so slot 1
            ' ends up as the lowest bit. A digit is 1 only when j is in the list and the same bit
            ' is set in lngTS. For example, "1,3" with lngTS 5 gives "101", which is 5, while
            ' lngTS 1 gives "001", which is 1.
            For j = 1 To g_intMaxTS
                i = 0
                For i2 = 0 To strTS.Length - 1
                    If j = Val(strTS(i2)) AndAlso ((lngTS And lngPow) = lngPow) Then
                        strTmp = "1" + strTmp
                        ' Setting i to -1 marks a match so that no 0 is added for this slot.
                        i = -1
                        Exit For
                    End If
                Next i2

                If i = 0 Then
                    strTmp = "0" + strTmp
                End If

                lngPow = lngPow * 2
            Next j
        Else
            strTmp = strTmp + "0000000000000000"
        End If

        TSStrToInt = Convert.ToInt32(strTmp.ToString, 2)
    End Function
    ''' <summary>
    ''' vstrMsg의 끝에 공란 4개를 추가해줍니다.
    ''' </summary>
    ''' <remarks>messagebox 출력양식
    ''' 따라서 글자수에 관계없이 메세지와 버튼사이의 간격이 4칸으로 통일됩니다.</remarks>
    Public Function MsgStrAdjustment(ByVal vstrMsg As String) As String
        Return vstrMsg + "    "
    End Function

    Public Function GetControl(ByVal cParent As Control, ByVal strName As String) As Control
        ' Depth-first search that checks a control's children before its own name. The first match
        ' wins, and Nothing is returned if no control matches.
        For Each c As Control In cParent.Controls
            If c.HasChildren Then
                Dim ret As Control = GetControl(c, strName)
                If ret IsNot Nothing Then
                    Return ret
                End If
            End If

            If c.Name = strName Then Return c
        Next

        Return Nothing
    End Function

    Public Function GetRefSetIndex(ByVal strSelect As String, ByVal intDataMin As Integer, ByVal intDataMax As Integer) As Integer
        ' Index 0 holds an empty entry and a value of 0 is shown as the "OFF_F" string. For
        ' example, min 0 and max 3 give {"", OFF, "1", "2", "3"}, so selecting "2" returns 3. A
        ' string that matches nothing returns 0.
        Dim iteratorStr() As String = {""}
        For i = intDataMin To intDataMax
            ReDim Preserve iteratorStr(iteratorStr.Length)
            If i = 0 Then
                iteratorStr(iteratorStr.Length - 1) = rm.getString("OFF_F")
            Else
                iteratorStr(iteratorStr.Length - 1) = Trim(Str(i))
            End If
        Next

        GetRefSetIndex = 0
        For lngiteratorStr As Long = 0 To iteratorStr.Length - 1
            If strSelect = iteratorStr(lngiteratorStr) Then
                GetRefSetIndex = lngiteratorStr
                Exit For
            End If
        Next
    End Function
    ''' <summary>
    ''' 반올림을 사용하고 싶지 않을 경우 이 함수를 통해 소수점 아래 lngDigits만큼의 수를 return합니다.
    ''' 만약, lngDigits가 2이면, 123.4567을 123.45로, -123.4567을 -123.45로 변환합니다.
    ''' </summary>
    ''' <param name="dblValue">소수점 반올림을 하고자 하는 수</param>
    ''' <param name="lngDigits">소수점 아래 자리수</param>
    Public Function GetRoundDownVal(ByVal dblValue As Double, ByVal lngDigits As Long) As Double
        Dim lngTmp As Double
        Dim lngPowTmp As Double

        lngPowTmp = Math.Pow(10.0#, CDbl(lngDigits))
        lngTmp = dblValue
        ' The product is kept to 15 significant digits so that binary error does not drop a digit.
        Dim dblScaled As Double = Double.Parse((lngTmp * lngPowTmp).ToString("G15", System.Globalization.CultureInfo.InvariantCulture), System.Globalization.CultureInfo.InvariantCulture)
        ' Floor for positive values and Ceiling for the rest, so the value is always cut toward
        ' zero. For example, 2.675 with 2 digits scales to 267.5 after G15 and returns 2.67.
        If lngTmp > 0 Then
            GetRoundDownVal = Math.Floor(dblScaled) / lngPowTmp
        Else
            GetRoundDownVal = Math.Ceiling(dblScaled) / lngPowTmp
        End If

    End Function

End Module
