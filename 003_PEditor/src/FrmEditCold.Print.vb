' Runs the cold-chamber settings dialog for the program editor, prints the current program on one
' page, and handles the language and version menus. FrmInitColdShow can reload the dialog from the
' file header through SetFrmInitCold, then shows it and either keeps the user's choices or
' restores the earlier ones. From those choices it sets this form's input limits, which panels are
' enabled, which TSA/TSD control variants are used, and the initial exposure-pattern index. The
' IsSetFrmInitCold flag asks for that reload and is cleared after each showing. The PrintPage
' handler prints a header and then passes each form section to DrawString, which prints only
' enabled controls and moves a shared line position down the page.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports System.IO

Partial Public Class FrmEditCold
	Inherits System.Windows.Forms.Form

#Region "冷却槽設定Load"
	''' <summary>
	''' 冷却槽設定　画面初回表示時の処理
	''' </summary>
	''' <remarks></remarks>
	Private Sub FrmInitColdShow()
		' The header is read once here. The cancel branch uses its d_type to work out the
		' profile-only flag, because the dialog's radio buttons may have been changed during the
		' session.
		Dim uComm As UpgmFile._UPGM_FILE_HEAD = _UpgmFile.r.header

		' When the flag is set, the dialog is loaded again from the file header before it is
		' shown. Otherwise it keeps the state from its last showing.
		If IsSetFrmInitCold = True Then
			SetFrmInitCold()
		End If

		With _FrmInitCold
			' Every setting is saved before the dialog opens so that a cancel can undo whatever
			' the user changed. The values are held as Object and written back later through late
			' binding, which works because Option Strict is Off.
			Dim pre_s As Object = .rdb_TSA.Checked
			Dim pre_d As Object = .rdb_TSD.Checked
			Dim pre_e As Object = .rdb_TSE.Checked
			Dim pre_b As Object = .rdb_TSB.Checked
			Dim pre_all As Object = .rdb_全項目.Checked
			Dim pre_pro As Object = .rdb_プロファイルのみ.Checked
			Dim pre_2z As Object = .rdb_2ゾーン.Checked
			Dim pre_3z As Object = .rdb_3ゾーン.Checked
			Dim pre_sam As Object = .Echk_試料温度制御.Checked
			Dim pre_mon As Object = .Echk_試料温度モニタ.Checked
			Dim pre_mont As Object = .Echk_試料温度モニター3点増設.Checked
			Dim pre_spt As Object = .Echk_補助冷却.Checked
			Dim pre_pre_min As Object = .Ntxt_予熱温度下限.Value
			Dim pre_pre_max As Object = .Ntxt_予熱温度上限.Value
			Dim pre_high_min As Object = .Ntxt_高温さらし温度下限.Value
			Dim pre_high_max As Object = .Ntxt_高温さらし温度上限.Value
			Dim pre_low_min As Object = .Ntxt_低温さらし温度下限.Value
			Dim pre_low_max As Object = .Ntxt_低温さらし温度上限.Value
			Dim pre_cool_min As Object = .Ntxt_予冷温度下限.Value
			Dim pre_cool_max As Object = .Ntxt_予冷温度上限.Value

			' GUI Language
			Dim strt As FrmInitCold.INITCOLD_STARTPARA
			' The language flag comes from whether the English menu item is enabled, so the dialog
			' is drawn in the same language as this form.
			strt.isLangJ = TSM_Language_E.Enabled

			.ShowDialog(Me, strt)

			Dim bTSP As Boolean
			' bTSP means "profile only". After OK it comes from the dialog. After a cancel it
			' comes from the header (d_type 0 means all items, and anything else counts as profile
			' only). The restored radio buttons are not used for it.
			If Windows.Forms.DialogResult.OK = .DialogResult Then
				' OKなら冷却槽設定画面の設定を反映
				bTSP = .rdb_プロファイルのみ.Checked
			Else
				' キャンセルなら冷却槽設定画面の設定を元に戻す
				bTSP = uComm.d_type <> 0
				.rdb_TSA.Checked = pre_s
				.rdb_TSD.Checked = pre_d
				.rdb_TSE.Checked = pre_e
				.rdb_TSB.Checked = pre_b
				.rdb_全項目.Checked = pre_all
				.rdb_プロファイルのみ.Checked = pre_pro
				.rdb_2ゾーン.Checked = pre_2z
				.rdb_3ゾーン.Checked = pre_3z
				.Echk_試料温度制御.Checked = pre_sam
				.Echk_試料温度モニタ.Checked = pre_mon
				.Echk_試料温度モニター3点増設.Checked = pre_mont
				.Echk_補助冷却.Checked = pre_spt
				.Ntxt_予熱温度下限.Value = pre_pre_min
				.Ntxt_予熱温度上限.Value = pre_pre_max
				.Ntxt_高温さらし温度下限.Value = pre_high_min
				.Ntxt_高温さらし温度上限.Value = pre_high_max
				.Ntxt_低温さらし温度下限.Value = pre_low_min
				.Ntxt_低温さらし温度上限.Value = pre_low_max
				.Ntxt_予冷温度下限.Value = pre_cool_min
				.Ntxt_予冷温度上限.Value = pre_cool_max
			End If

			' マスクフォームの再表示
			_FormMask()
			' 入力範囲の上限・下限を設定
			Ntxt_予熱温度.Maximum = .Ntxt_予熱温度上限.Value
			' The dialog's upper limits cap the high-side inputs and its lower limits floor the
			' low-side inputs. For example, an upper preheat limit of 100 makes 100 the largest
			' preheat value this form accepts.
			Ntxt_高温さらし温度.Maximum = .Ntxt_高温さらし温度上限.Value
			Ntxt_低温さらし温度.Minimum = .Ntxt_低温さらし温度下限.Value
			Ntxt_予冷温度.Minimum = .Ntxt_予冷温度下限.Value

			' Panels are enabled by program type only in all-items mode. In profile-only mode
			' their enabled state is left as it was.
			If _FrmInitCold.rdb_全項目.Checked Then
				' 選択項目による使用不能
				Pnl_前処理.Enabled = .rdb_TSA.Checked
				Pnl_後処理.Enabled = .rdb_TSA.Checked
				Pnl_センサー位置.Enabled = Not .rdb_TSB.Checked
				Pnl_エコ運転.Enabled = .rdb_TSA.Checked
				Pnl_節約運転.Enabled = .rdb_TSD.Checked OrElse .rdb_TSE.Checked OrElse .rdb_TSB.Checked
				Pnl_参照センサー.Enabled = .rdb_TSA.Checked
				' The end condition stays available unless the program is TSA and profile-only at
				' the same time.
				Pnl_終了条件.Enabled = (False = bTSP) OrElse (.rdb_TSA.Checked = False)
				Pnl_試験中断.Enabled = Not .rdb_TSA.Checked
				Pnl_試験中断サイクル数.Enabled = Not .rdb_TSA.Checked
				Pnl_試験中断時の常温戻し.Enabled = .rdb_TSD.Checked
				grb_除霜.Enabled = Not .rdb_TSB.Checked
				' Options need all-items mode and a type other than TSB. The sample-temperature
				' monitor group also needs TSA with monitoring checked in the dialog.
				grb_オプション.Enabled = (False = bTSP) AndAlso (Not .rdb_TSB.Checked)
				grb_試料温度モニター.Enabled = (False = bTSP) AndAlso (.rdb_TSA.Checked) AndAlso (.Echk_試料温度モニタ.Checked)
				grb_試料温度トリガー.Enabled = .rdb_TSD.Checked
				Pnl_補助冷却.Enabled = .Echk_補助冷却.Checked

			End If

			' プログラムタイプにより参照するコントロールを切り替え
			grb_試料温度モニタ = IIf(.rdb_TSA.Checked, grb_試料温度モニター, grb_試料温度トリガー)
			' These shared fields point at either the TSA or the TSD copy of each control, so
			' later code and printing work through one name. Every type other than TSA uses the
			' TSD copies. IIf returns Object, and the assignment to a control field works only
			' because strict typing is off.
			Ecmb_トリガー機能 = IIf(.rdb_TSA.Checked, Ecmb_トリガー機能_TSA, Ecmb_トリガー機能_TSD)
			lab_トリガー条件 = IIf(.rdb_TSA.Checked, lab_トリガー条件_TSA, lab_トリガー条件_TSD)
			Ecmb_トリガー条件 = IIf(.rdb_TSA.Checked, Ecmb_トリガー条件_TSA, Ecmb_トリガー条件_TSD)
			lab_センサー = IIf(.rdb_TSA.Checked, lab_センサー_TSA, lab_センサー_TSD)
			Ecmb_センサー = IIf(.rdb_TSA.Checked, Ecmb_センサー_TSA, Ecmb_センサー_TSD)
			lab_強制さらし移行時間 = IIf(.rdb_TSA.Checked, lab_強制さらし移行時間_TSA, lab_強制さらし移行時間_TSD)
			Ttxt_強制さらし移行時間 = IIf(.rdb_TSA.Checked, Ttxt_強制さらし移行時間_TSA, Ttxt_強制さらし移行時間_TSD)
			lab_分 = IIf(.rdb_TSA.Checked, lab_分_TSA, lab_分_TSD)

			' 初期さらしパターンのインデックスを取得
			init_pgm_index = IIf(.rdb_TSA.Checked, _UpgmFile.TSA_init_pgm_index, IIf(.rdb_TSD.Checked, _UpgmFile.TSD_init_pgm_index, IIf(.rdb_TSE.Checked, _UpgmFile.TSE_init_pgm_index, IIf(.rdb_TSB.Checked, _UpgmFile.TSB_init_pgm_index, _UpgmFile.r.header.init_pgm_index))))

			' Label text and file values are loaded after the aliases are switched, so they reach
			' the controls for the chosen type. The two event handlers are then called directly to
			' bring dependent fields up to date.
			LoadLabelText()
			SetUpgmValue()
			' 常温さらし時間
			Ttxt_常温さらし時間_Leave("", New System.EventArgs())

			If Ecmb_試験中断.Enabled = True Then
				' 試験中断
				Ecmb_試験中断_SelectedIndexChanged("", New System.EventArgs())
			End If
		End With

		' Clearing the flag means the next showing keeps the dialog's current state unless
		' something sets the flag again.
		IsSetFrmInitCold = False
		Return
	End Sub
