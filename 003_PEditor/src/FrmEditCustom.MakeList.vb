' Builds the step-list editor screen. It fills captions and menu texts from the resource lookup
' rm, reloads button bitmaps with the transparent colour applied, and lays out 21 header labels
' above seven rows of input controls inside grb_List. Column positions are worked out once in
' local arrays, and every header and row control takes its Left and Width from them, so the grid
' stays aligned. The method can run more than once: existing dynamic controls and bitmaps are
' disposed before replacement, and the cycle-setting Leave handlers are detached before being
' reattached. Any exception skips the rest of the setup and shows its message in a box.
Option Strict Off
Option Explicit On

Namespace EditCustom
Partial Public Class FrmEditCustom
	Inherits System.Windows.Forms.Form
	
	'リストの作成
	Private Sub MakeList()
		
		' The four arrays are indexed by column number 0–20 (Dim x(20) gives 21 slots). Indices
		' 0–3 are the top-row group headers (step number, condition, slope, detail), and 4–20 are
		' the individual columns beneath them.
		Dim iPosX(20) As Long '各カラムの開始位置
		' Each width is in pixels. The row controls and headers are drawn one pixel narrower than
		' this width, which leaves a one-pixel gap between neighbouring columns.
		Dim iWidth(20) As Long '各カラムの幅
		Dim sHead(20) As String 'ヘッダーの文字列
		' Every column is set True below. Some controls copy the flag to both Visible and Enabled,
		' so setting a flag False would hide that column and also disable it.
		Dim bEnable(20) As Boolean 'カラムが可視かどうかのフラグ
		
		'ここから文字列の設定
		Try
			' Each caption is read by key through rm.getString, so the language shown depends only
			' on what rm returns. Re-running this method after a language change refreshes the
			' texts in place.
			Me.Text = rm.getString("EDIT_TI") 'カスタム編集
			lab_PrgName_T.Text = rm.getString("PG_NAME") 'プログラム名
			lab_PrgNo_T.Text = rm.getString("PG_NO") 'プログラム№
			lab_PrgMemo_T.Text = rm.getString("PG_MEMO") 'メモ
			Label11.Text = rm.getString("PG_SUM") '多段設定
			lbl_SumTimeG.Text = rm.getString("PG_SUM_G") 'グループ合計
			grb_List.Text = rm.getString("PG_LIST") 'ステップ設定のグループボックスのキャプション
			grb_Exit.Text = rm.getString("PG_EXIT") '運転終了後のグループボックスのキャプション
			Label3.Text = rm.getString("PG_EXIT1") '運転終了後の処理
			lblPGMNo.Text = rm.getString("PG_EXIT2") 'プログラム№
			lblConNo.Text = rm.getString("PG_EXIT3") '接続№
			grb_Count.Text = rm.getString("PG_CNT") 'サイクル設定のグループボックスのキャプション
			' The two resource strings are joined with a single space to form one sentence-like
			' label. Label7 below uses the same pattern with a different second key.
			Label6.Text = rm.getString("PG_CNT5") & " " & rm.getString("PG_CNT1") 'Bを Cにする
			Label7.Text = rm.getString("PG_CNT5") & " " & rm.getString("PG_CNT2") 'Bを DにからEにする
			Label12.Text = rm.getString("PG_CNT4")
			Label13.Text = rm.getString("PG_CNT4")
			Label8.Text = rm.getString("PG_CNT3") 'にてCは
			Label9.Text = rm.getString("PG_CNT3") 'にてDは
			grb_Start.Text = rm.getString("PG_STR1") 'スタート条件のグルーボックスのキャプション
			grb_Warn.Text = rm.getString("PG_WARN") '警報設定のグループボックスのキャプション
			grb_WarnTemp.Text = rm.getString("TEMP") '警報設定の温度のグルーボックスのキャプション
			grb_WarnHumi.Text = rm.getString("HUMI") '警報設定の湿度のグルーボックスのキャプション
			lblWarnTempMin.Text = rm.getString("LOWER") '警報設定の温度の下部の表示
			lblWarnTempMax.Text = rm.getString("UPPER") '警報設定の温度の上部の表示
			lblWarnHumiMin.Text = rm.getString("LOWER") '警報設定の湿度の下部の表示
			lblWarnHumiMax.Text = rm.getString("UPPER") '警報設定の湿度の上部の表示
			grb_WarnDev.Text = rm.getString("PG_WARNDEV") '警報偏差設定のグループボックスのキャプション
			grb_WarnDevTemp.Text = rm.getString("TEMP") '警報偏差設定の温度のグルーボックスのキャプション
			grb_WarnDevHumi.Text = rm.getString("HUMI") '警報偏差設定の湿度のグルーボックスのキャプション
			lblWarnDevTempMin.Text = rm.getString("LOWER") '警報偏差設定の温度の下部の表示
			lblWarnDevTempMax.Text = rm.getString("UPPER") '警報偏差設定の温度の上部の表示
			lblWarnDevHumiMin.Text = rm.getString("LOWER") '警報偏差設定の湿度の下部の表示
			lblWarnDevHumiMax.Text = rm.getString("UPPER") '警報偏差設定の湿度の上部の表示
			' These up-down boxes get an empty displayed Text here, so no value is shown until one
			' is assigned elsewhere. Their numeric Value is not touched.
			NUD_WarnDevTempMin.Text = ""
			NUD_WarnDevHumiMin.Text = ""
			NUD_WarnDevHumiMax.Text = ""
			lbl_StartTemp.Text = rm.getString("PG_STR2") '温度初期設定
			lbl_StartHumi.Text = rm.getString("PG_STR3") '湿度初期設定
			lbl_StartPress.Text = rm.getString("PG_STR4") '圧力初期設定
			lbl_StartWallTemp.Text = rm.getString("PG_STR5") '壁面初期設定
			grb_WarnPress.Text = rm.getString("PRESS") '警報設定の圧力のグルーボックスのキャプション
			lblWarnPressMin.Text = rm.getString("LOWER") '警報設定の圧力の下部の表示
			lblWarnPressMax.Text = rm.getString("UPPER") '警報設定の圧力の上部の表示
			grb_WarnDevPress.Text = rm.getString("PRESS") '警報偏差設定の圧力のグルーボックスのキャプション
			lblWarnDevPressMin.Text = rm.getString("LOWER") '警報偏差設定の圧力の下部の表示
			lblWarnDevPressMax.Text = rm.getString("UPPER") '警報偏差設定の圧力の上部の表示
			NUD_WarnDevPressMin.Text = ""
			NUD_WarnDevPressMax.Text = ""
			grb_WarnWallTemp.Text = rm.getString("WALLTEMP") '警報設定の壁面温度のグルーボックスのキャプション
			lblWarnWallTempMin.Text = rm.getString("LOWER") '警報設定の壁面温度の下部の表示
			lblWarnWallTempMax.Text = rm.getString("UPPER") '警報設定の壁面温度の上部の表示
			grb_WarnDevWallTemp.Text = rm.getString("WALLTEMP") '警報偏差設定の壁面温度のグルーボックスのキャプション
			lblWarnDevWallTempMin.Text = rm.getString("LOWER") '警報偏差設定の壁面温度の下部の表示
			lblWarnDevWallTempMax.Text = rm.getString("UPPER") '警報偏差設定の壁面温度の上部の表示
			grb_Graph.Text = rm.getString("PG_SYU") 'グラフ処理設定のグループボックスのキャプション
			cmd_Graph.Text = rm.getString("PG_SYU1") 'グラフ設定
			' The old form-level bitmaps are disposed before new ones are made, so repeated calls
			' do not pile up GDI bitmap handles.
			If bmpGraph IsNot Nothing Then bmpGraph.Dispose()
			If bmpGraphSelect IsNot Nothing Then bmpGraphSelect.Dispose()
			' The bitmap is built as a new copy of the resource image, so MakeTransparent changes
			' only this copy and not the resource.
			bmpGraph = New System.Drawing.Bitmap(My.Resources.Graph)
			' intTransparentRGB is an OLE colour value. ColorTranslator.FromOle turns it into a
			' Color, and MakeTransparent then clears every pixel of exactly that colour.
			bmpGraph.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
			bmpGraphSelect = New System.Drawing.Bitmap(My.Resources.GraphSelect)
			bmpGraphSelect.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
			' The button first gets the normal graph image. bmpGraphSelect is prepared and kept in
			' its field, but it is not assigned to any control in this method.
			cmd_Graph.Image = bmpGraph
			Label2.Text = rm.getString("PG_SYU2") 'のプログラムを参照する
			
			Dim w As Integer
			' The variable is typed as Object, so the MakeTransparent call on it is resolved at
			' run time. This is why it works even with the lower-case spelling on the next lines.
			Dim bmp As Object
			' Only cmd_Left's image is checked and disposed. Because cmd_GE_Left holds the same
			' bitmap object, disposing it also disposes cmd_GE_Left's picture until both are given
			' the new bitmap a few lines down.
			If cmd_Left.Image IsNot Nothing Then cmd_Left.Image.Dispose()
			bmp = New System.Drawing.Bitmap(My.Resources.Left)
			bmp.makeTransparent(ColorTranslator.FromOle(intTransparentRGB))
			' One bitmap instance is shared by the matching button pair. Both buttons must be
			' reassigned together, or one of them would keep showing a disposed image.
			cmd_Left.Image = bmp '<<
			cmd_GE_Left.Image = bmp '<<
			Dim bmp1 As Object
			If cmd_Right.Image IsNot Nothing Then cmd_Right.Image.Dispose()
			bmp1 = New System.Drawing.Bitmap(My.Resources.Right)
			bmp1.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
			cmd_Right.Image = bmp1 '>>
			cmd_GE_Right.Image = bmp1 '>>
			Dim bmp2 As Object
			If cmd_LeftP.Image IsNot Nothing Then cmd_LeftP.Image.Dispose()
			bmp2 = New System.Drawing.Bitmap(My.Resources.LeftPage)
			bmp2.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
			cmd_LeftP.Image = bmp2 '<<1ページ
			cmd_GE_LeftP.Image = bmp2 '<<1ページ
			Dim bmp3 As Object
			If cmd_RightP.Image IsNot Nothing Then cmd_RightP.Image.Dispose()
			bmp3 = New System.Drawing.Bitmap(My.Resources.RightPage)
			bmp3.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
			cmd_RightP.Image = bmp3 '>>1ページ
			cmd_GE_RightP.Image = bmp3 '>>1ページ
			
			cmd_GOK.Text = rm.getString("OK_F") 'OK
			grb_GraphShori.Text = rm.getString("GR_SYO") 'グラフ処理と表示指定のグループボックスのキャプション
			Rab_Temp.Text = rm.getString("GR_TEMP") '温度
			Rab_Humi.Text = rm.getString("GR_HUMI") '湿度
			Rab_Press.Text = rm.getString("GR_PRESS") '圧力
			Rab_WallTemp.Text = rm.getString("GR_WALLTEMP") '壁面温度
			Cmd_Print.Text = rm.getString("GR_PRINT") '印刷
			Dim bmp4 As Object
			If Cmd_Print.Image IsNot Nothing Then Cmd_Print.Image.Dispose()
			bmp4 = New System.Drawing.Bitmap(My.Resources.Print)
			bmp4.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
			Cmd_Print.Image = bmp4 '印刷
			GroupBox4.Text = rm.getString("GR_NOW") '現在の値
			Lab_GE_TimeT.Text = rm.getString("GR_N_TIME") '経過時間
			Lab_GE_Temp_T.Text = rm.getString("GR_N_TEMP") '設定値(温度)
			Lab_GE_Humi_T.Text = rm.getString("GR_N_HUMI") '設定値(湿度)
			Lab_GE_Ref_T.Text = rm.getString("GR_N_REF") '参照
			Lab_GE_SOAK_T.Text = rm.getString("GR_N_SOAK") 'ソーク
			Lab_GE_TS_T.Text = rm.getString("GR_N_TS") '滞在
			Lab_GE_Press_T.Text = rm.getString("GR_N_PRESS") '設定値(圧力)
			Lab_GE_WallTemp_T.Text = rm.getString("GR_N_WALLTEMP") '設定値(壁面温度)
			Lab_GE_Sample_T.Text = rm.getString("GR_N_SAMPLE") 'サンプル
			Lab_GE_DevMax_T.Text = rm.getString("GR_N_DEVMAX") '上偏差
			Lab_GE_DevMin_T.Text = rm.getString("GR_N_DEVMIN") '下偏差
			Lab_GE_Pause_T.Text = rm.getString("GR_N_PAUSE") 'ポーズ
			Lab_GE_Wind_T.Text = rm.getString("GR_N_WIND") '動力
			cmd_PgmGraphInit.Text = rm.getString("GR_INI") '新規設定
			' This caption is built as resource text followed by a unit string in square brackets.
			' The humidity and pressure captions below use the same bracket format with their own
			' unit keys.
			Lab_GE_TempH_T.Text = rm.getString("GR_INT_T") & "[" & rm.getString("ONDO") & "]"
			Lab_GE_HumiH_H.Text = rm.getString("GR_INT_H") & "[" & rm.getString("PRH") & "]"
			Label1.Text = rm.getString("KARA") '空欄
			Lab_GE_ScrTime_T.Text = rm.getString("GR_INT_P") '表示時間間隔
			Lab_GE_TempGrid_T.Text = rm.getString("GR_INT_TEMP_G") '温度目盛間隔
			Lab_GE_HumiGrid_T.Text = rm.getString("GR_INT_HUMI_G") '湿度目盛間隔
			Lab_GE_TimeGrid_T.Text = rm.getString("GR_INT_TIME_G") '時間目盛間隔
			Lab_GE_PressH_T.Text = rm.getString("GR_N_PRESS") & "[" & rm.getString("KPA") & "]"
			Lab_GE_PressGrid_T.Text = rm.getString("GR_INT_PRESS_G") '圧力目盛間隔

			cmd_Ok.Text = rm.getString("GR_OK") 'OK
			' Disposing bmpListSelect also disposes the image cmd_Ok is showing from a previous
			' call. cmd_Ok is given the new bitmap a few lines down, so it never stays on the
			' disposed one.
			If bmpList IsNot Nothing Then bmpList.Dispose()
			If bmpListSelect IsNot Nothing Then bmpListSelect.Dispose()
			bmpList = New System.Drawing.Bitmap(My.Resources.List)
			bmpList.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
			bmpListSelect = New System.Drawing.Bitmap(My.Resources.ListSelect)
			bmpListSelect.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
			' cmd_Ok shows the "select" variant of the list icon. bmpList is loaded but not
			' assigned to a control here.
			cmd_Ok.Image = bmpListSelect

			cmd_GECancel.Text = rm.getString("GR_RET") '戻る
			Dim bmp5 As Object
			If cmd_GECancel.Image IsNot Nothing Then cmd_GECancel.Image.Dispose()
			bmp5 = New System.Drawing.Bitmap(My.Resources.Cancel)
			bmp5.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
			cmd_GECancel.Image = bmp5 'キャンセル
			cmd_Save.Text = rm.getString("GR_SAVE") '保存
			Dim bmp6 As Object
			If cmd_Save.Image IsNot Nothing Then cmd_Save.Image.Dispose()
			bmp6 = New System.Drawing.Bitmap(My.Resources.Save)
			bmp6.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
			cmd_Save.Image = bmp6
			tsmFile.Text = rm.getString("M_FILE") '文件
			tsmFile_Open.Text = rm.getString("M_OPEN") '开く
			tsmFile_Update.Text = rm.getString("M_SAVE") '上書保存
			tsmFile_Save.Text = rm.getString("M_SAVEAS") '名前を付けて保存
			tsmFile_End.Text = rm.getString("M_END") '终了
			tsmEdit.Text = rm.getString("M_EDIT") '编集
			TSM_Edit_Chang.Text = rm.getString("M_CHANG") 'パスワードの变更
			TSM_HELP.Text = rm.getString("M_HELP") 'ヘルプ
			TSM_Help_Ver.Text = rm.getString("M_VER") '版本
			TSM_LANGUAGE.Text = rm.getString("LANGUAGE_M")
			TSM_Language_J.Text = rm.getString("LANGUAGE_J_M") '日本語
			TSM_Language_E.Text = rm.getString("LANGUAGE_E_M") '英语 
			TSM_List_Add.Text = rm.getString("L_INS") '插入
			TSM_List_Del.Text = rm.getString("L_DEL") '削除
			TSM_List_Clear.Text = rm.getString("L_NULL") '全部清除
			TSM_List_Copy.Text = rm.getString("COPY_M") '复制
			TSM_List_Past.Text = rm.getString("L_PASTE") '粘贴
			TSM_List_CopyIns.Text = rm.getString("L_COPY_INS") '复制粘贴
			
			' These limits cap typed input at 15 characters for the program name and 63 for the
			' memo.
			txt_PrgName.MaxLength = 15
			txt_PrgMemo.MaxLength = 63

			' Layout is suspended while dozens of controls are created and positioned, so the form
			' does not re-layout after each one. ResumeLayout near the end releases it.
			Me.SuspendLayout()
			
			' Column 4 starts at x=43, right where column 0 ends (3 + 40). Each following column
			' starts where the previous one ends, for example column 5 at 43+40=83 and column 6 at
			' 83+40=123.
			iPosX(4) = 43
			iWidth(4) = 40
			sHead(4) = rm.getString("TEMP") '温度
			bEnable(4) = True
			
			' Chained positions give 4:43, 5:83, 6:123, 7:167, 8:225, 9:279, 10:334, 11:389,
			' 12:444, 13:494, 14:544, 15:594, 16:654, 17:737, 18:791, 19:848, 20:890. The last
			' column ends at 890+36=926.
			iPosX(5) = iPosX(4) + iWidth(4)
			iWidth(5) = 40
			sHead(5) = rm.getString("HUMI") '湿度
			bEnable(5) = True

			iPosX(6) = iPosX(5) + iWidth(5)
			iWidth(6) = 44
			sHead(6) = rm.getString("PRESS") '圧力
			bEnable(6) = True

			iPosX(7) = iPosX(6) + iWidth(6)
			iWidth(7) = 58
			sHead(7) = rm.getString("WALLTEMP") '壁面温度
			bEnable(7) = True

			iPosX(8) = iPosX(7) + iWidth(7)
			iWidth(8) = 54
			sHead(8) = rm.getString("TIME") '時間
			bEnable(8) = True

			iPosX(9) = iPosX(8) + iWidth(8)
			iWidth(9) = 55
			sHead(9) = rm.getString("SAMPLE") 'サンプル
			bEnable(9) = True

			iPosX(10) = iPosX(9) + iWidth(9)
			iWidth(10) = 55
			sHead(10) = rm.getString("DEVMAX") '偏差上
			bEnable(10) = True

			iPosX(11) = iPosX(10) + iWidth(10)
			iWidth(11) = 55
			sHead(11) = rm.getString("DEVMIN") '偏差下
			bEnable(11) = True

			iPosX(12) = iPosX(11) + iWidth(11)
			iWidth(12) = 50
			sHead(12) = rm.getString("TEMP") '温度
			bEnable(12) = True

			iPosX(13) = iPosX(12) + iWidth(12)
			iWidth(13) = 50
			sHead(13) = rm.getString("HUMI") '湿度
			bEnable(13) = True

			iPosX(14) = iPosX(13) + iWidth(13)
			iWidth(14) = 50
			sHead(14) = rm.getString("PRESS") '圧力
			bEnable(14) = True

			iPosX(15) = iPosX(14) + iWidth(14)
			iWidth(15) = 60
			sHead(15) = rm.getString("WALLTEMP") '壁面温度
			bEnable(15) = True

			iPosX(16) = iPosX(15) + iWidth(15)
			iWidth(16) = 83
			sHead(16) = rm.getString("SOAK") 'ソーク
			bEnable(16) = True

			iPosX(17) = iPosX(16) + iWidth(16)
			iWidth(17) = 54
			sHead(17) = rm.getString("PAUSE") 'ポーズ
			bEnable(17) = True

			iPosX(18) = iPosX(17) + iWidth(17)
			iWidth(18) = 57
			sHead(18) = rm.getString("WIND") '動力
			bEnable(18) = True

			iPosX(19) = iPosX(18) + iWidth(18)
			iWidth(19) = 42
			sHead(19) = rm.getString("REF") '参照
			bEnable(19) = True

			iPosX(20) = iPosX(19) + iWidth(19)
			iWidth(20) = 36
			sHead(20) = rm.getString("TSON_E") '滞在
			bEnable(20) = True

			' The step-number column is set after the detail columns because its width (40) is
			' already fixed. Its end, 3+40=43, matches the hard-coded start of column 4.
			iPosX(0) = 3
			iWidth(0) = 40
			sHead(0) = rm.getString("STEP_N") 'ステップ№
			bEnable(0) = True

			iPosX(1) = iPosX(0) + iWidth(0)
			' The condition group header spans columns 4–11 by summing their widths:
			' 40+40+54+55+55+55+44+58=401. Starting at 43, it ends at 444, which is exactly
			' iPosX(12), so the group lines up with its sub-columns.
			iWidth(1) = iWidth(4) + iWidth(5) + iWidth(8) + iWidth(9) + iWidth(10) + iWidth(11) + iWidth(6) + iWidth(7)
			sHead(1) = rm.getString("POINT") '条件設定
			bEnable(1) = True

			iPosX(2) = iPosX(1) + iWidth(1)
			' The slope group spans columns 12–15: 50+50+50+60=210. Starting at 444, it ends at
			' 654 = iPosX(16).
			iWidth(2) = iWidth(12) + iWidth(13) + iWidth(14) + iWidth(15)
			sHead(2) = rm.getString("SLOPES") '勾配設定
			bEnable(2) = True

			iPosX(3) = iPosX(2) + iWidth(2)
			' The detail group spans columns 16–20: 83+54+57+42+36=272. Starting at 654, it ends
			' at 926, the right edge of the last column.
			iWidth(3) = iWidth(16) + iWidth(17) + iWidth(18) + iWidth(19) + iWidth(20)
			sHead(3) = rm.getString("DET_SEL") '詳細操作設定
			bEnable(3) = True

			' The scrollbar is placed right after the last column (x=926). Changing any width
			' above moves it automatically.
			VSB_List.Left = iPosX(3) + iWidth(3)
			grb_List.Left = 5
			' The fixed width of 942 leaves room for the scrollbar that starts at 926 inside the
			' box.
			grb_List.Width = 942

			'見出しの設定
			For w = 0 To 20

				'以前に生成していれば削除して再生成
				If grb_List.Controls.Contains(Lab_Hd(w)) Then
					'ループで動的生成する場合は Dispose を付ける
					grb_List.Controls.Remove(Lab_Hd(w))
					' The old header is removed from grb_List and disposed before a new one is
					' created. Without this, each call would add another layer of labels on top of
					' the old ones.
					Lab_Hd(w).Dispose()
				End If
				'ラベルのおおもとを作り、コントロールコレクションに追加
				Lab_Hd(w) = New System.Windows.Forms.Label
				' The label is first added to the form. Setting Parent to grb_List below moves it
				' into grb_List's collection, which is where the Contains check looks on the next
				' call.
				Me.Controls.Add(Lab_Hd(w))
				'ここからラベルの各プロパティの設定
				With Lab_Hd(w)
					'下のテキストボックスと左横の高さが違っているのは、わかりやすくするため

					'ラベルの高さ
					If g_PrgInit.PrgInit.lngLang = 1 Then
						' When lngLang is 1, the header area runs from y=13 to y=54. Column 0 is
						' one tall cell (13+41), groups 1–3 form a 13-pixel top band (13..26), and
						' the sub-columns fill 27..54.
						If w = 0 Then
							.Height = 41
						ElseIf w = 1 Or w = 2 Or w = 3 Then
							.Height = 13
						Else
							.Height = 27
						End If
						'ラベルの上端座標
						.Top = CInt(IIf(w <= 3, 13, 27))
					Else
						' In the other layout, column 0 spans 15..54 (15+39). Groups 1–3 take
						' 15..34, and the sub-columns take 35..54. Both layouts end at y=54, just
						' above the first row at y=55.
						.Height = IIf(w = 0, 39, 19)
						.Top = CInt(IIf(w <= 3, 15, 35))
					End If

					' Every header takes its Left from the same iPosX table as the row controls,
					' which keeps the headers aligned over their columns.
					.Left = iPosX(w) 'ラベルの左端座標
					' Subtracting one pixel leaves a one-pixel seam between adjacent header cells.
					' For example, column 4 covers 43..81 and column 5 starts at 83.
					.Width = iWidth(w) - 1 'ラベルの幅
					.Visible = bEnable(w) 'カラムの可視/不可視
					' Assigning Parent moves the label from the form into the group box, so its
					' Top and Left are measured from grb_List's corner.
					.Parent = Me.grb_List
					.Text = sHead(w) 'キャプション
					.ForeColor = Color.White
					.BackColor = Color.DarkGray
					.TextAlign = ContentAlignment.MiddleCenter '上下左右中央寄せ
				End With
			Next w

			'ここから各コントロール配列の設定
			For i = 0 To 6

				'以前に生成していれば削除して再生成
				If grb_List.Controls.Contains(cmd_Step(i)) Then
					'ループで動的生成する場合は Dispose を付ける
					grb_List.Controls.Remove(cmd_Step(i))
					' Each per-row control array is rebuilt the same way: if the old control sits
					' in grb_List, it is removed and disposed first. Handlers added with
					' AddHandler go with the disposed control.
					cmd_Step(i).Dispose()
				End If
				'ボタンのおおもとを作り、コントロールコレクションに追加
				cmd_Step(i) = New System.Windows.Forms.Button
				' The button is added to the form and then moved into grb_List by the Parent
				' assignment below. This is the same pattern used for the headers.
				Me.Controls.Add(cmd_Step(i))
				'ここからボタンの各プロパティの設定
				With cmd_Step(i)
					.Height = 20 'ボタンの高さ
					' The step buttons take their width from column 0 and ignore bEnable(0), so
					' they are always visible.
					.Width = iWidth(0) - 1 'ボタンの幅
					' There are seven rows, 20 pixels apart, starting at y=55: row 0 at 55, row 3
					' at 115, and row 6 at 175.
					.Top = 55 + i * 20 'ボタンの上端座標
					.Left = iPosX(0) 'ボタンの左端座標
					.Parent = Me.grb_List
					' Under Strict off, i + 1 is converted to its text, so the buttons start out
					' labelled 1 to 7.
					.Text = i + 1 'キャプション
					' Tag holds the on-screen row index 0–6, not the displayed step number. The
					' handlers these controls share can use it to tell rows apart.
					.Tag = i
					.ContextMenuStrip = Me.CMS_List
					.TabStop = False 'タブストップ不可
				End With

				'以前に生成していれば削除して再生成
				If grb_List.Controls.Contains(txt_Temp(i)) Then
					'ループで動的生成する場合は Dispose を付ける
					grb_List.Controls.Remove(txt_Temp(i))
					txt_Temp(i).Dispose()
				End If
				'テキストボックスのおおもとを作り、コントロールコレクションに追加
				txt_Temp(i) = New System.Windows.Forms.TextBox
				Me.Controls.Add(txt_Temp(i))
				'ここからテキストボックスの各プロパティの設定
				With txt_Temp(i)
					.Height = 20 'テキストボックスの高さ
					.Width = iWidth(4) - 1 'テキストボックスの幅
					.Top = 55 + i * 20 'テキストボックスの上端座標
					.Left = iPosX(4) 'テキストボックスの左端座標
					.Visible = bEnable(4) 'カラムの可視/不可視
					' Name is set to the same string on all seven boxes in this column. It
					' identifies the column, and Tag identifies the row.
					.Name = "txt_Temp"
					' MaxLength caps typed characters per column: temperature 7, humidity 6,
					' pressure 7, wall temperature 7, hours 4, minutes 2, upper deviation 5, lower
					' deviation 6.
					.MaxLength = 7
					.Parent = Me.grb_List
					' ImeMode Disable turns off the input method editor, so keystrokes go straight
					' to the box as plain characters.
					.ImeMode = System.Windows.Forms.ImeMode.Disable
					.Tag = i
					.TextAlign = HorizontalAlignment.Right
					.TabStop = False
					' Every numeric text box in the grid uses the same four shared handlers. Only
					' the read-only reference and stay columns use their own KeyPress, DoubleClick
					' and Leave handlers.
					AddHandler .KeyDown, AddressOf TextBox_KeyDown
					AddHandler .KeyPress, AddressOf TextBox_KeyPress
					AddHandler .Leave, AddressOf TextBox_Leave
					AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
				End With

				If grb_List.Controls.Contains(txt_Humi(i)) Then
					grb_List.Controls.Remove(txt_Humi(i))
					txt_Humi(i).Dispose()
				End If
				txt_Humi(i) = New System.Windows.Forms.TextBox
				Me.Controls.Add(txt_Humi(i))
				With txt_Humi(i)
					.Height = 20
					.Width = iWidth(5) - 1
					.Top = 55 + i * 20
					.Left = iPosX(5)
					.Visible = bEnable(5)
					.Name = "txt_Humi"
					.MaxLength = 6
					.Parent = Me.grb_List
					.ImeMode = System.Windows.Forms.ImeMode.Disable
					.Tag = i
					.TextAlign = HorizontalAlignment.Right
					.TabStop = False
					AddHandler .KeyDown, AddressOf TextBox_KeyDown
					AddHandler .KeyPress, AddressOf TextBox_KeyPress
					AddHandler .Leave, AddressOf TextBox_Leave
					AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
				End With

				If grb_List.Controls.Contains(txt_Press(i)) Then
					grb_List.Controls.Remove(txt_Press(i))
					txt_Press(i).Dispose()
				End If
				txt_Press(i) = New System.Windows.Forms.TextBox
				Me.Controls.Add(txt_Press(i))
				With txt_Press(i)
					.Height = 20
					.Width = iWidth(6) - 1
					.Top = 55 + i * 20
					.Left = iPosX(6)
					.Visible = bEnable(6)
					' For pressure and wall temperature, the enabled state follows visibility, so
					' a hidden column could not take focus.
					.Enabled = .Visible
					.Name = "txt_Press"
					.MaxLength = 7
					.Parent = Me.grb_List
					.ImeMode = System.Windows.Forms.ImeMode.Disable
					.Tag = i
					.TextAlign = HorizontalAlignment.Right
					.TabStop = False
					AddHandler .KeyDown, AddressOf TextBox_KeyDown
					AddHandler .KeyPress, AddressOf TextBox_KeyPress
					AddHandler .Leave, AddressOf TextBox_Leave
					AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
				End With

				If grb_List.Controls.Contains(txt_WallTemp(i)) Then
					grb_List.Controls.Remove(txt_WallTemp(i))
					txt_WallTemp(i).Dispose()
				End If
				txt_WallTemp(i) = New System.Windows.Forms.TextBox
				Me.Controls.Add(txt_WallTemp(i))
				With txt_WallTemp(i)
					.Height = 20
					.Width = iWidth(7) - 1
					.Top = 55 + i * 20
					.Left = iPosX(7)
					.Visible = bEnable(7)
					.Enabled = .Visible
					.Name = "txt_WallTemp"
					.MaxLength = 7
					.Parent = Me.grb_List
					.ImeMode = System.Windows.Forms.ImeMode.Disable
					.Tag = i
					.TextAlign = HorizontalAlignment.Right
					.TabStop = False
					AddHandler .KeyDown, AddressOf TextBox_KeyDown
					AddHandler .KeyPress, AddressOf TextBox_KeyPress
					AddHandler .Leave, AddressOf TextBox_Leave
					AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
				End With

				'時間の時間部分のテキストボックス
				If grb_List.Controls.Contains(txt_TimeH(i)) Then
					grb_List.Controls.Remove(txt_TimeH(i))
					txt_TimeH(i).Dispose()
				End If
				txt_TimeH(i) = New System.Windows.Forms.TextBox
				Me.Controls.Add(txt_TimeH(i))
				With txt_TimeH(i)
					.Height = 20
					' The time column is split into an hours box and a minutes box. Their widths
					' (30 and 22) plus two one-pixel gaps add up to iWidth(8)=54.
					.Width = 30
					.Top = 55 + i * 20
					.Left = iPosX(8)
					.Name = "txt_TimeH"
					.MaxLength = 4
					.Parent = Me.grb_List
					.ImeMode = System.Windows.Forms.ImeMode.Disable
					.Tag = i
					.TextAlign = HorizontalAlignment.Right
					.TabStop = False
					AddHandler .KeyDown, AddressOf TextBox_KeyDown
					AddHandler .KeyPress, AddressOf TextBox_KeyPress
					AddHandler .Leave, AddressOf TextBox_Leave
					AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
				End With

				'時間の分の部分のテキストボックス
				If grb_List.Controls.Contains(txt_TimeM(i)) Then
					grb_List.Controls.Remove(txt_TimeM(i))
					txt_TimeM(i).Dispose()
				End If
				txt_TimeM(i) = New System.Windows.Forms.TextBox
				Me.Controls.Add(txt_TimeM(i))
				With txt_TimeM(i)
					.Height = 20
					.Width = 22
					.Top = 55 + i * 20
					' The minutes box starts one pixel after the hours box: 225+30+1=256. Its
					' right edge is 256+22=278, one pixel before column 9 at 279.
					.Left = iPosX(8) + txt_TimeH(i).Width + 1
					.Name = "txt_TimeM"
					.MaxLength = 2
					.Parent = Me.grb_List
					.ImeMode = System.Windows.Forms.ImeMode.Disable
					.Tag = i
					.TextAlign = HorizontalAlignment.Right
					.TabStop = False
					AddHandler .KeyDown, AddressOf TextBox_KeyDown
					AddHandler .KeyPress, AddressOf TextBox_KeyPress
					AddHandler .Leave, AddressOf TextBox_Leave
					AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
				End With

				If grb_List.Controls.Contains(cmb_Sample(i)) Then
					grb_List.Controls.Remove(cmb_Sample(i))
					cmb_Sample(i).Dispose()
				End If
				'コンボボックスのおおもとを作り、コントロールコレクションに追加
				cmb_Sample(i) = New System.Windows.Forms.ComboBox
				Me.Controls.Add(cmb_Sample(i))
				'ここからコンボボックスの各プロパティの設定
				With cmb_Sample(i)
					.Height = 20 'コンボボックスの高さ
					.Width = iWidth(9) - 1 'コンボボックスの幅
					.Top = 55 + i * 20 'コンボボックスの上端座標
					.Left = iPosX(9) 'コンボボックスの左端座標
					.Visible = bEnable(9) 'カラムの可視/不可視
					.Name = "cmb_Sample"
					.Parent = Me.grb_List
					' Index 0 is the blank entry, and indexes 1 and 2 are the on and off texts.
					' This same three-item order is repeated for the sample, slope, soak and pause
					' combos.
					.Items.Add("")
					.Items.Add(rm.getString("ON_F")) '有(F"7")
					.Items.Add(rm.getString("OFF_F")) '無(F"5")
					' DropDownList stops free typing, so SelectedIndex is always -1 or one of the
					' three listed entries.
					.DropDownStyle = ComboBoxStyle.DropDownList 'リストを表示コンボ
					.Tag = i
					.TabStop = False
					AddHandler .Click, AddressOf ComBoBox_Click
					AddHandler .KeyDown, AddressOf ComBoBox_KeyDown
					AddHandler .KeyPress, AddressOf ComBoBox_KeyPress
					AddHandler .Leave, AddressOf ComBoBox_Leave
					AddHandler .SelectedIndexChanged, AddressOf ComBoBox_SelectedIndexChanged
					' The combo boxes share the text boxes' PreviewKeyDown handler, so key
					' previewing works the same way across the whole row.
					AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
				End With

				If grb_List.Controls.Contains(txt_DevMax(i)) Then
					grb_List.Controls.Remove(txt_DevMax(i))
					txt_DevMax(i).Dispose()
				End If
				txt_DevMax(i) = New System.Windows.Forms.TextBox
				Me.Controls.Add(txt_DevMax(i))
				With txt_DevMax(i)
					.Height = 20
					.Width = iWidth(10) - 1
					.Top = 55 + i * 20
					.Left = iPosX(10)
					.Visible = bEnable(10)
					.Name = "txt_DevMax"
					.MaxLength = 5
					.Parent = Me.grb_List
					.ImeMode = System.Windows.Forms.ImeMode.Disable
					.Tag = i
					.TextAlign = HorizontalAlignment.Right
					.TabStop = False
					AddHandler .KeyDown, AddressOf TextBox_KeyDown
					AddHandler .KeyPress, AddressOf TextBox_KeyPress
					AddHandler .Leave, AddressOf TextBox_Leave
					AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
				End With

				If grb_List.Controls.Contains(txt_DevMin(i)) Then
					grb_List.Controls.Remove(txt_DevMin(i))
					txt_DevMin(i).Dispose()
				End If
				txt_DevMin(i) = New System.Windows.Forms.TextBox
				Me.Controls.Add(txt_DevMin(i))
				With txt_DevMin(i)
					.Height = 20
					.Width = iWidth(11) - 1
					.Top = 55 + i * 20
					.Left = iPosX(11)
					.Visible = bEnable(11)
					.Name = "txt_DevMin"
					.MaxLength = 6
					.Parent = Me.grb_List
					.ImeMode = System.Windows.Forms.ImeMode.Disable
					.Tag = i
					.TextAlign = HorizontalAlignment.Right
					.TabStop = False
					AddHandler .KeyDown, AddressOf TextBox_KeyDown
					AddHandler .KeyPress, AddressOf TextBox_KeyPress
					AddHandler .Leave, AddressOf TextBox_Leave
					AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
				End With

				If grb_List.Controls.Contains(cmb_Temp(i)) Then
					grb_List.Controls.Remove(cmb_Temp(i))
					cmb_Temp(i).Dispose()
				End If
				cmb_Temp(i) = New System.Windows.Forms.ComboBox
				Me.Controls.Add(cmb_Temp(i))
				With cmb_Temp(i)
					.Height = 20
					.Width = iWidth(12) - 1
					.Top = 55 + i * 20
					.Left = iPosX(12)
					.Visible = bEnable(12)
					.Name = "cmb_Temp"
					.Parent = Me.grb_List
					.Items.Add("")
					.Items.Add(rm.getString("ON_F")) '有(F"7")
					.Items.Add(rm.getString("OFF_F")) '無(F"5")
					.DropDownStyle = ComboBoxStyle.DropDownList
					.Tag = i
					.TabStop = False
					AddHandler .Click, AddressOf ComBoBox_Click
					AddHandler .KeyDown, AddressOf ComBoBox_KeyDown
					AddHandler .KeyPress, AddressOf ComBoBox_KeyPress
					AddHandler .Leave, AddressOf ComBoBox_Leave
					AddHandler .SelectedIndexChanged, AddressOf ComBoBox_SelectedIndexChanged
					AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
				End With

				If grb_List.Controls.Contains(cmb_Humi(i)) Then
					grb_List.Controls.Remove(cmb_Humi(i))
					cmb_Humi(i).Dispose()
				End If
				cmb_Humi(i) = New System.Windows.Forms.ComboBox
				Me.Controls.Add(cmb_Humi(i))
				With cmb_Humi(i)
					.Height = 20
					.Width = iWidth(13) - 1
					.Top = 55 + i * 20
					.Left = iPosX(13)
					.Visible = bEnable(13)
					.Name = "cmb_Humi"
					.Parent = Me.grb_List
					.Items.Add("")
					.Items.Add(rm.getString("ON_F")) '有(F"7")
					.Items.Add(rm.getString("OFF_F")) '無(F"5")
					.DropDownStyle = ComboBoxStyle.DropDownList
					.Tag = i
					.TabStop = False
					AddHandler .Click, AddressOf ComBoBox_Click
					AddHandler .KeyDown, AddressOf ComBoBox_KeyDown
					AddHandler .KeyPress, AddressOf ComBoBox_KeyPress
					AddHandler .Leave, AddressOf ComBoBox_Leave
					AddHandler .SelectedIndexChanged, AddressOf ComBoBox_SelectedIndexChanged
					AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
				End With

				If grb_List.Controls.Contains(cmb_Press(i)) Then
					grb_List.Controls.Remove(cmb_Press(i))
					cmb_Press(i).Dispose()
				End If
				cmb_Press(i) = New System.Windows.Forms.ComboBox
				Me.Controls.Add(cmb_Press(i))
				With cmb_Press(i)
					.Height = 19
					.Width = iWidth(14) - 1
					.Top = 55 + i * 20
					.Left = iPosX(14)
					.Visible = bEnable(14)
					.Enabled = .Visible
					.Name = "cmb_Press"
					.Parent = Me.grb_List
					.Items.Add("")
					.Items.Add(rm.getString("ON_F")) '有(F"7")
					.Items.Add(rm.getString("OFF_F")) '無(F"5")
					.DropDownStyle = ComboBoxStyle.DropDownList
					.Tag = i
					.TabStop = False
					AddHandler .Click, AddressOf ComBoBox_Click
					AddHandler .KeyDown, AddressOf ComBoBox_KeyDown
					AddHandler .KeyPress, AddressOf ComBoBox_KeyPress
					AddHandler .Leave, AddressOf ComBoBox_Leave
					AddHandler .SelectedIndexChanged, AddressOf ComBoBox_SelectedIndexChanged
					AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
				End With

				If grb_List.Controls.Contains(cmb_WallTemp(i)) Then
					grb_List.Controls.Remove(cmb_WallTemp(i))
					cmb_WallTemp(i).Dispose()
				End If
				cmb_WallTemp(i) = New System.Windows.Forms.ComboBox
				Me.Controls.Add(cmb_WallTemp(i))
				With cmb_WallTemp(i)
					.Height = 19
					.Width = iWidth(15) - 1
					.Top = 55 + i * 20
					.Left = iPosX(15)
					.Visible = bEnable(15)
					.Enabled = .Visible
					.Name = "cmb_WallTemp"
					.Parent = Me.grb_List
					.Items.Add("")
					.Items.Add(rm.getString("ON_F")) '有(F"7")
					.Items.Add(rm.getString("OFF_F")) '無(F"5")
					.DropDownStyle = ComboBoxStyle.DropDownList
					.Tag = i
					.TabStop = False
					AddHandler .Click, AddressOf ComBoBox_Click
					AddHandler .KeyDown, AddressOf ComBoBox_KeyDown
					AddHandler .KeyPress, AddressOf ComBoBox_KeyPress
					AddHandler .Leave, AddressOf ComBoBox_Leave
					AddHandler .SelectedIndexChanged, AddressOf ComBoBox_SelectedIndexChanged
					AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
				End With

				If grb_List.Controls.Contains(cmb_Soak(i)) Then
					grb_List.Controls.Remove(cmb_Soak(i))
					cmb_Soak(i).Dispose()
				End If
				cmb_Soak(i) = New System.Windows.Forms.ComboBox
				Me.Controls.Add(cmb_Soak(i))
				With cmb_Soak(i)
					.Height = 20
					.Width = iWidth(16) - 1
					.Top = 55 + i * 20
					.Left = iPosX(16)
					.Visible = bEnable(16)
					.Name = "cmb_Soak"
					.Parent = Me.grb_List
					.Items.Add("")
					.Items.Add(rm.getString("ON_F")) '有(F"7")
					.Items.Add(rm.getString("OFF_F")) '無(F"5")
					.DropDownStyle = ComboBoxStyle.DropDownList
					.Tag = i
					.TabStop = False
					AddHandler .Click, AddressOf ComBoBox_Click
					AddHandler .KeyDown, AddressOf ComBoBox_KeyDown
					AddHandler .KeyPress, AddressOf ComBoBox_KeyPress
					AddHandler .Leave, AddressOf ComBoBox_Leave
					AddHandler .SelectedIndexChanged, AddressOf ComBoBox_SelectedIndexChanged
					AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
					' Only the soak combo also listens for DropDown, so its list can be handled
					' when it opens.
					AddHandler .DropDown, AddressOf ComBoBox_DropDown
				End With

				If grb_List.Controls.Contains(cmb_Pause(i)) Then
					grb_List.Controls.Remove(cmb_Pause(i))
					cmb_Pause(i).Dispose()
				End If
				cmb_Pause(i) = New System.Windows.Forms.ComboBox
				Me.Controls.Add(cmb_Pause(i))
				With cmb_Pause(i)
					.Height = 20
					.Width = iWidth(17) - 1
					.Top = 55 + i * 20
					.Left = iPosX(17)
					.Visible = bEnable(17)
					.Name = "cmb_Pause"
					.Parent = Me.grb_List
					.Items.Add("")
					.Items.Add(rm.getString("ON_F")) '有(F"7")
					.Items.Add(rm.getString("OFF_F")) '無(F"5")
					.DropDownStyle = ComboBoxStyle.DropDownList
					.Tag = i
					.TabStop = False
					AddHandler .Click, AddressOf ComBoBox_Click
					AddHandler .KeyDown, AddressOf ComBoBox_KeyDown
					AddHandler .KeyPress, AddressOf ComBoBox_KeyPress
					AddHandler .Leave, AddressOf ComBoBox_Leave
					AddHandler .SelectedIndexChanged, AddressOf ComBoBox_SelectedIndexChanged
					AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
				End With

				If grb_List.Controls.Contains(cmb_Wind(i)) Then
					grb_List.Controls.Remove(cmb_Wind(i))
					cmb_Wind(i).Dispose()
				End If
				cmb_Wind(i) = New System.Windows.Forms.ComboBox
				Me.Controls.Add(cmb_Wind(i))
				With cmb_Wind(i)
					.Height = 20
					.Width = iWidth(18) - 1
					.Top = 55 + i * 20
					.Left = iPosX(18)
					.Visible = bEnable(18)
					.Name = "cmb_Wind"
					.Parent = Me.grb_List
					' The wind combo gets just one blank entry here. Clear has no effect on a
					' newly created combo, and any further items have to be added elsewhere.
					.Items.Clear()
					.Items.Add("")
					.DropDownStyle = ComboBoxStyle.DropDownList
					.Tag = i
					.TabStop = False
					AddHandler .Click, AddressOf ComBoBox_Click
					AddHandler .KeyDown, AddressOf ComBoBox_KeyDown
					AddHandler .KeyPress, AddressOf ComBoBox_KeyPress
					AddHandler .Leave, AddressOf ComBoBox_Leave
					AddHandler .SelectedIndexChanged, AddressOf ComBoBox_SelectedIndexChanged
					AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
				End With

				If grb_List.Controls.Contains(txt_Ref(i)) Then
					grb_List.Controls.Remove(txt_Ref(i))
					txt_Ref(i).Dispose()
				End If
				txt_Ref(i) = New System.Windows.Forms.TextBox
				Me.Controls.Add(txt_Ref(i))
				With txt_Ref(i)
					.Height = 20
					.Width = iWidth(19) - 1
					.Top = 55 + i * 20
					.Left = iPosX(19)
					.Visible = bEnable(19)
					.ImeMode = System.Windows.Forms.ImeMode.Disable
					.Name = "txt_Ref"
					.Parent = Me.grb_List
					.Tag = i
					.TextAlign = HorizontalAlignment.Left
					.TabStop = False
					' The reference and stay boxes are read-only. Their value is not typed in;
					' their DoubleClick handlers are wired below instead.
					.ReadOnly = True
					' An empty ContextMenu replaces the default text box right-click menu, so the
					' standard copy and paste menu does not appear.
					.ContextMenu = New System.Windows.Forms.ContextMenu
					' Read-only text boxes normally draw with the control colour. Forcing the
					' window colour makes them look like the editable columns.
					.BackColor = SystemColors.Window
					AddHandler .KeyDown, AddressOf TextBox_KeyDown
					AddHandler .KeyPress, AddressOf txt_Ref_KeyPress
					AddHandler .DoubleClick, AddressOf Txt_Ref_DoubleClick
					' The reference and stay columns both use Txt_TS_Leave as their Leave handler.
					AddHandler .Leave, AddressOf Txt_TS_Leave
					AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
				End With

				If grb_List.Controls.Contains(txt_TSON(i)) Then
					grb_List.Controls.Remove(txt_TSON(i))
					txt_TSON(i).Dispose()
				End If
				txt_TSON(i) = New System.Windows.Forms.TextBox
				Me.Controls.Add(txt_TSON(i))
				With txt_TSON(i)
					.Height = 20
					.Width = iWidth(20) - 1
					.Top = 55 + i * 20
					.Left = iPosX(20)
					.Visible = bEnable(20)
					.ImeMode = System.Windows.Forms.ImeMode.Disable
					.Name = "txt_TSON"
					.Parent = Me.grb_List
					.Tag = i
					.TextAlign = HorizontalAlignment.Left
					.TabStop = False
					.ReadOnly = True
					.ContextMenu = New System.Windows.Forms.ContextMenu
					.BackColor = SystemColors.Window
					AddHandler .KeyDown, AddressOf TextBox_KeyDown
					AddHandler .KeyPress, AddressOf txt_TS_KeyPress
					AddHandler .DoubleClick, AddressOf Txt_TS_DoubleClick
					AddHandler .Leave, AddressOf Txt_TS_Leave
					AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
				End With
			Next i

			' The scrollbar ranges over steps 1–99 with a page of 7 rows. A WinForms scrollbar's
			' highest reachable Value is Maximum − LargeChange + 1 = 93, and a top step of 93
			' shows steps 93–99.
			VSB_List.LargeChange = 7
			VSB_List.Maximum = 99
			VSB_List.Minimum = 1

			'コンボボックスの設定
			cmb_Exit_Syori.Items.Clear() '運転終了後の条件設定のコンボボックスコントロール
			' The insertion order sets each entry's SelectedIndex: power off 0, standby 1, end
			' relay 2, next program 3, hold 4, at-return 5. The start-condition combos below
			' likewise get 0 none, 1 direct, 2 set point.
			cmb_Exit_Syori.Items.Add(rm.getString("POW_OFF")) 'OFF 電源断
			cmb_Exit_Syori.Items.Add(rm.getString("STANDBY")) '待机
			cmb_Exit_Syori.Items.Add(rm.getString("EXIT_CON")) '终了リレー ON
			cmb_Exit_Syori.Items.Add(rm.getString("NEXTPG")) '次プログラム
			cmb_Exit_Syori.Items.Add(rm.getString("HOLD")) '保温
			cmb_Exit_Syori.Items.Add(rm.getString("AT_RETURN")) '復帰時
			cmb_StartTemp.Items.Clear() '温度初期設定のコンボボックスコントロール
			cmb_StartTemp.Items.Add(rm.getString("STR_NOT")) 'しない
			cmb_StartTemp.Items.Add(rm.getString("STR_CHB")) '直接
			cmb_StartTemp.Items.Add(rm.getString("STR_SET")) 'セットポイント
			cmb_StartHumi.Items.Clear() '湿度初期設定のコンボボックスコントロール
			cmb_StartHumi.Items.Add(rm.getString("STR_NOT")) 'しない
			cmb_StartHumi.Items.Add(rm.getString("STR_CHB")) '直接
			cmb_StartHumi.Items.Add(rm.getString("STR_SET")) 'セットポイント
			cmb_StartPress.Items.Clear() '圧力初期設定のコンボボックスコントロール
			cmb_StartPress.Items.Add(rm.getString("STR_NOT")) 'しない
			cmb_StartPress.Items.Add(rm.getString("STR_CHB")) '直接
			cmb_StartPress.Items.Add(rm.getString("STR_SET")) 'セットポイント
			cmb_StartWallTemp.Items.Clear() '壁面温度初期設定のコンボボックスコントロール
			cmb_StartWallTemp.Items.Add(rm.getString("STR_NOT")) 'しない
			cmb_StartWallTemp.Items.Add(rm.getString("STR_CHB")) '直接
			cmb_StartWallTemp.Items.Add(rm.getString("STR_SET")) 'セットポイント
			' Both cycle combos are cleared before refilling, so repeated calls do not add their
			' two entries again.
			cmb_Count1.Items.Clear() 'サイクル設定のコンボボックスコントロール
			cmb_Count2.Items.Clear() 'サイクル設定のコンボボックスコントロール
			cmb_Count1.Items.Add(rm.getString("ON_F")) '有(F"7")
			cmb_Count1.Items.Add(rm.getString("OFF_F")) '無(F"5")
			cmb_Count2.Items.Add(rm.getString("ON_F")) '有(F"7")
			cmb_Count2.Items.Add(rm.getString("OFF_F")) '無(F"5")

			'サイクル設定のコントロールイベントハンドラのアドレス指定
			RemoveHandler NUD_Count1.Leave, AddressOf NumericUpDown_Leave
			' The handler is removed before it is added, so each box keeps exactly one Leave
			' subscription however many times MakeList runs. Removing a handler that is not
			' attached does nothing.
			RemoveHandler NUD_Count1F.Leave, AddressOf NumericUpDown_Leave
			RemoveHandler NUD_Count1T.Leave, AddressOf NumericUpDown_Leave
			RemoveHandler NUD_Count2.Leave, AddressOf NumericUpDown_Leave
			RemoveHandler NUD_Count2F.Leave, AddressOf NumericUpDown_Leave
			RemoveHandler NUD_Count2T.Leave, AddressOf NumericUpDown_Leave
			AddHandler NUD_Count1.Leave, AddressOf NumericUpDown_Leave
			AddHandler NUD_Count1F.Leave, AddressOf NumericUpDown_Leave
			AddHandler NUD_Count1T.Leave, AddressOf NumericUpDown_Leave
			AddHandler NUD_Count2.Leave, AddressOf NumericUpDown_Leave
			AddHandler NUD_Count2F.Leave, AddressOf NumericUpDown_Leave
			AddHandler NUD_Count2T.Leave, AddressOf NumericUpDown_Leave

			' This releases the layout suspension started before the column setup, so all the new
			' controls are laid out in one pass.
			Me.ResumeLayout()

		Catch ex As Exception
			' Any failure above ends the setup at that point and shows only the exception message,
			' under the caption "ERROR". The steps after the failing line do not run.
			MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		End Try

	End Sub

End Class
End Namespace
