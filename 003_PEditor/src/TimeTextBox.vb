''' <summary>
''' A Windows Forms text box for entering a time duration in one of several colon-separated layouts
''' chosen by Format; it keeps the matching number of seconds and exposes it as an integer,
''' byte-swapped when isBigEndian is set. Keystrokes are limited to digits and colons. The full text
''' is checked on leave and on every Text assignment by SetText, which expands plain digits with
''' TimeFormat, parses with ConvertSec, clamps to Minimum/Maximum and stores the seconds. The Value
''' setter runs the other way, through ConvertTxt and then SetText. While the control is disabled,
''' its text is parked in old_txt and the box shows nothing. Format must be set before Maximum,
''' Minimum and InitTime, because those strings are parsed with the current format.
''' </summary>
Public Class TimeTextBox
    Inherits TextBox

    ''' <summary>
    ''' Text captured on entering the control, restored by OnLeave when the edited text fails to
    ''' parse.
    ''' </summary>
    Private before_text As String
    ''' <summary>
    ''' When True, Value and Save reverse the four bytes of the seconds count through ntohl.
    ''' </summary>
    Private _isBigEndian As Boolean = True

    'For time textbox
    Private old_txt As String
    ''' <summary>
    ''' Current duration in seconds, in host byte order; updated only by SetText when its input is
    ''' accepted.
    ''' </summary>
    Private second As Integer
    ''' <summary>
    ''' Each set_ flag becomes True only after the matching property string parses, so an invalid
    ''' string leaves the old limit or initial value in place.
    ''' </summary>
    Private set_max As Boolean = False
    Private max_txt As String
    Private max_val As Integer
    Private set_min As Boolean = False
    Private min_txt As String
    Private min_val As Integer
    Private set_init As Boolean = False
    Private init_txt As String = ""
    Private init_val As Integer
    ''' <summary>
    ''' Selects both the accepted input layout in ConvertSec and the output layout in ConvertTxt and
    ''' TimeFormat.
    ''' </summary>
    Private _Format As String = "hh:mm:ss"
    Private _DisabledValue As Integer = 0

    'Only number and time format could be input
    Protected Overrides Sub OnKeyPress(e As System.Windows.Forms.KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        ' Other characters are blocked here, but the resulting text can still be invalid (for
        ' example "1:::"), which is why OnLeave checks it again.
        If Not Char.IsDigit(e.KeyChar) AndAlso e.KeyChar <> ":" AndAlso e.KeyChar <> Microsoft.VisualBasic.vbBack Then
            e.Handled = True
        End If
    End Sub

    'backup text
    Protected Overrides Sub OnEnter(e As System.EventArgs)
        before_text = MyBase.Text
        MyBase.OnEnter(e)
    End Sub

    'if the input text are not valid, than change back
    Protected Overrides Sub OnLeave(e As System.EventArgs)
        ' MyBase.Text is written directly so the revert skips the overridden Text setter and its
        ' parsing.
        If Not SetText(MyBase.Text) Then
            MyBase.Text = before_text
        End If
        MyBase.OnLeave(e)
    End Sub

    'change to little endian
    Private Function ntohl(ByVal val As Integer) As Integer
        ' Reverses the byte order of the Int32; applying it twice returns the original value,
        ' which is what lets the Value getter and setter round-trip.
        Dim retVal() = BitConverter.GetBytes(val)
        Array.Reverse(retVal)
        Return BitConverter.ToInt32(retVal, 0)
    End Function

    'Big endian or little endian
    Public Property isBigEndian As Boolean
        Get
            Return _isBigEndian
        End Get
        Set(ByVal value As Boolean)
            _isBigEndian = value
        End Set
    End Property

#Region "States function"
    'when enabled/disabled
    Protected Overrides Sub OnEnabledChanged(e As System.EventArgs)
        MyBase.OnEnabledChanged(e)
        ' Re-enabling shows whatever txtSet stored in old_txt while the control was disabled.
        If Enabled Then
            MyBase.Text = old_txt
        Else
            old_txt = MyBase.Text
            MyBase.Text = ""
        End If
    End Sub

    'set text automatically
    Private Sub txtSet(ByRef txt As String)
        ' While disabled, accepted text goes to old_txt so it appears on re-enable instead of
        ' showing in the disabled box.
        If Enabled Then
            MyBase.Text = txt
        Else
            old_txt = txt
        End If
    End Sub


    'If add or delete ":", change to hh:mm:ss
    Private Function SetText(ByVal value As String) As Boolean
        ' Empty input is always accepted and falls back to InitTime when one was set; second is
        ' left unchanged when no initial value exists.
        If "" = value Then
            If set_init Then
                txtSet(init_txt)
                second = init_val
            Else
                txtSet("")
            End If
            Return True
        End If
        If IsNumeric(value) Then
            ' Plain digits are expanded into the current layout first, for example "123" with
            ' hh:mm:ss becomes "00:01:23" and then parses to 83 seconds.
            TimeFormat(value, value)

        End If
        Dim t_sec As Integer
        If ConvertSec(value, t_sec, value) Then
            ' Maximum is checked before Minimum. For example, with Maximum "01:00:00" the input
            ' "13000" expands to "01:30:00" (5400 s) and is replaced by "01:00:00" with second =
            ' 3600.
            If set_max And t_sec > max_val Then
                txtSet(max_txt)
                second = max_val
            ElseIf set_min And t_sec < min_val Then
                txtSet(min_txt)
                second = min_val
            Else
                txtSet(value)
                second = t_sec
            End If
            Return True
        Else
            Return False
        End If
    End Function
#End Region

#Region "Set time format function"
    'set time format
    Private Function TimeFormat(ByVal value As String, ByRef val As String) As Boolean
        ' If parsing throws, val stays empty, so the later ConvertSec call rejects it.
        val = String.Empty
        Try
            Select Case _Format
                Case "hh:mm:ss", "h:mm:ss"
                    ' The colons in the custom numeric format are literals, so digits fill from
                    ' the right, for example 130 becomes "00:01:30".
                    val = Decimal.Parse(value).ToString("00:00:00")
                Case "m", "s"
                    val = value
                Case Else
                    ' Covers the two-part layouts, for example "130" becomes "01:30".
                    val = Decimal.Parse(value).ToString("00:00")
            End Select
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "set TimeTextBox as Y field "
    Public Overrides Property Text As String
        Get
            Return MyBase.Text
        End Get
        Set(value As String)
            ' Assignments that fail to parse are ignored, and the displayed text stays as it was.
            SetText(value)
        End Set
    End Property

    'If the input text has some invalid symbols or invalid number, than return false
    Private Function ConvertSec(ByRef val As String, ByRef sec As Integer, ByRef txt As String) As Boolean
        Try
            If Not IsNothing(val) Then
                ' Each colon-separated part must be numeric; an empty part, as from a doubled
                ' colon, fails IsNumeric and rejects the whole string.
                Dim tmp_val() = val.Split(":")
                For Each str As String In tmp_val
                    If Not IsNumeric(str) Then
                        Return False
                    End If
                Next
                'to distiguish different time format
                Select Case _Format
                    Case "hh:mm:ss", "h:mm:ss"
                        ' The string parts are converted implicitly to numbers for these range
                        ' checks. Hours have no upper limit, while minutes and seconds must be
                        ' below 60.
                        If 3 = tmp_val.Length AndAlso (0.0 <= tmp_val(0)) AndAlso (0.0 <= tmp_val(1)) AndAlso (tmp_val(1) < 60.0) AndAlso (0.0 <= tmp_val(2)) AndAlso (tmp_val(2) < 60.0) Then
                            sec = tmp_val(0) * 3600.0 + tmp_val(1) * 60.0 + tmp_val(2)
                            ' Rebuilds canonical text, for example "1:2:3" becomes "01:02:03"
                            ' under hh:mm:ss or "1:02:03" under h:mm:ss.
                            txt = CInt(tmp_val(0)).ToString(IIf("hh:mm:ss" = _Format, "00", "0")) & ":" & CInt(tmp_val(1)).ToString("00") & ":" & CInt(tmp_val(2)).ToString("00")
                            Return True
                        End If

                    Case "hh:mm", "h:mm"
                        If 2 = tmp_val.Length AndAlso (0.0 <= tmp_val(0)) AndAlso (0.0 <= tmp_val(1)) AndAlso (tmp_val(1) < 60.0) Then
                            sec = tmp_val(0) * 3600.0 + tmp_val(1) * 60.0
                            txt = val
                            txt = CInt(tmp_val(0)).ToString(IIf("hh:mm" = _Format, "00", "0")) & ":" & CInt(tmp_val(1)).ToString("00")
                            Return True
                        End If
                    Case "mm:ss", "m:ss"
                        If 2 = tmp_val.Length AndAlso (0.0 <= tmp_val(0)) AndAlso (0.0 <= tmp_val(1)) AndAlso (tmp_val(1) < 60.0) Then
                            sec = tmp_val(0) * 60.0 + tmp_val(1)
                            txt = CInt(tmp_val(0)).ToString(IIf("mm:ss" = _Format, "00", "0")) & ":" & CInt(tmp_val(1)).ToString("00")
                            Return True
                        End If
                    Case "m"
                        ' A single minute or second count has no upper bound.
                        If 1 = tmp_val.Length AndAlso (0.0 <= tmp_val(0)) Then
                            sec = tmp_val(0) * 60.0
                            txt = CInt(tmp_val(0)).ToString("0")
                            Return True
                        End If
                    Case "s"
                        If 1 = tmp_val.Length AndAlso (0.0 <= tmp_val(0)) Then
                            sec = tmp_val(0)
                            ' Seconds are padded to two digits, so "5" is shown as "05".
                            txt = CInt(tmp_val(0)).ToString("00")
                            Return True
                        End If
                End Select
            End If
        Catch ex As Exception

        End Try
        Return False
    End Function

    'Make time string from sec
    Private Function ConvertTxt(ByRef sec As Integer, ByRef txt As String) As Boolean
        Try
            Select Case _Format
                Case "hh:mm:ss"
                    ' Worked example: 3725 seconds gives 1 h, 2 min and 5 s, shown as "01:02:05"
                    ' in this layout.
                    Dim tmp_h As Integer = sec \ 3600
                    Dim tmp_m As Integer = (sec Mod 3600) \ 60
                    Dim tmp_s As Integer = sec Mod 60
                    txt = tmp_h.ToString("D2") & ":" & tmp_m.ToString("D2") & ":" & tmp_s.ToString("D2")
                Case "h:mm:ss"
                    Dim tmp_h As Integer = sec \ 3600
                    Dim tmp_m As Integer = (sec Mod 3600) \ 60
                    Dim tmp_s As Integer = sec Mod 60
                    txt = tmp_h & ":" & tmp_m.ToString("D2") & ":" & tmp_s.ToString("D2")
                Case "hh:mm"
                    Dim tmp_h As Integer = sec \ 3600
                    Dim tmp_m As Integer = (sec Mod 3600) \ 60
                    txt = tmp_h.ToString("D2") & ":" & tmp_m.ToString("D2")
                Case "h:mm"
                    Dim tmp_h As Integer = sec \ 3600
                    Dim tmp_m As Integer = (sec Mod 3600) \ 60
                    txt = tmp_h & ":" & tmp_m.ToString("D2")
                Case "mm:ss"
                    ' Minutes are not wrapped at 60 in the mm:ss layouts; for example, 3725
                    ' seconds gives "62:05".
                    Dim tmp_m As Integer = sec \ 60
                    Dim tmp_s As Integer = sec Mod 60
                    txt = tmp_m.ToString("D2") & ":" & tmp_s.ToString("D2")
                Case "m:ss"
                    Dim tmp_m As Integer = sec \ 60
                    Dim tmp_s As Integer = sec Mod 60
                    txt = tmp_m & ":" & tmp_s.ToString("D2")
                Case "m"
                    Dim tmp_m As Integer = sec \ 60
                    txt = tmp_m
                Case "s"
                    txt = sec.ToString("D2")
                Case Else
                    ' For an unrecognised Format, txt is left as it was, so the Value setter
                    ' passes "" to SetText.
                    Return False
            End Select
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    'Set maximum number of time
    Public Property Maximum As String
        Get
            Return max_txt
        End Get
        Set(ByVal value As String)
            If ConvertSec(value, max_val, max_txt) Then
                set_max = True
                ' Reapplies the current text, or the parked text while disabled, so an existing
                ' value is clamped to the new limit right away.
                SetText(IIf(Enabled, MyBase.Text, old_txt))
            End If
        End Set
    End Property

    'Set minimum number of time
    Public Property Minimum As String
        Get
            Return min_txt
        End Get
        Set(ByVal value As String)
            ' Parsed with the current Format, so an ill-matched string sets no minimum.
            If ConvertSec(value, min_val, min_txt) Then
                set_min = True
                SetText(IIf(Enabled, MyBase.Text, old_txt))
            End If
        End Set
    End Property

    'value setting, also change into little endian
    Public Property Value As Integer
        Get
            ' A String that is Nothing compares equal to "" in Visual Basic, so a control never
            ' given text also reports 0.
            If "" = MyBase.Text AndAlso "" = old_txt Then
                Return 0
            End If
            ' For example, 83 seconds is 0x00000053 and is returned as 0x53000000 when isBigEndian
            ' is True.
            Return IIf(isBigEndian, ntohl(second), second)
        End Get

        Set(ByVal value As Integer)
            Dim tmp_txt As String = ""
            ' The incoming value is swapped back to host order before formatting, which mirrors
            ' the getter.
            Dim tmp_val = IIf(isBigEndian, ntohl(value), value)
            value = tmp_val
            ConvertTxt(value, tmp_txt)
            tmp_val = value
            SetText(tmp_txt)
        End Set

    End Property

    'Set Init Time
    Public Property InitTime As String
        Get
            Return init_txt
        End Get
        Set(ByVal value As String)
            ' The initial value is used only when SetText receives an empty string.
            If ConvertSec(value, init_val, init_txt) Then
                set_init = True
            End If
        End Set
    End Property

    'set up time string format
    Public Property Format As String
        Get
            Return _Format
        End Get
        Set(ByVal value As String)
            ' Existing text is not reformatted, and limits already parsed keep their old text.
            _Format = value
        End Set
    End Property

    'value used while disabled
    Public WriteOnly Property DisabledValue As Integer
        Set(ByVal value As Integer)
            _DisabledValue = value
        End Set
    End Property

    'save value, according char order
    Public Sub Save(ByRef para As Integer)
        If Not Enabled Then
            ' A disabled control saves the configured DisabledValue instead of its last entered
            ' time.
            para = IIf(isBigEndian, ntohl(_DisabledValue), _DisabledValue)
            Exit Sub
        End If
        para = IIf(isBigEndian, ntohl(second), second)
    End Sub
#End Region
End Class
