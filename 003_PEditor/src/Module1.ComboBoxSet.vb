' Selects the ComboBox item whose text exactly matches the given string, or selects the first item
' when the string is empty or equals g_strNothing, and returns True only when that call changed or
' confirmed a new selection.
Option Explicit On
Option Strict On
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Xml.Serialization
Imports P_Editor.ImageProcess
Imports P_Editor.INIAPI
Imports P_Editor.Parts

Partial Public Module Module1
    '----------------------------------------------------------------------------------------------
    '   定数
    '----------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------
    '   共通処理
    '----------------------------------------------------------------------------------------------
    '↓2011.02.16-------------------------------------------------------------------------------------
    '   Comboboxのデータを設定する
    '   引数
    '       objCmb  : 設定先Comboboxへの参照
    '       strData : 設定データ
    '   戻り値
    '       True    : 正常終了
    '       Flase   : Combo内に設定するデータがない
    '------------------------------------------------------------------------------------------------
    Public Function ComboBoxSetTest(ByVal objCmb As System.Windows.Forms.ComboBox, ByVal strData As String) As Boolean
        Try
            '2013.06.21 Nothingが登録されている場合Index=0に設定 -------------------------------↓
            If strData <> "" AndAlso strData <> g_strNothing Then
                If objCmb.Text <> strData Then
                    ' FindStringExact gives -1 when no item matches, which clears the selection;
                    ' with items "A","B" and strData "C", SelectedIndex becomes -1 and the
                    ' function returns False.
                    objCmb.SelectedIndex = objCmb.FindStringExact(strData)
                    Return objCmb.SelectedIndex <> -1
                End If
            Else
                ' An empty string or g_strNothing maps to index 0; if index 0 is already selected
                ' nothing changes and the function falls through to False.
                If objCmb.SelectedIndex <> 0 Then
                    ' On a ComboBox with no items this assignment throws, which the handler below
                    ' catches.
                    objCmb.SelectedIndex = 0
                    Return True
                End If
            End If
            '2013.06.21 Nothingが登録されている場合Index=0に設定 -------------------------------↑

        Catch ex As Exception
            ' Errors are shown in a warning box instead of being rethrown, so callers only ever
            ' see False.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        ' False also means the selection was left unchanged or setting it threw.
        Return False
    End Function
End Module
