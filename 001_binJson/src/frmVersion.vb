''' <summary>
''' Fills the form's caption, labels and OK button with text looked up by key through rm.getString,
''' shows the application's product version, and sets a 9-point font whose name comes from key
''' FONT_DEF; the OK button sets DialogResult to OK before hiding, which ends ShowDialog.
''' </summary>
Public Class frmVersion
    Private Sub frmVersion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = rm.getString("M_004_0100")
        Label1.Text = rm.getString("TITLE_L")
        Label2.Text = "Version " & Application.ProductVersion
        Label3.Text = rm.getString("M_004_0101")
        Label4.Text = rm.getString("M_004_0102")
        btn_OK.Text = rm.getString("OK_F")
        Me.Font = New Font(rm.getString("FONT_DEF").ToString, 9)
    End Sub

    Private Sub btn_OK_Click(sender As System.Object, e As System.EventArgs) Handles btn_OK.Click
        ' Ends ShowDialog: under Mono, hiding a modal form alone leaves the main window disabled.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub
End Class
