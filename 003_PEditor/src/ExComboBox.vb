' Maps a list of labelled entries to bit fields inside packed integer words. SetSelectedIndex and
' SetSelectedItem pick the entry that matches given words or a given label. The Save overloads
' clear each field under its ValidBit mask and fill it from the selection or from DisabledValue.
' When isBigEndian is set, words are byte-swapped on the way in, and masks and values are swapped
' on the way out. While the control is disabled, selections go into old_SelectedIndex and are
' restored on re-enabling, and _selected keeps the last chosen label.
Imports System
Imports System.Text
Imports System.Windows.Forms

''' <summary>
''' One list entry: the label the combo box shows and one integer per word of the packed field,
''' which SetSelectedIndex compares and Save writes.
''' </summary>
Public Structure ComboItem
    Public Value() As Integer
    Private Text As String
    Public Overrides Function ToString() As String
        Return Text
    End Function
    ''' <summary>
    ''' Copies the values into a new array so the entry keeps its own words; with no values, Value
    ''' is an empty array.
    ''' </summary>
    Public Sub New(ByVal str As String, ByVal ParamArray v As Integer())
        Text = str
        ReDim Value(v.Length - 1)
        For i As Integer = 0 To v.Length - 1
            Value(i) = v(i)
        Next
    End Sub
End Structure

