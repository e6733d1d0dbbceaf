''' <summary>
''' A dialog that edits a refrigeration setting passed in and returned through Me.Tag, which holds
''' either the AUTO_F resource string or a comma-separated list of per-unit values. On Load,
''' DispInfSet sets captions and fills four combo boxes, then DispRefData selects items from the
''' incoming Tag. OK calls GetRefData to rebuild Tag before closing with DialogResult.OK. Switching
''' the radio buttons resets or reloads the selections. PGDataType must be set before the form
''' loads, because Mta changes the captions and keeps every combo disabled.
''' </summary>
Public Class FrmRefSet
    Private Ref_H(3) As Label
    Private Ref(3) As ComboBox
    ''' <summary>
    ''' The default Max matches neither Mta branch, so the normal manual captions and enabling apply
    ''' unless the caller sets it.
    ''' </summary>
    Public PGDataType As enmPGDATA_TYPE = enmPGDATA_TYPE.Max
    Private Sub FrmRefSet_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        DispInfSet()
        DispRefData()
        Me.Font = New Font(rm.getString("FONT_DEF").ToString(), 9)
    End Sub
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Try
            ' If GetRefData throws, the exception is caught, a warning is shown and the dialog
            ' stays open.
            GetRefData()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DispInfSet()

        ' [冷凍設定]
        Me.grb_RefSet.Text = rm.getString("REF_SET")
        Me.opt_RefSet_Auto.Text = rm.getString("REF_AUTO")
        If PGDataType = enmPGDATA_TYPE.Mta Then
            Me.opt_RefSet_Manu.Text = rm.getString("REF_STOP")
            Me.grb_RefManu.Text = rm.getString("REF_STOPSET")
        Else
            Me.opt_RefSet_Manu.Text = rm.getString("REF_MANU")
            Me.grb_RefManu.Text = rm.getString("REF_MANUSET")
        End If

        ' [冷凍設定]の手動設定
        For i As Integer = 0 To 3
            ' The arrays let later loops index each unit, so the form must contain controls named
            ' Lab_Ref1 to Lab_Ref4 and cmb_Ref1 to cmb_Ref4.
            Ref_H(i) = CType(GetControl(Me, "Lab_Ref" & (i + 1).ToString), Label)
            Ref(i) = CType(GetControl(Me, "cmb_Ref" & (i + 1).ToString), ComboBox)
        Next
        For i As Integer = 0 To 3
            Ref_H(i).Text = rm.getString("REF") & (i + 1).ToString
        Next

        '冷凍設定コンボボックスアイテム追加
        For i As Integer = 0 To 3
            ' Index 0 is blank, so value j sits at index j - lngRefMin + 1. For example, min -5
            ' and max 5 give 12 items, with 0 at index 6 shown as OFF_F.
            Ref(i).Items.Add("")
            For j As Integer = CInt(g_PgmData1.HedDBInf.lngRefMin) To CInt(g_PgmData1.HedDBInf.lngRefMax)
                If j = 0 Then
                    Ref(i).Items.Add(rm.getString("OFF_F"))
                Else
                    Ref(i).Items.Add(j.ToString)
                End If
            Next
            Ref(i).SelectedIndex = 0
            Ref_H(i).Enabled = False
            Ref(i).Enabled = False
        Next

        ' Only the first lngRefCnt units become editable. In Mta mode all four stay disabled.
        If PGDataType <> enmPGDATA_TYPE.Mta Then
            For i As Integer = 0 To g_PrgInit.PrgInit.lngRefCnt - 1
                Ref_H(i).Enabled = True
                Ref(i).Enabled = True
            Next
        End If
        ' The handlers are attached before DispRefData sets a radio button, so that initial
        ' selection also runs RefSet_CheckedChanged.
        AddHandler Me.opt_RefSet_Auto.CheckedChanged, AddressOf RefSet_CheckedChanged
        AddHandler Me.opt_RefSet_Manu.CheckedChanged, AddressOf RefSet_CheckedChanged
        Me.OK_Button.Text = rm.getString("OK_F")
        Me.Cancel_Button.Text = rm.getString("CANCEL")
    End Sub
    Private Sub DispRefData()
        ' An empty Tag or AUTO_F means automatic. Anything else is parsed as per-unit values.
        If Me.Tag <> "" AndAlso Me.Tag <> rm.getString("AUTO_F") Then
            Dim tmp() As String
            Me.opt_RefSet_Manu.Checked = True
            Me.grb_RefManu.Enabled = True
            tmp = Tag.Split(",")
            Dim i As Integer
            For i = 0 To tmp.Length - 1
                ' Values beyond lngRefCnt are ignored.
                If i >= g_PrgInit.PrgInit.lngRefCnt Then
                    Exit Sub
                End If
                ' GetRefSetIndex turns each token into an item index, using the same min and max
                ' that filled the list.
                Ref(i).SelectedIndex = GetRefSetIndex(tmp(i), CInt(g_PgmData1.HedDBInf.lngRefMin), CInt(g_PgmData1.HedDBInf.lngRefMax))
            Next
        Else
            Me.opt_RefSet_Auto.Checked = True
            Me.grb_RefManu.Enabled = False
            For i As Integer = 0 To g_PrgInit.PrgInit.lngRefCnt - 1
                Ref(i).SelectedIndex = 0
            Next
        End If
    End Sub
    Private Sub GetRefData()
        Dim strRefSet As String
        If opt_RefSet_Auto.Checked = True Then
            strRefSet = rm.getString("AUTO_F")
        Else
            strRefSet = ""
            Dim tmp As String
            For i As Integer = 0 To g_PrgInit.PrgInit.lngRefCnt - 1
                ' The displayed text is stored, so a zero is saved as the OFF_F string, not "0".
                tmp = Ref(i).Items(Ref(i).SelectedIndex)
                If tmp = "" Then
                    ' A blank selection falls back to the first real item, which is lngRefMin or
                    ' OFF_F when the minimum is 0.
                    tmp = Ref(i).Items(1) 'RefMinの値を入れる
                End If
                strRefSet = strRefSet & tmp & ","
            Next
            ' Drops the trailing comma. For example, "3,OFF,5," becomes "3,OFF,5".
            strRefSet = Microsoft.VisualBasic.Left(strRefSet, strRefSet.Length - 1)
        End If
        Me.Tag = strRefSet
    End Sub
    Private Sub RefSet_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Me.opt_RefSet_Auto.Checked = True Then
                Me.grb_RefManu.Enabled = False
                For i As Integer = 0 To g_PrgInit.PrgInit.lngRefCnt - 1
                    Ref(i).SelectedIndex = 0
                Next
            Else
                Me.grb_RefManu.Enabled = True
                If PGDataType = enmPGDATA_TYPE.Mta Then
                    ' In Mta mode, choosing manual overwrites Tag, so every unit is reloaded from
                    ' "OFF".
                    Me.Tag = "OFF,OFF,OFF,OFF"
                End If
                '冷凍機運転：冷凍設定あり
                If Me.Tag <> "" AndAlso Me.Tag <> rm.getString("AUTO_F") Then

                    Dim tmp() As String
                    tmp = Tag.Split(",")
                    Dim i As Integer
                    For i = 0 To tmp.Length - 1
                        If i >= g_PrgInit.PrgInit.lngRefCnt Then
                            Exit For
                        End If
                        Ref(i).SelectedIndex = GetRefSetIndex(tmp(i), CInt(g_PgmData1.HedDBInf.lngRefMin), CInt(g_PgmData1.HedDBInf.lngRefMax))
                    Next
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
End Class
