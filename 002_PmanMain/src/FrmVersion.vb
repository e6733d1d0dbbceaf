''' <summary>
''' Fills the version dialog's caption, labels, button and font from resource strings through rm
''' when it loads, and reads the version number from Application.ProductVersion. The OK button hides
''' the dialog rather than closing it, then brings FrmPatternManager to the front.
''' </summary>
Public Class FrmVersion
    Private Sub frmVersion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = rm.getString("VER1")
        Label1.Text = (rm.getString(g_Title))
        Label2.Text = "Version " & Application.ProductVersion
        Label3.Text = rm.getString("VER2")
        Label4.Text = rm.getString("VER3")
        Button1.Text = rm.getString("OK_F")
        Me.Font = New Font(rm.getString("FONT_DEF").ToString, 9)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Hide()
        ' Setting TopMost around Activate pulls the main form above other windows, then restores
        ' its normal stacking.
        FrmPatternManager.TopMost = True
        FrmPatternManager.Activate()
        FrmPatternManager.TopMost = False
    End Sub
End Class
