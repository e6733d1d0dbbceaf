''' <summary>
''' Dialog for a change rate: OK records undo data through Mdl_GraphEditTri and then closes with OK,
''' Cancel closes without doing so, and loading fills the captions and font from rm resource
''' strings.
''' </summary>
Public Class frmPgmGraphRate


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' If SetUndo throws, a warning is shown and the dialog stays open with no DialogResult
        ' set.
        Try
            ' Undo用データの作成
            Call Mdl_GraphEditTri.SetUndo()

            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Cancel skips SetUndo, so no undo data is recorded.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmPgmGraphInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' If a lookup or the font creation fails, a warning is shown and the steps after it are
        ' not run.
        Try
            ' 文字列設定
            Me.Text = rm.getString("CHANGE_RATE") & rm.getString("RANGE")
            ' Unlike the other captions, the OK caption is fixed text rather than an rm string.
            OK_Button.Text = "OK"
            Cancel_Button.Text = rm.getString("CANCEL")
            Lab_Rate.Text = rm.getString("CHANGE_RATE")

            ' フォント設定
            Me.Font = New System.Drawing.Font(rm.getString("FONT_DEF").ToString(), CSng(9))
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub ChangeRate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RateUpDown.ValueChanged

    End Sub
End Class