#End Region


#Region "冷却槽設定画面再表示"

	''' <summary>
	''' 冷却槽設定　画面再表示の処理
	''' </summary>
	''' <remarks></remarks>
	Private Sub SetFrmInitCold()
		' Copies the file header into the dialog's controls. Pattern type values 0 to 3 select
		' TSA, TSD, TSE or TSB. Any other value leaves all four unchecked.
		Dim uComm As UpgmFile._UPGM_FILE_HEAD = _UpgmFile.r.header
		With _FrmInitCold
			' プログラムタイプ
			.rdb_TSA.Checked = uComm.d_pattern_type = 0
			.rdb_TSD.Checked = uComm.d_pattern_type = 1
			.rdb_TSE.Checked = uComm.d_pattern_type = 2
			.rdb_TSB.Checked = uComm.d_pattern_type = 3

			' Only program types that the file has initial data for can be picked.
			.rdb_TSA.Enabled = _UpgmFile.TSAinit
			.rdb_TSD.Enabled = _UpgmFile.TSDinit
			.rdb_TSE.Enabled = _UpgmFile.TSEinit
			.rdb_TSB.Enabled = _UpgmFile.TSBinit

			.rdb_全項目.Checked = uComm.d_type = 0
			.rdb_プロファイルのみ.Checked = uComm.d_type = 1
			.rdb_2ゾーン.Checked = uComm.d_chamber_type_d = 0
			.rdb_3ゾーン.Checked = uComm.d_chamber_type_d = 1

			' The three sample-temperature checkboxes all take the same header field
			' d_pgm_data_info. Auxiliary cooling uses d_ref_data.
			.Echk_試料温度制御.Value = uComm.d_pgm_data_info
			.Echk_試料温度モニタ.Value = uComm.d_pgm_data_info
			.Echk_試料温度モニター3点増設.Value = uComm.d_pgm_data_info
			.Echk_補助冷却.Value = uComm.d_ref_data

			' 設定可能な温度範囲
			With .Ntxt_予熱温度下限
				.Value = uComm.base_sv_min(0, 2)
			End With
			'高温側を限定
			With .Ntxt_予熱温度上限
				' The lower limit of the range is applied before the upper value is assigned. This
				' keeps the upper-limit box bounded below by the lower limit (column 2 holds
				' preheat, 0 holds high exposure).
				.Minimum = uComm.base_sv_min(0, 2)
				.Value = uComm.base_sv_max(0, 2)
			End With

			With .Ntxt_高温さらし温度下限
				.Value = uComm.base_sv_min(0, 0)
			End With
			'高温側を限定
			With .Ntxt_高温さらし温度上限
				.Minimum = uComm.base_sv_min(0, 0)
				.Value = uComm.base_sv_max(0, 0)
			End With

			'低温側を限定
			With .Ntxt_低温さらし温度下限
				' On the low side the order is the other way round. The lower-limit box is capped
				' by the upper value first (row 1 holds low exposure, column 3 holds precooling).
				.Maximum = uComm.base_sv_max(1, 0)
				.Value = uComm.base_sv_min(1, 0)
			End With
			With .Ntxt_低温さらし温度上限
				.Value = uComm.base_sv_max(1, 0)
			End With

			'低温側を限定
			With .Ntxt_予冷温度下限
				.Maximum = uComm.base_sv_max(0, 3)
				.Value = uComm.base_sv_min(0, 3)
			End With
			With .Ntxt_予冷温度上限
				.Value = uComm.base_sv_max(0, 3)
			End With

			' Profile-only mode locks the program type completely. This overrides the enabling
			' above, which is based on the init flags.
			If .rdb_プロファイルのみ.Checked Then
				.rdb_TSA.Enabled = False
				.rdb_TSD.Enabled = False
				.rdb_TSE.Enabled = False
				.rdb_TSB.Enabled = False
			End If
		End With
		Etxt_パターン名称.Focus()

		Return
	End Sub

