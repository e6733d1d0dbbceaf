''' <summary>
''' Checkbox bound to one bit of an integer flag word: setting Value checks the box when the word
''' shares any bit with the mask, and Save sets or clears those bits in the caller's integer. With
''' isBigEndian True, the default, ntohl byte-reverses ValidBit first, so 1 becomes &amp;H01000000
''' on a little-endian machine.
''' </summary>
Public Class ExCheckBox : Inherits CheckBox
    Public Sub New()
    End Sub
    Private Function ntohl(ByVal val As Integer) As Integer
        Dim buffer() As Byte = BitConverter.GetBytes(val)
        Array.Reverse(buffer)
        Return BitConverter.ToInt32(buffer, 0)
    End Function
    Public Property isBigEndian As Boolean = True
    Dim _ValidBit As Integer = 1
    Public Property ValidBit As Integer
        Get
            Return _ValidBit
        End Get
        Set(ByVal bit As Integer)
            _ValidBit = bit
        End Set
    End Property
    Public WriteOnly Property Value As Integer
        Set(ByVal para As Integer)
            Checked = para And IIf(_isBigEndian, ntohl(_ValidBit), _ValidBit)
        End Set
    End Property
    Public Sub Save(ByRef para As Integer)
        If Checked Then
            para = para Or IIf(_isBigEndian, ntohl(_ValidBit), _ValidBit)
        Else
            para = para And Not IIf(_isBigEndian, ntohl(_ValidBit), _ValidBit)
        End If
    End Sub
End Class
