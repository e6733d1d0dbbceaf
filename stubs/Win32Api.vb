''' <summary>
''' Stand-in for the Windows DLL functions that the suite declares (KERNEL32's INI functions and
''' user32's window functions), which do not exist on this machine. The INI functions do the real
''' work on the file; the window functions are a plain stand-in that leaves activation to the form.
''' </summary>
Public Class Win32Api

    ''' <summary>Reads Key from [Section] of the INI file; Default when the file, section or key is missing.</summary>
    Public Shared Function GetPrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String,
                                                   ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As Integer,
                                                   ByVal lpFileName As String) As Integer
        Dim value As String = If(lpDefault, "")
        Dim lines As String() = ReadIni(lpFileName)
        Dim at As Integer = FindKey(lines, lpAppName, lpKeyName)
        If at >= 0 Then value = lines(at).Substring(lines(at).IndexOf("="c) + 1).Trim()
        If value.Length > nSize - 1 Then value = value.Substring(0, Math.Max(nSize - 1, 0))
        lpReturnedString.Length = 0
        lpReturnedString.Append(value)
        Return value.Length
    End Function

    ''' <summary>Writes Key=Value into [Section], adding the section, the key or the file when missing. Nonzero on success.</summary>
    Public Shared Function WritePrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String,
                                                     ByVal lpFileName As String) As Integer
        Try
            Dim lines As New List(Of String)(ReadIni(lpFileName))
            Dim entry As String = lpKeyName & "=" & lpString
            Dim at As Integer = FindKey(lines.ToArray(), lpAppName, lpKeyName)
            If at >= 0 Then
                lines(at) = entry
            Else
                Dim sec As Integer = lines.FindIndex(Function(l) l.Trim().Equals("[" & lpAppName & "]", StringComparison.OrdinalIgnoreCase))
                If sec < 0 Then
                    lines.Add("[" & lpAppName & "]")
                    lines.Add(entry)
                Else
                    Dim last As Integer = sec + 1
                    Do While last < lines.Count AndAlso Not lines(last).Trim().StartsWith("[")
                        last += 1
                    Loop
                    lines.Insert(last, entry)
                End If
            End If
            IO.File.WriteAllLines(LocalPath(lpFileName), lines.ToArray())
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Private Shared Function LocalPath(ByVal file As String) As String
        Return file.Replace("\"c, IO.Path.DirectorySeparatorChar)
    End Function

    Private Shared Function ReadIni(ByVal file As String) As String()
        If IO.File.Exists(LocalPath(file)) Then Return IO.File.ReadAllLines(LocalPath(file))
        Return New String() {}
    End Function

    ''' <summary>Index of the line holding Key inside [Section], or -1.</summary>
    Private Shared Function FindKey(ByVal lines As String(), ByVal section As String, ByVal key As String) As Integer
        Dim inSection As Boolean = False
        For i As Integer = 0 To lines.Length - 1
            Dim l As String = lines(i).Trim()
            If l.StartsWith("[") Then
                inSection = l.Equals("[" & section & "]", StringComparison.OrdinalIgnoreCase)
            ElseIf inSection AndAlso l.Contains("=") AndAlso l.Substring(0, l.IndexOf("="c)).Trim().Equals(key, StringComparison.OrdinalIgnoreCase) Then
                Return i
            End If
        Next
        Return -1
    End Function

    ' user32: there is one desktop and no foreign foreground thread here, so the form's own
    ' Activate does the work; these only answer as user32 does for the calling thread.
    Public Shared Function AttachThreadInput(ByVal idAttach As Integer, ByVal idAttachTo As Integer, ByVal fAttach As Boolean) As Boolean
        Return True
    End Function

    Public Shared Function GetForegroundWindow() As IntPtr
        Return IntPtr.Zero
    End Function

    Public Shared Function GetWindowThreadProcessId(ByVal hwnd As IntPtr, ByRef lpdwProcessId As Integer) As Integer
        lpdwProcessId = Process.GetCurrentProcess().Id
        Return Threading.Thread.CurrentThread.ManagedThreadId
    End Function

    Public Shared Sub mouse_event(ByVal dwFlags As Integer, ByVal dx As Integer, ByVal dy As Integer, ByVal cButtons As Integer, ByVal dwExtraInfo As Integer)
    End Sub
End Class
