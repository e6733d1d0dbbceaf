''' <summary>
''' The editor's main form (MyApplication makes it so; closing it ends the program). It is never
''' seen: once Startup has run it opens the file given on the command line, or else shows the
''' file navigator, and stays hidden until it is closed.
''' </summary>
Public Class FrmStart
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.ShowInTaskbar = False
        Me.FormBorderStyle = FormBorderStyle.None
        Me.Size = New Size(0, 0)
    End Sub

    Private Sub FrmStart_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Visible = False
        If g_strOpenFile <> "" Then
            frm_FileNavi.fileOpen(sender, e, g_strOpenFile)
        Else
            frm_FileNavi.Show()
        End If
    End Sub
End Class
