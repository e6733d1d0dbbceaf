''' <summary>
''' Dialog that fills three labels when it loads: Label1 from an rm.getString lookup keyed by
''' "M_000_0000", Label2 with the company name and Label3 with the product version. The OK button
''' sets DialogResult.OK and closes the dialog.
''' </summary>
Public Class bjver

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Application.ProductVersion and CompanyName come from the executing assembly's attributes, so
    ''' changing what this dialog shows means changing those attributes rather than this method.
    ''' </summary>
    Private Sub bjver_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strVer As String
        Dim strName As String
        Dim strCompany As String
        Dim strCopyright As String
        Dim strComments As String

        'プロパティから情報を取得する
        strVer = Application.ProductVersion
        strName = Application.ProductName
        strCompany = Application.CompanyName
        strComments = "-"
        strCopyright = "-"

        Label1.Text = rm.getString("M_000_0000")
        Label2.Text = strCompany
        Label3.Text = strVer
    End Sub

End Class
