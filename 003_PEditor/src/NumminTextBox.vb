Imports System
Imports System.Text.RegularExpressions
Imports System.Globalization

''' <summary>
''' Same enabled/disabled text scheme as NumTextBox, but with isLong2 False the display value is
''' scaled by 60 instead of 1; with isLong2 it is 1000.
''' </summary>
Public Class NumminTextBox
    Inherits System.Windows.Forms.TextBox

    Private _isBigEndian As Boolean = True
    Private _isBigEndianMaxMin As Boolean = False
    Private _isBigEndianInitValue As Boolean = False
    Private _isLong2 As Boolean = True

    ''' <summary>
    ''' Byte reversal that is its own inverse, e.g. 60 (&amp;H0000003C) becomes &amp;H3C000000 and
    ''' back.
    ''' </summary>
    Private Function ntohl(ByVal val As Integer) As Integer
        Dim btTmp As Byte() = BitConverter.GetBytes(val)
        Array.Reverse(btTmp)
        Return BitConverter.ToInt32(btTmp, 0)
    End Function

    Public Property isBigEndian() As Boolean
        Get
            Return _isBigEndian
        End Get
        Set(ByVal value As Boolean)
            _isBigEndian = value
        End Set
    End Property
    Public Property isBigEndianMaxMin() As Boolean
        Get
            Return _isBigEndianMaxMin
        End Get
        Set(ByVal value As Boolean)
            _isBigEndianMaxMin = value
        End Set
    End Property
    Public Property isBigEndianInitValue() As Boolean
        Get
            Return _isBigEndianInitValue
        End Get
        Set(ByVal value As Boolean)
            _isBigEndianInitValue = value
        End Set
    End Property

    Public Property isLong2() As Boolean
        Get
            Return _isLong2
        End Get
        Set(ByVal value As Boolean)
            _isLong2 = value
        End Set
    End Property

    ''' <summary>
    ''' Rejected keys are marked handled and never reach the text.
    ''' </summary>
    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        e.Handled = CheckPermitChars(e)
    End Sub

    ''' <summary>
    ''' An empty or Nothing stash, which VB treats as equal to "", is restored as empty; anything
    ''' else is clamped to the active limits before display.
    ''' </summary>
    Protected Overrides Sub OnEnabledChanged(ByVal e As System.EventArgs)
        MyBase.OnEnabledChanged(e)
        If Me.Enabled = True Then
            If "" = old_txt Then
                MyBase.Text = old_txt
            ElseIf _set_max And CType(old_txt, Double) > _max_val Then
                MyBase.Text = CType(_max_val, String)
            ElseIf _set_min And CType(old_txt, Double) < _min_val Then
                MyBase.Text = CType(_min_val, String)
            Else
                MyBase.Text = old_txt
            End If

        Else
            old_txt = MyBase.Text
            MyBase.Text = ""
        End If

    End Sub

    Private old_txt As String

    ''' <summary>
    ''' Accepts digits, Backspace and the current culture's decimal separator, group separator and
    ''' negative sign; SetText later rejects text where these form no plain number.
    ''' </summary>
    Private Function CheckPermitChars(ByVal e As System.Windows.Forms.KeyPressEventArgs) As Boolean

        Dim nfi As NumberFormatInfo = CultureInfo.CurrentCulture.NumberFormat
        ' 各数字間のグループの区切り文字列
        Dim ss As String = nfi.NumberGroupSeparator
        ' 小数文字列を取得する
        Dim sd As String = nfi.NumberDecimalSeparator
        'マイナス記号
        Dim sn As String = nfi.NegativeSign
        Dim c As String = e.KeyChar.ToString()

        '数字以外の入力を無効にする
        If Not Char.IsDigit(e.KeyChar) AndAlso Not c.Equals(sd) AndAlso Not c.Equals(ss) AndAlso Not c.Equals(sn) AndAlso Not e.KeyChar = ChrW(Keys.Back) Then
            Return True
        Else
            Return False
        End If
    End Function

    Dim before_text As String
    ''' <summary>
    ''' Kept so OnLeave can undo an edit SetText rejects.
    ''' </summary>
    Protected Overrides Sub OnEnter(ByVal e As EventArgs)
        before_text = Me.Text
        MyBase.OnEnter(e)
    End Sub

    ''' <summary>
    ''' On leaving, valid text is clamped and kept; invalid text is replaced by the text from focus
    ''' entry.
    ''' </summary>
    Protected Overrides Sub OnLeave(ByVal e As EventArgs)

        If False = SetText(MyBase.Text) Then
            MyBase.Text = before_text
        End If
        MyBase.OnLeave(e)
    End Sub

    Dim _init_text As String = ""

    ''' <summary>
    ''' Routes to old_txt while disabled, keeping the box blank until re-enabled.
    ''' </summary>
    Private Sub txtSet(ByRef txt As String)
        If Me.Enabled Then
            MyBase.Text = txt
        Else
            old_txt = txt
        End If

    End Sub

    Dim _set_max As Boolean = False
    Dim _max_val As Double
    Dim _set_min As Boolean = False
    Dim _min_val As Double
    ''' <summary>
    ''' Empty input falls back to the InitValue text; a plain integer or decimal with the culture's
    ''' separator is clamped to Maximum, then Minimum. Returns False only when the pattern fails,
    ''' leaving the text untouched.
    ''' </summary>
    Private Function SetText(ByVal value As String) As Object

        If "" = value Then
            txtSet(_init_text)
            Return True
        End If

        If Regex.IsMatch(value, "^-?[0-9]+$", RegexOptions.IgnoreCase) Or Regex.IsMatch(value, "^-?[0-9]+" & Regex.Escape(CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) & "[0-9]+$", RegexOptions.IgnoreCase) Then

            If _set_max And CType(value, Double) > _max_val Then
                txtSet(CType(_max_val, String))
                Return True
            End If

            If _set_min And CType(value, Double) < _min_val Then
                txtSet(CType(_min_val, String))
                Return True
            End If

            txtSet(value)
            Return True
        End If
        Return False
    End Function
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            Call SetText(value)
        End Set
    End Property


    ''' <summary>
    ''' With isLong2 False and no swap, setting 120 stores 2 and reading returns 120; each set
    ''' activates the limit and re-clamps the current or stashed text.
    ''' </summary>
    Overloads Property Maximum() As Integer
        Get
            Dim tmp As Integer = _max_val * IIf(_isLong2, 1000, 60)
            Return IIf(isBigEndianMaxMin, ntohl(tmp), tmp)
        End Get
        Set(ByVal value As Integer)
            _max_val = IIf(isBigEndianMaxMin, ntohl(value), value) / IIf(_isLong2, 1000, 60)
            _set_max = True
            SetText(IIf(Me.Enabled, MyBase.Text, old_txt))
        End Set
    End Property
    Overloads Property Minimum() As Integer
        Get
            Dim tmp As Integer = _min_val * IIf(_isLong2, 1000, 60)
            Return IIf(isBigEndianMaxMin, ntohl(tmp), tmp)
        End Get
        Set(ByVal value As Integer)
            _min_val = IIf(isBigEndianMaxMin, ntohl(value), value) / IIf(_isLong2, 1000, 60)
            _set_min = True
            SetText(IIf(Me.Enabled, MyBase.Text, old_txt))
        End Set
    End Property

    ''' <summary>
    ''' Uses old_txt while disabled; empty gives 0. "1.5" with isLong2 False gives 90, swapped if
    ''' isBigEndian; setting 90 shows "1.5".
    ''' </summary>
    Overloads Property Value() As Integer
        Get
            Dim cur As String = IIf(Me.Enabled, MyBase.Text, old_txt)
            If "" = cur Then
                Return 0
            End If
            Dim tmp As Integer = IIf(Me.Enabled, MyBase.Text, old_txt) * IIf(_isLong2, 1000, 60)
            Return IIf(isBigEndian, ntohl(tmp), tmp)
        End Get
        Set(ByVal value As Integer)
            SetText(IIf(isBigEndian, ntohl(value), value) / IIf(_isLong2, 1000, 60))
        End Set
    End Property
    ''' <summary>
    ''' Empty means 0; otherwise the stored display text is scaled and swapped by
    ''' isBigEndianInitValue.
    ''' </summary>
    Overloads Property InitValue() As Integer
        Get
            If "" = _init_text Then
                Return 0
            End If
            Dim tmp As Integer = _init_text * IIf(_isLong2, 1000, 60)
            Return IIf(isBigEndianInitValue, ntohl(tmp), tmp)
        End Get
        Set(ByVal value As Integer)
            _init_text = IIf(isBigEndianInitValue, ntohl(value), value) / IIf(_isLong2, 1000, 60)
        End Set
    End Property

    Dim _DisabledValue As Integer = 0
    Public WriteOnly Property DisabledValue() As Integer

        Set(ByVal value As Integer)
            _DisabledValue = value
        End Set
    End Property

    ''' <summary>
    ''' While disabled, DisabledValue is swapped by isBigEndian here, not isBigEndianInitValue;
    ''' otherwise the text is scaled as in Value.
    ''' </summary>
    Overloads Sub Save(ByRef para As Integer)
        If False = Me.Enabled Then
            'input disabled
            para = IIf(isBigEndian, ntohl(_DisabledValue), _DisabledValue)
            Exit Sub
        End If
        Dim tmp As Integer = MyBase.Text * IIf(_isLong2, 1000, 60)
        para = IIf(isBigEndian, ntohl(tmp), tmp)
    End Sub

End Class
