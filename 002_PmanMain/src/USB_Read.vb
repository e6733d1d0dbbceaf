''' <summary>
''' Returns a count by pairing each attached USB device's ID with the numbers 1 to 20, encoding each
''' pair, and comparing the result with the key stored in Alpha.bin. Change pads the text to 24
''' characters, turns each character into a letter using the cCC table and a shift taken from the
''' first character, and mixes these letters with random filler. Match compares only the coded
''' positions with the stored key, so the filler may differ on every run. CheckCode drives the
''' search and returns -1 when nothing matches.
''' </summary>
Public Class USB_Read
    '******************************************************************************
    '  認証NO(連番)データ作成
    '   Private Sub iniWork()
    '   Private function RandamChar() as string
    '  Private Function Change(ByVal sX As String) As String
    '    Private Sub toAsc(ByVal sX As String)
    '  Private Function Match() As Boolean
    '
    '  Private sub getUsbInfo()
    '  Public Function CheckCode() as integer
    '******************************************************************************

    Const cDebug As Boolean = False
    ''' <summary>
    ''' Change writes 12 filler letters (indexes 0 to 11), so the first coded letter sits at
    ''' position 13, which is 1 * 2 + 11 in Match.
    ''' </summary>
    Const cHead As Integer = 11 '<<adjustment by head 11 byte
    Const cBody As Integer = 35 '<<adjustment by Body 35 byte
    Const cTail As Integer = 48 '<<adjustment by Tail 48 byte
    Const cMaxLen As Integer = 100

    ''' <summary>
    ''' sWork1 holds random filler letters, iWork1 the numeric codes, and sWork2 the coded letters
    ''' built from them.
    ''' </summary>
    Dim sWork1(cMaxLen) As Object
    Dim sWork2(cMaxLen) As Object
    Dim iWork1(cMaxLen) As Object

    Dim strIn As String
    Dim strOut As String
    Dim strKey1 As String
    Dim bMatch As Boolean
    ''' <summary>
    ''' The constructor parses this list into cCC.
    ''' </summary>
    Const sCC1 As String = "109,97,115,97,104,104,107,111"

    Dim cCC(cMaxLen) As Integer
    Const cKEY As String = "KEY"
    Const cSECTION As String = "SECTION"

    Const cFILE As String = "Alpha.bin"
    Const cMaxUsb As Integer = 100
    Const pc_ChbMax As Integer = 20
    Private usbInfo(cMaxUsb) As t_usbInfo
    Private device As Object
    Private iMaxUsb As Integer
    Private iMaxChb As Integer


    Private Structure t_usbInfo
        Dim sAntecedent As String
        Dim sDependent As String
        Dim sVenderProduct As String
        Dim sID As String
    End Structure


#Region "Private Sub Routine"

    ''' <summary>
    ''' Positions 13, 15, up to 59 hold sWork2(0) to sWork2(23) in Change's output, so all 24 coded
    ''' letters are compared and the filler between them is ignored.
    ''' </summary>
    Private Function Match() As Boolean
        bMatch = True
        For ix As Integer = 1 To 24
            If Mid(strOut, ix * 2 + cHead, 1) <> Mid(strKey1, ix * 2 + cHead, 1) Then
                bMatch = False
            End If
        Next
        Return (bMatch)
    End Function

    Private Function Change(ByVal sX As String) As String
        Dim Cnt As Integer
        Dim strWork As String = ""
        ' The padding is longer than 24 characters, so the text is always exactly 24 long. A
        ' device ID of 24 or more characters loses the appended count.
        sX = Microsoft.VisualBasic.Left(sX & "HELLO FENBENOR.HOW ARE YOU?", 24)

        iniWork()
        toAsc(sX)
        Dim iLen As Integer
        iLen = Len(sX)
        For Cnt = 0 To cHead
            strWork = strWork & sWork1(Cnt)
        Next
        For Cnt = 0 To iLen
            strWork = strWork & sWork2(Cnt) & sWork1(Cnt)
        Next
        Change = strWork
    End Function

    Private Sub toAsc(ByVal sX As String)

        Dim Cnt As Integer
        Dim Len0 As Integer
        Dim strWork As String
        Dim Dec As Integer

        Len0 = Len(sX)

        Dim asc_String() As Byte
        ' Convert char into byte.
        asc_String = System.Text.Encoding.GetEncoding("Unicode").GetBytes(Left(sX, 1))
        ' Dec lies in 0 to 6. Because the length is always 24, it depends only on the first
        ' character's low byte, which the UTF-16 little-endian bytes hold first.
        Dec = (asc_String(0) + Len(sX)) Mod 7

        For Cnt = 0 To Len0 - 1
            asc_String = System.Text.Encoding.GetEncoding("Unicode").GetBytes(Mid(sX, Cnt + 1, 1))
            ' Example: a total of 111 later becomes Chr(111 Mod 26 + 65), which is "H".
            iWork1(Cnt) = asc_String(0) + cCC((Cnt + Dec) Mod 7) + Dec
        Next Cnt

        ' Cnt equals Len0 after the loop above, and the bound is read once, so this runs from 0 to
        ' Len0 - 1.
        For Cnt = 0 To Cnt - 1
            sWork2(Cnt) = Microsoft.VisualBasic.Chr((iWork1(Cnt) Mod 26) + Asc("A"))
        Next

        strWork = ""
        For Cnt = 0 To Cnt - 1
            strWork = strWork & sWork2(Cnt)
        Next

    End Sub
    Private Function RandamChar() As String
        ' Int(26 * Rnd + 65) lies in 65 to 90, so the result is an upper-case letter.
        RandamChar = Microsoft.VisualBasic.Chr(Int((26 * Rnd()) + Asc("A")))
    End Function
#End Region

#Region "Usb"

    Private Sub getUsbInfo()
        Dim iCnt As Integer = 0
        For Each device As Object In GetObject("winmgmts:").InstancesOf("Win32_USBControllerDevice")
            Dim pcItem() As String
            pcItem = Nothing
            pcItem = Split(Trim(device.dependent), "\\")
            ' Only entries whose third piece of the dependent path, split on the literal "\\",
            ' contains "VID" are kept. The fourth piece becomes sID.
            If UBound(pcItem) >= 3 And InStr(pcItem(2), "VID") <> 0 Then
                usbInfo(iCnt).sAntecedent = device.antecedent
                usbInfo(iCnt).sDependent = device.dependent
                usbInfo(iCnt).sVenderProduct = pcItem(2)
                usbInfo(iCnt).sID = pcItem(3)
                iCnt = iCnt + 1
                ' The array has 101 slots (0 to 100), and the loop exits after the 101st entry is
                ' stored.
                If iCnt > cMaxUsb Then Exit For
            End If
        Next
        If iCnt > 0 Then
            iMaxUsb = iCnt
        Else
            iMaxUsb = 0
        End If
    End Sub

    Public Sub New()
        Dim Cnt As Integer
        ' Each comma-separated number becomes one cCC entry; toAsc reads only the first seven
        ' because it indexes with Mod 7.
        Dim sCC() As String = Split(sCC1, ",")
        For Cnt = 0 To UBound(sCC)
            cCC(Cnt) = Val(sCC(Cnt))
        Next
        Call iniWork()

        strIn = ""
        strOut = ""
        strKey1 = ""
        bMatch = False
    End Sub

#End Region

#Region "create code"

    Private Sub iniWork()
        Dim Cnt As Integer
        Dim wkSec As Integer
        ' The filler varies from run to run; Match ignores it.
        wkSec = Val(Format(Now, "ss"))
        Randomize(wkSec)

        For Cnt = 0 To cMaxLen
            sWork1(Cnt) = RandamChar()
        Next

        For Cnt = 0 To 33
            ' Overwrites 34 more slots chosen at random, with indexes from 0 to 99.
            sWork1((Int((Me.cMaxLen * Rnd())))) = RandamChar()
        Next


        Dim strWork As String = ""
        For Cnt = 1 To cMaxLen
            strWork = strWork + sWork1(Cnt)
        Next
    End Sub


    Public Function CheckCode() As Integer

        Dim str2 As String

        Dim iMax As Integer = pc_ChbMax
        If iMax <= 0 Then
            iMax = pc_ChbMax
        End If
        Dim pDsiStr0(iMax) As String

        ' -1 remains when the key is missing, no device qualifies, or nothing matches.
        iMaxChb = -1


        For i = 0 To iMax - 1
            ' Str puts a space before positive numbers, so 1 becomes " 1" and each candidate is
            ' sID followed by " 1" to " 20".
            pDsiStr0(i) = Str(i + 1)
        Next i
        '***************　Get USB information  ***************
        Dim str0 As New System.Text.StringBuilder
        str0.Capacity = 256
        Dim strFile As String = MdlConst.gc_Path + "\INIT\" & "Alpha.bin"
        Dim strWork1 As String = InitFile.GetPrivateProfileString(cSECTION, cKEY, "ERROR", str0, str0.Capacity, strFile)

        ' "ERROR" is the default, so the search is skipped when the key is missing; the comparison
        ' ignores case.
        If String.Compare(str0.ToString.Trim, "ERROR", True) <> 0 Then

            getUsbInfo()
            For j = 0 To iMaxUsb - 1
                For i = 0 To iMax - 1
                    str2 = usbInfo(j).sID & pDsiStr0(i)
                    strKey1 = str0.ToString.Trim
                    strIn = str2
                    strOut = Change(strIn)
                    If Match() Then
                        If IsNumeric(pDsiStr0(i)) Then
                            ' Later matches overwrite earlier ones, so the result is the last
                            ' match in device-then-count order; " 3" converts to 3.
                            iMaxChb = pDsiStr0(i)
                        End If
                    End If
                Next
            Next
        End If

        CheckCode = iMaxChb
    End Function
#End Region

End Class