#End Region


#Region "TSM_Help_Ver_Click"
	Private Sub TSM_Help_Ver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Help_Ver.Click
		Try
			'バージョン情報
			FrmVersion.ShowDialog()
		Catch ex As Exception
			MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		End Try
	End Sub

#End Region

#Region "TSM_Language_J_Click"
	Private Sub TSM_Language_J_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Language_J.Click
		LanguageSet(sender, e, enmLANG.Japanese)
	End Sub
#End Region

#Region "TSM_Language_E_Click"
	Private Sub TSM_Language_E_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Language_E.Click
		LanguageSet(sender, e, enmLANG.English)
	End Sub
#End Region


#Region "LanguageSet"
	Private Sub LanguageSet(ByVal sender As System.Object, ByVal e As System.EventArgs, ByVal lngLang As enmLANG)
		' Button2 (Cancel) is the default button, so pressing Enter without reading the message
		' does not restart the application.
		If DialogResult.Cancel = MessageBox.Show(rm.getString("T_LANGUAGE_CHG"), rm.getString("TAITL"), MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) Then
			Exit Sub
		End If

		' The chosen language is saved before the restart so that the new process starts up in it.
		g_PrgInit.PrgInit.lngLang = lngLang
		g_PrgInit.SaveInit_LanguageInf()
		g_PrgInit.SetLanguage()

		' 作成した全てのフォームを閉じる。
		For Each frm As Form In New ArrayList(System.Windows.Forms.Application.OpenForms)
			' The loop runs over a copy of OpenForms because closing a form removes it from that
			' collection during enumeration. This form is skipped and closed last, just before the
			' restart.
			If frm Is Me Then
				' 何もしない
			Else
				frm.Close()
			End If
		Next

		' 現在のフォームを閉じる。
		Me.Close()

		' アプリケーションを再起動する。
		System.Windows.Forms.Application.Restart()

	End Sub