Public Class ExComboBox : Inherits ComboBox
    Private _isBigEndian As Boolean = True
    ''' <summary>
    ''' Per-word masks of the bits this control owns; a missing or zero entry means the full mask
    ''' Integer.MaxValue.
    ''' </summary>
    Private _ValidBit() As Integer = {}
    ''' <summary>
    ''' Per-word fallback values that the Save overloads use when the control is disabled or nothing
    ''' is selected.
    ''' </summary>
    Private _DisabledValue() As Integer
    ''' <summary>
    ''' Label of the last real selection; it is not cleared when the index goes to -1, so it
    ''' survives disabling.
    ''' </summary>
    Private _selected As String = ""
    ''' <summary>
    ''' Index remembered while disabled, set either on disabling or by the Set methods.
    ''' </summary>
    Private old_SelectedIndex As Integer

    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Reverses the four bytes of the word, so &amp;HFF becomes &amp;HFF000000; applying it twice
    ''' returns the input.
    ''' </summary>
    Private Function ntohl(ByVal val As Integer) As Integer
        Dim b() As Byte = BitConverter.GetBytes(val)
        Array.Reverse(b) : Return BitConverter.ToInt32(b, 0)
    End Function

    Public Property isBigEndian() As Boolean
        Get
            Return _isBigEndian
        End Get
        Set(ByVal value As Boolean)
            _isBigEndian = value
        End Set
    End Property
    Public Property ValidBit() As Integer()
        Get
            Return _ValidBit
        End Get
        Set(ByVal value As Integer())
            _ValidBit = value
        End Set
    End Property
    Public WriteOnly Property DisabledValue() As Integer()
        Set(ByVal value As Integer())
            _DisabledValue = value
        End Set
    End Property

    ''' <summary>
    ''' Disabling saves the current index and blanks the display; enabling puts the saved index back
    ''' if it is still within the item count.
    ''' </summary>
    Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
        MyBase.OnEnabledChanged(e)
        If Me.Enabled Then
            If Not IsNothing(old_SelectedIndex) AndAlso old_SelectedIndex < Me.Items.Count Then
                Me.SelectedIndex = old_SelectedIndex
            End If
        Else
            old_SelectedIndex = Me.SelectedIndex
            Me.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Records the label of each non-empty selection for SetSelectedItem and the Save_OFF
    ''' overloads.
    ''' </summary>
    Private Sub SelectIndex(ByVal sender As Object, ByVal e As EventArgs) Handles Me.SelectedIndexChanged
        If -1 < Me.SelectedIndex Then
            _selected = Me.SelectedItem.ToString()
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty string instead of Nothing, so callers can call ToString on it; the Save
    ''' methods test MyBase.SelectedItem because this getter never returns Nothing.
    ''' </summary>
    Public Shadows Property SelectedItem() As Object
        Get
            If IsNothing(MyBase.SelectedItem) Then Return ""
            Return MyBase.SelectedItem
        End Get
        Set(ByVal value As Object)
            MyBase.SelectedItem = value
        End Set
    End Property

    ''' <summary>
    ''' Selects the first item whose Value words equal the given words under the ValidBit masks,
    ''' falling back to item 0 when none match or no words are given.
    ''' </summary>
    Public Sub SetSelectedIndex(ByVal ParamArray value As Integer())
        ' The swap is written into the argument array itself, before any comparison.
        If _isBigEndian Then
            For bits As Integer = 0 To value.Length - 1
                value(bits) = ntohl(value(bits))
            Next
        End If
        _selected = ""

        ' Item 0 is chosen first so an unmatched word still leaves a selection; while disabled it
        ' only goes into old_SelectedIndex.
        If Me.Items.Count <> 0 Then
            If Me.Enabled Then
                Me.SelectedIndex = 0
                _selected = Me.Items(0).ToString()
            Else
                old_SelectedIndex = 0
            End If
        End If

        For i As Integer = 0 To Me.Items.Count - 1
            Dim Match As Boolean = False
            ' Items are read as ComboItem through late binding, and each item needs at least as
            ' many Value words as were passed.
            For bits As Integer = 0 To value.Length - 1
                Match = True
                ' Integer.MaxValue keeps every bit except the sign bit, so the top bit takes part
                ' in a match only when ValidBit sets it.
                Dim mask As Integer = Integer.MaxValue
                If bits < _ValidBit.Length AndAlso _ValidBit(bits) <> 0 Then mask = _ValidBit(bits)
                ' For example, with ValidBit {&HF0} and a swapped word &H1234, the masked value
                ' &H30 matches an item whose Value(0) is &H30.
                If CInt(value(bits) And mask) <> Me.Items(i).Value(bits) Then
                    Match = False : Exit For
                End If
            Next

            If Match Then
                If Me.Enabled Then
                    Me.SelectedIndex = i
                Else
                    old_SelectedIndex = i
                End If
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' An empty label falls back to the last recorded selection; an unknown label leaves item 0
    ''' selected.
    ''' </summary>
    Public Sub SetSelectedItem(ByVal str As String)
        Dim tmp As String = str
        If "" = tmp Then tmp = _selected

        If Me.Items.Count <> 0 Then
            If Me.Enabled Then
                Me.SelectedIndex = 0
            Else
                old_SelectedIndex = 0
            End If
        End If

        If "" <> tmp Then
            For i As Integer = 0 To Me.Items.Count - 1
                If tmp = Me.Items(i).ToString() Then
                    If Me.Enabled Then
                        Me.SelectedIndex = i
                    Else
                        old_SelectedIndex = i
                    End If
                    Return
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Clears this control's field in the word, then ORs in the new field: with mask &amp;HFF in
    ''' big-endian order, the swapped mask &amp;HFF000000 turns &amp;H12345678 into &amp;H00345678,
    ''' and a selected item with Value(0) &amp;H5A adds &amp;H5A000000, giving &amp;H5A345678.
    ''' </summary>
    Public Sub Save(ByRef editpara As Integer)
        Dim edit As Integer = editpara
        Dim mask As Integer = Integer.MaxValue
        If 0 < _ValidBit.Length AndAlso _ValidBit(0) <> 0 Then mask = _ValidBit(0)
        edit = edit And Not IIf(_isBigEndian, ntohl(mask), mask)

        Dim send As Integer = 0
        ' The DisabledValue entry is a word in its stored byte order, so it is masked with the swapped
        ' mask; without one, the cleared field stays zero.
        If Not IsNothing(_DisabledValue) AndAlso 0 < _DisabledValue.Length Then send = IIf(_isBigEndian, ntohl(mask), mask) And _DisabledValue(0)
        ' A live selection overrides the disabled value; its value is masked first and then
        ' swapped into the word's byte order.
        If Me.Enabled AndAlso Not IsNothing(MyBase.SelectedItem) Then
            send = mask And Me.SelectedItem.Value(0)
            send = IIf(_isBigEndian, ntohl(send), send)
        End If
        edit = edit Or send
        editpara = edit
    End Sub

    ''' <summary>
    ''' Works like Save, but the field stays zero when the last recorded label is empty, "OFF" or
    ''' the other listed label.
    ''' </summary>
    Public Sub Save_OFF(ByRef editpara As Integer)
        Dim edit As Integer = editpara
        Dim mask As Integer = Integer.MaxValue
        If 0 < _ValidBit.Length AndAlso _ValidBit(0) <> 0 Then mask = _ValidBit(0)
        edit = edit And Not IIf(_isBigEndian, ntohl(mask), mask)

        Dim send As Integer = 0
        If "OFF" <> _selected AndAlso "" <> _selected AndAlso "無効" <> _selected Then
            If Not IsNothing(_DisabledValue) AndAlso 0 < _DisabledValue.Length Then send = mask And _DisabledValue(0)
            If Me.Enabled AndAlso Not IsNothing(MyBase.SelectedItem) Then
                send = mask And Me.SelectedItem.Value(0)
                send = IIf(_isBigEndian, ntohl(send), send)
            End If
        End If
        edit = edit Or send
        editpara = edit
    End Sub

    ''' <summary>
    ''' Two-word form: the first word uses index 0 of ValidBit, DisabledValue and the item's Value,
    ''' and the second word uses index 1; each is cleared and filled on its own.
    ''' </summary>
    Public Sub Save(ByRef editpara As Integer, ByRef editpara1 As Integer)
        Dim edit As Integer = editpara
        Dim edit1 As Integer = editpara1
        Dim mask As Integer = Integer.MaxValue
        If 0 < _ValidBit.Length AndAlso _ValidBit(0) <> 0 Then mask = _ValidBit(0)
        edit = edit And Not IIf(_isBigEndian, ntohl(mask), mask)

        Dim send As Integer = 0
        If Not IsNothing(_DisabledValue) AndAlso 0 < _DisabledValue.Length Then send = mask And _DisabledValue(0)
        If Me.Enabled AndAlso Not IsNothing(MyBase.SelectedItem) Then
            send = mask And Me.SelectedItem.Value(0)
            send = IIf(_isBigEndian, ntohl(send), send)
        End If
        edit = edit Or send

        ' The mask is reset so that a missing second ValidBit entry does not reuse the first
        ' word's mask.
        mask = Integer.MaxValue
        If 1 < _ValidBit.Length AndAlso _ValidBit(1) <> 0 Then mask = _ValidBit(1)
        edit1 = edit1 And Not IIf(_isBigEndian, ntohl(mask), mask)

        send = 0
        If Not IsNothing(_DisabledValue) AndAlso 1 < _DisabledValue.Length Then send = mask And _DisabledValue(1)
        If Me.Enabled AndAlso Not IsNothing(MyBase.SelectedItem) Then
            send = mask And Me.SelectedItem.Value(1)
            send = IIf(_isBigEndian, ntohl(send), send)
        End If
        edit1 = edit1 Or send

        editpara = edit
        editpara1 = edit1
    End Sub

    ''' <summary>
    ''' Two-word form of Save_OFF; the label check is repeated for each word, so both fields stay
    ''' zero for those labels.
    ''' </summary>
    Public Sub Save_OFF(ByRef editpara As Integer, ByRef editpara1 As Integer)
        Dim edit As Integer = editpara
        Dim edit1 As Integer = editpara1
        Dim mask As Integer = Integer.MaxValue
        If 0 < _ValidBit.Length AndAlso _ValidBit(0) <> 0 Then mask = _ValidBit(0)
        edit = edit And Not IIf(_isBigEndian, ntohl(mask), mask)

        Dim send As Integer = 0
        If "OFF" <> _selected AndAlso "" <> _selected AndAlso "無効" <> _selected Then
            If Not IsNothing(_DisabledValue) AndAlso 0 < _DisabledValue.Length Then send = mask And _DisabledValue(0)
            If Me.Enabled AndAlso Not IsNothing(MyBase.SelectedItem) Then
                send = mask And Me.SelectedItem.Value(0)
                send = IIf(_isBigEndian, ntohl(send), send)
            End If
        End If
        edit = edit Or send

        mask = Integer.MaxValue
        If 1 < _ValidBit.Length AndAlso _ValidBit(1) <> 0 Then mask = _ValidBit(1)
        edit1 = edit1 And Not IIf(_isBigEndian, ntohl(mask), mask)

        send = 0
        If "OFF" <> _selected AndAlso "" <> _selected AndAlso "無効" <> _selected Then
            If Not IsNothing(_DisabledValue) AndAlso 1 < _DisabledValue.Length Then send = mask And _DisabledValue(1)
            If Me.Enabled AndAlso Not IsNothing(MyBase.SelectedItem) Then
                send = mask And Me.SelectedItem.Value(1)
                send = IIf(_isBigEndian, ntohl(send), send)
            End If
        End If
        edit1 = edit1 Or send

        editpara = edit
        editpara1 = edit1
    End Sub

End Class
