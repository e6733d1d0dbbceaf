' A text box that remembers its text on entry and, on leaving, restores that text when
' CheckPermitChars rejects the new text.
Imports System
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Public Class ExTextBox : Inherits TextBox

    Dim before_text As String

    Protected Overrides Sub OnEnter(ByVal e As EventArgs)
        ' Captured here so that OnLeave has a value to roll back to.
        before_text = Me.Text
        MyBase.OnEnter(e)
    End Sub

    Private Function CheckPermitChars(ByVal value As String) As Boolean
        Const CONTAIN_CHARS As String = "^?[\x00\u0000]*$"
        ' Empty text is always accepted without running the pattern.
        If "" = value Then Return True
        If Regex.IsMatch(value, CONTAIN_CHARS, RegexOptions.IgnoreCase) Then
            Return True
        Else
            Return False
        End If
    End Function

    Protected Overrides Sub OnLeave(ByVal e As EventArgs)
        If Not CheckPermitChars(Me.Text) Then
            Me.Text = before_text
        End If
        MyBase.OnLeave(e)
    End Sub

End Class