#End Region


#Region "cmd_Save_Click"
	Private Sub cmd_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Save.Click
		tsmFile_Save_Click(sender, e)
	End Sub
#End Region

	Private Sub cmd_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Print.Click
		Try
			' 印刷設定PrinterSettings　用紙サイズはA4固定
			Dim psize As Drawing.Printing.PaperKind = Drawing.Printing.PaperKind.A4

			' 余白
			Dim pmar As Drawing.Printing.Margins = PrintDocument1.PrinterSettings.DefaultPageSettings.Margins
			' Margins are in hundredths of an inch, so each side is a quarter inch.
			pmar.Left = 25
			pmar.Top = 25
			pmar.Right = 25
			pmar.Bottom = 25

			' 用紙サイズ設定
			Dim pspc As Drawing.Printing.PaperSize

			' A4 is applied only if the printer lists it. Otherwise the paper size stays as it
			' was. If several entries report A4, the last one found wins.
			For Each pspc In PrintDocument1.PrinterSettings.PaperSizes
				If pspc.Kind = psize Then
					'設定する
					PrintDocument1.DefaultPageSettings.PaperSize = pspc
					' 用紙方向 縦向き
					PrintDocument1.DefaultPageSettings.Landscape = False
				End If
			Next pspc

			' PrinterSettings設定
			PrintDialog1.Document = PrintDocument1

			' 印刷範囲(ページ指定した場合、[ページ]が選択状態になる)
			' ＯＦＦ
			PrintDialog1.AllowSomePages = False
			' 印刷先ファイル選択を無効
			PrintDialog1.AllowPrintToFile = False

			' 印刷実行(ダイアログ表示)
			If PrintDialog1.ShowDialog() = DialogResult.OK Then
				' 印刷方向 縦向き
				PrintDocument1.DefaultPageSettings.Landscape = False
				' 印刷実行
				PrintDocument1.Print()
			End If
		Catch ex As Exception
			MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		End Try
	End Sub

	Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

		' Every line uses one 7-point font. As an example, a font height of 11 gives a line step
		' of CInt(16.5) = 16 (banker's rounding), and the indent step is 7 × 4 = 28.
		Dim s As New PRINT_SETTING
		' 物理フォントを定義
		s.objFont = New Font(rm.GetString("FONT").ToString(), 7)
		' 文字列の整列
		s.strFmt = New StringFormat()
		' ページ印字位置
		s.line = 0
		' 次の印字行までのオフセット
		s.lineOffset = CInt(s.objFont.Height * 1.5)
		' 次の印字列までのオフセット(インデント)
		s.columnOffset = CInt(s.objFont.Size * 4)
		' PrintPageEventArges
		s.e = e

		Dim str As String
		' 用紙余白の描画領域（四角）
		Dim rc As Rectangle = e.MarginBounds
		' 余白内の中央位置 : センタリング設定時の印字位置
		Dim center As Double = (rc.Left + rc.Right) / 2

		' 中央揃え
		s.strFmt.Alignment = StringAlignment.Center
		' タイトル
		str = rm.getString("C_PATTERNMANAGER_PROGRAM_EDITOR")
		' 印字
		e.Graphics.DrawString(str, s.objFont, Brushes.Black, center, rc.Top / 2, s.strFmt)

		' 右端合わせ
		s.strFmt.Alignment = StringAlignment.Far
		' 作成日 yyyy/mm/dd
		str = Now().ToString("yyyy/MM/dd")
		' 印字
		e.Graphics.DrawString(str, s.objFont, Brushes.Black, rc.Right, rc.Top / 2, s.strFmt)

		' 左端合わせ
		s.strFmt.Alignment = StringAlignment.Near
		' ファイル名 
		str = rm.getString("C_FILE_NAME") & " : " & Path.GetFileName(_fileName)
		' 印字
		e.Graphics.DrawString(str, s.objFont, Brushes.Black, rc.Left, rc.Top + s.line, s.strFmt)

		' 次の行の印字する位置のオフセットを設定
		s.line += s.lineOffset

		' DrawString moves s.line down only when it actually prints something. Rows for disabled
		' controls therefore leave no gap.
		DrawString(New String() {lab_パターン名称.Text, lab_パターン番号.Text}, New Object() {Etxt_パターン名称, Ntxt_パターン番号}, New String() {}, s, 0)
		DrawString(New String() {lab_備考.Text}, New Object() {txt_備考}, New String() {}, s, 0)


		' An extra line step before each group heading leaves a blank line between sections.
		s.line += s.lineOffset
		DrawString(New String() {}, New Object() {grb_基本条件}, New String() {}, s, 0)
		DrawString(New String() {lab_予熱.Text}, New Object() {Ecmb_予熱, Ntxt_予熱温度}, New String() {"", "℃"}, s, 1)
		DrawString(New String() {}, New Object() {rdb_高温開始, rdb_低温開始}, New String() {}, s, 1)
		DrawString(New String() {lab_高温さらし.Text}, New Object() {Ntxt_高温さらし温度, Ttxt_高温さらし時間}, New String() {"℃"}, s, 1)
		DrawString(New String() {lab_常温さらし.Text}, New Object() {Ttxt_常温さらし時間}, New String() {}, s, 1)
		DrawString(New String() {lab_低温さらし.Text}, New Object() {Ntxt_低温さらし温度, Ttxt_低温さらし時間}, New String() {"℃"}, s, 1)
		DrawString(New String() {lab_サイクル数.Text}, New Object() {Ntxt_サイクル数}, New String() {lab_サイクル数_回.Text}, s, 1)
		DrawString(New String() {lab_予冷.Text}, New Object() {Ecmb_予冷, Ntxt_予冷温度}, New String() {"", "℃"}, s, 1)

		s.line += s.lineOffset
		DrawString(New String() {}, New Object() {grb_詳細条件}, New String() {}, s, 0)
		DrawString(New String() {lab_センサー位置.Text}, New Object() {Ecmb_センサー位置}, New String() {}, s, 1)

		' The eco line is built by hand because it joins two checkboxes. Both checked prints
		' "preheat／precool", one checked prints that one alone, and none prints the OFF text.
		str = ""
		str = IIf(Echk_エコ運転予熱.Checked, Echk_エコ運転予熱.Text, "")
		str &= IIf(Echk_エコ運転予冷.Checked, IIf(Echk_エコ運転予熱.Checked, "／" & Echk_エコ運転予冷.Text, Echk_エコ運転予冷.Text), "")
		' The eco line is printed whether or not its panel is enabled, unlike the rows that go
		' through DrawString.
		If str = "" Then
			str = rm.getString("C_OFF_0")
		End If
		str = lab_エコ運転.Text & " : " & str
		e.Graphics.DrawString(str, s.objFont, Brushes.Black, rc.Left + s.columnOffset, rc.Top + s.line, s.strFmt)


		' 次の行の印字する位置のオフセットを設定
		s.line += s.lineOffset
		DrawString(New String() {lab_節約運転.Text}, New Object() {Ecmb_節約運転}, New String() {}, s, 1)
		DrawString(New String() {lab_さらし制御.Text}, New Object() {Ecmb_さらし制御}, New String() {}, s, 1)
		DrawString(New String() {lab_参照センサー.Text}, New Object() {Ecmb_参照センサー}, New String() {}, s, 1)
		DrawString(New String() {lab_終了条件.Text}, New Object() {Ecmb_終了条件}, New String() {}, s, 1)
		DrawString(New String() {lab_試験中断.Text}, New Object() {Ecmb_試験中断}, New String() {}, s, 1)
		DrawString(New String() {lab_試験中断サイクル数.Text}, New Object() {Ntxt_試験中断サイクル数}, New String() {}, s, 1)
		DrawString(New String() {lab_試験中断時の常温戻し.Text}, New Object() {Ecmb_試験中断時の常温戻し}, New String() {}, s, 1)

		s.line += s.lineOffset
		DrawString(New String() {}, New Object() {grb_除霜}, New String() {}, s, 0)
		DrawString(New String() {lab_除霜モード.Text}, New Object() {Ecmb_除霜モード}, New String() {}, s, 1)
		DrawString(New String() {lab_除霜サイクル数.Text}, New Object() {Ntxt_除霜サイクル数}, New String() {lab_除霜サイクル数_回.Text}, s, 1)
		DrawString(New String() {lab_テストエリア制御.Text}, New Object() {Ecmb_テストエリア制御}, New String() {}, s, 1)

		s.line += s.lineOffset
		DrawString(New String() {}, New Object() {grb_出力}, New String() {}, s, 0)
		DrawString(New String() {lab_タイムシグナル.Text & "1"}, New Object() {Ecmb_タイムシグナル1, Ecmb_タイムシグナルOn1, Ntxt_タイムシグナルOntime1}, New String() {"", "", lab_秒1.Text}, s, 1)
		DrawString(New String() {lab_タイムシグナル.Text & "2"}, New Object() {Ecmb_タイムシグナル2, Ecmb_タイムシグナルOn2, Ntxt_タイムシグナルOntime2}, New String() {"", "", lab_秒2.Text}, s, 1)

		s.line += s.lineOffset
		DrawString(New String() {}, New Object() {grb_全般}, New String() {}, s, 0)
		DrawString(New String() {lab_温度過昇防止.Text}, New Object() {Ntxt_温度過昇防止}, New String() {"℃"}, s, 1)
		DrawString(New String() {lab_温度過冷防止.Text}, New Object() {Ntxt_温度過冷防止}, New String() {"℃"}, s, 1)

		DrawString(New String() {lab_前処理.Text}, New Object() {Ecmb_前処理, Ntxt_前処理温度, Ttxt_前処理時間}, New String() {"", "℃"}, s, 1)

		DrawString(New String() {lab_後処理.Text}, New Object() {Ecmb_後処理, Ntxt_後処理温度, Ttxt_後処理時間}, New String() {"", "℃"}, s, 1)

		s.line += s.lineOffset
		DrawString(New String() {}, New Object() {grb_オプション}, New String() {}, s, 0)
		DrawString(New String() {}, New Object() {grb_試料温度モニタ}, New String() {}, s, 1)
		DrawString(New String() {lab_トリガー機能.Text}, New Object() {Ecmb_トリガー機能}, New String() {}, s, 2)
		DrawString(New String() {lab_トリガー条件.Text}, New Object() {Ecmb_トリガー条件}, New String() {}, s, 2)
		DrawString(New String() {lab_センサー.Text}, New Object() {Ecmb_センサー}, New String() {}, s, 2)
		DrawString(New String() {lab_強制さらし移行時間.Text}, New Object() {Ttxt_強制さらし移行時間}, New String() {lab_分.Text}, s, 2)
		DrawString(New String() {lab_補助冷却.Text}, New Object() {Ecmb_補助冷却}, New String() {}, s, 1)
		' The font and format are disposed only after the last DrawString call, because every call
		' draws with them.
		s.strFmt.Dispose()
		s.objFont.Dispose()
	End Sub

	Private Sub DrawString(ByVal lab() As String, ByVal obj() As Object, ByVal unit() As String, ByRef s As PRINT_SETTING, ByVal intend As Int32)
		Dim rc As Rectangle = s.e.MarginBounds
		Dim str As String = ""
		For i As Int32 = 0 To obj.Length - 1
			Dim tp As Type = obj(i).GetType
			Dim de As Boolean
			' The types are compared exactly, so a subclass of these controls does not match any
			' branch.
			If tp Is GetType(GroupBox) Then
				de = DirectCast(obj(i), GroupBox).Enabled
			ElseIf tp Is GetType(RadioButton) Then
				' A radio button is printed only if it is both enabled and checked, so of a pair
				' only the selected option appears.
				de = (DirectCast(obj(i), RadioButton).Enabled And DirectCast(obj(i), RadioButton).Checked)
			ElseIf tp Is GetType(ExTextBox) Then
				de = DirectCast(obj(i), ExTextBox).Enabled
			ElseIf tp Is GetType(TextBox) Then
				de = DirectCast(obj(i), TextBox).Enabled
			ElseIf tp Is GetType(NumTextBox) Then
				de = DirectCast(obj(i), NumTextBox).Enabled
			ElseIf tp Is GetType(TimeTextBox) Then
				de = DirectCast(obj(i), TimeTextBox).Enabled
			ElseIf tp Is GetType(ExComboBox) Then
				de = DirectCast(obj(i), ExComboBox).Enabled
			End If

			If de = True Then
				' Labels usually exist only for the first object. The next objects are then added
				' without a label.
				If lab.Length > i AndAlso lab(i).Length <> 0 Then
					str &= lab(i) & " : "
				End If
				tp = obj(i).GetType
				If tp Is GetType(GroupBox) Then
					str &= DirectCast(obj(i), GroupBox).Text
				ElseIf tp Is GetType(RadioButton) Then
					str &= DirectCast(obj(i), RadioButton).Text
				ElseIf tp Is GetType(ExTextBox) Then		' ↓ TextBoxではなくExTextBoxに対してTextプロパティを参照する
					str &= DirectCast(obj(i), ExTextBox).Text
				ElseIf tp Is GetType(TextBox) Then
					str &= DirectCast(obj(i), TextBox).Text
				ElseIf tp Is GetType(NumTextBox) Then
					str &= DirectCast(obj(i), NumTextBox).Text
				ElseIf tp Is GetType(TimeTextBox) Then
					str &= DirectCast(obj(i), TimeTextBox).Text
				ElseIf tp Is GetType(ExComboBox) Then
					' For combo boxes the selected item is printed, not the edit text.
					str &= DirectCast(obj(i), ExComboBox).SelectedItem.ToString
				End If
				If unit.Length > i AndAlso unit(i).Length <> 0 Then
					str &= unit(i)
				End If
				' Each printed item is followed by a full-width space so that the values stay
				' separate on the line.
				str &= "　"
			End If
		Next

		' If nothing was enabled, no text is drawn and the line position stays the same.
		If str.Length = 0 Then
			Exit Sub
		End If

		' The indent level multiplies the column step. Levels 0, 1 and 2 put the text 0, 28 and 56
		' units in from the left margin at a 7-point size.
		s.e.Graphics.DrawString(str, s.objFont, Brushes.Black, rc.Left + s.columnOffset * intend, rc.Top + s.line, s.strFmt)

		' 次の行の印字する位置のオフセットを設定
		s.line += s.lineOffset
	End Sub
End Class
