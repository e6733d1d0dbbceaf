''' <summary>
''' Plain stand-in for P-Viewer.exe (the log viewer) and Pman.exe (monitor and function settings),
''' programs of the product that are not in this source. Its window shows the program's name and
''' the arguments it was started with.
''' </summary>
Module StandIn
    Sub Main(ByVal args As String())
        Dim frm As New Form With {.Text = IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath), .ClientSize = New Size(360, 120)}
        frm.Controls.Add(New Label With {.Dock = DockStyle.Fill, .Text = frm.Text & " (stand-in)" & vbCrLf & "Arguments: " & String.Join(" ", args)})
        Application.Run(frm)
    End Sub
End Module
