' Lays out the program-editing form: it sets every caption from the resource manager rm, loads the
' button bitmaps, and builds the step-list grid inside grb_List. MakeList first fills four
' parallel 30-slot arrays (left, width, header text, visibility), choosing values by whether
' PGDataType is Oven. Those slots then position one header label each and the seven rows of
' per-step buttons, text boxes and combo boxes. Each row control carries its row index in Tag and
' is wired to shared key, leave, click and selection handlers. Old controls are disposed and
' recreated on every call, so the method can run more than once.
Namespace EditTri
Partial Public Class FrmEditTri
    Inherits System.Windows.Forms.Form

#Region "Functions / Subs"

    ''' <summary>
    ''' Rebuilds all localized text, images and list-grid controls of the form in one pass. Slot
    ''' indexes in the local arrays are shared between the header labels and the row controls: a row
    ''' control reads the Left, Width and Visible of the slot whose header sits above it. Because
    ''' existing controls, bitmaps and NumericUpDown handlers are released or removed before new
    ''' ones are made, a second call replaces the grid rather than stacking a copy on top of it.
    ''' </summary>
    Private Sub MakeList()

        ' Slots 0 to 29 describe the header cells. Slots 1 to 4 are the upper-tier group headers,
        ' and slots 5 and up are the lower-tier column headers beneath them. A slot never assigned
        ' keeps Left 0, Width 0, a Nothing caption and Visible False, which hides its header.
        Dim Lint_Left(29) As Long
        Dim Lint_Width(29) As Long
        Dim Lstr_Col(29) As String
        Dim lflg_Visible(29) As Boolean
        ' True only when the loaded program data type is Oven. The oven layout shows the pressure,
        ' pressure-control, vent and inert columns and the pressure start and warning groups. The
        ' other layout shows humidity, sample, deviation, wind, ref, heater, dehumidify,
        ' sub-humidity and auto-drain instead.
        Dim lbn_Oven As Boolean = (enmPGDATA_TYPE.Oven = PGDataType)

        Try
            ' Every caption below comes from rm by key, so the text follows whatever language rm
            ' is currently set to.
            Me.Text = rm.getString("EDIT_TI")                                   '-- 編集｟画面タイトル｠

            lab_PrgName_T.Text = rm.getString("PG_NAME")                        '-- プログラム名
            lab_PrgNo_T.Text = rm.getString("PG_NO")                            '-- プログラム№
            lab_PrgMemo_T.Text = rm.getString("PG_MEMO")                        '-- プログラムメモ

            Label11.Text = rm.getString("PG_SUM")                               '-- プログラム合計時間
            lbl_SumTimeG.Text = rm.getString("PG_SUM_G")

            grb_List.Text = rm.getString("PG_LIST")                             '-- リスト部｟Groupboxタイトル｠

            grb_Exit.Text = rm.getString("PG_EXIT")                             '-- 終了条件
            Label3.Text = rm.getString("PG_EXIT1")                              '-- プログラムNo
            lblPGMNo.Text = rm.getString("PG_EXIT2")                            '-- から
            lblConNo.Text = rm.getString("PG_EXIT3")                            '-- 連続回数

            grb_Count.Text = rm.getString("PG_CNT")                             '-- サイクルカウント
            ' Two resource strings are joined with a single space to form one label caption. The
            ' same prefix is shared by both cycle-count lines, which differ only in their second
            ' key.
            Label6.Text = rm.getString("PG_CNT5") & " " & rm.getString("PG_CNT1")     '-- 終了時サイクルカウントを
            Label7.Text = rm.getString("PG_CNT5") & " " & rm.getString("PG_CNT2")     '-- 終了時サイクルカウントを
            Label12.Text = rm.getString("PG_CNT4")                              '-- で
            Label13.Text = rm.getString("PG_CNT4")                              '-- で
            Label8.Text = rm.getString("PG_CNT3")                               '-- に戻す
            Label9.Text = rm.getString("PG_CNT3")                               '-- に戻す

            grb_Start.Text = rm.getString("PG_STR1")                            '-- 開始条件
            grb_Warn.Text = rm.getString("PG_WARN")                             '-- 警報お設定
            ' The warning groups reuse the generic TEMP, HUMI, LOWER and UPPER keys, so one
            ' translation serves several labels.
            grb_WarnTemp.Text = rm.getString("TEMP")                            '-- 温度
            grb_WarnHumi.Text = rm.getString("HUMI")                            '-- 湿度
            lblWarnTempMin.Text = rm.getString("LOWER")                         '-- 下限
            lblWarnTempMax.Text = rm.getString("UPPER")                         '-- 上限
            lblWarnHumiMin.Text = rm.getString("LOWER")                         '-- 下限
            lblWarnHumiMax.Text = rm.getString("UPPER")                         '-- 上限
            grb_WarnDev.Text = rm.getString("PG_WARNDEV")                       '-- 偏差警報に設定
            grb_WarnDevTemp.Text = rm.getString("TEMP")                         '-- 温度
            grb_WarnDevHumi.Text = rm.getString("HUMI")                         '-- 湿度
            lblWarnDevTempMin.Text = rm.getString("LOWER")                      '-- 下限
            lblWarnDevTempMax.Text = rm.getString("UPPER")                      '-- 上限
            lblWarnDevHumiMin.Text = rm.getString("LOWER")                      '-- 下限
            lblWarnDevHumiMax.Text = rm.getString("UPPER")                      '-- 上限

            'どこでもいいからNumericUpDown参照しないと、Undefined並ぶ
            NUD_WarnDevTempMin.Text = ""
            ' Clearing the text of the deviation NumericUpDown boxes touches each control while
            ' the form is being set up.
            NUD_WarnDevTempMax.Text = ""
            NUD_WarnDevHumiMin.Text = ""
            NUD_WarnDevHumiMax.Text = ""

            grb_WarnPress.Text = rm.getString("PRESS")                          '-- 圧力
            lblWarnPressMin.Text = rm.getString("LOWER")                        '-- 下限
            lblWarnPressMax.Text = rm.getString("UPPER")                        '-- 上限
            grb_WarnDevPress.Text = rm.getString("PRESS")                       '-- 圧力
            lblWarnDevPressMin.Text = rm.getString("LOWER")                     '-- 下限
            lblWarnDevPressMax.Text = rm.getString("UPPER")                     '-- 上限
            'どこでもいいからNumericUpDown参照しないと、Undefined並ぶ
            NUD_WarnDevPressMin.Text = ""
            NUD_WarnDevPressMax.Text = ""

            Label5.Text = rm.getString("PG_STR2")                               '-- をクリアしてから開始する
            Label10.Text = rm.getString("PG_STR3")                              '-- をクリアしてから開始する

            grb_Graph.Text = rm.getString("PG_SYU")                             '-- 表示条件
            cmd_Graph.Text = rm.getString("PG_SYU1")                            '-- 表示条件を開く
            ' The graph bitmaps are form fields that are replaced on each call, so the previous
            ' pair is disposed first to release its GDI handles.
            If bmpGraph IsNot Nothing Then bmpGraph.Dispose()
            If bmpGraphSelect IsNot Nothing Then bmpGraphSelect.Dispose()
            ' New Bitmap makes a separate bitmap from the resource image. MakeTransparent then
            ' turns every pixel matching the OLE colour intTransparentRGB transparent. FromOle
            ' reads that integer in OLE byte order, not ARGB.
            bmpGraph = New Bitmap(My.Resources.Resources.Graph)
            bmpGraph.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
            bmpGraphSelect = New Bitmap(My.Resources.Resources.GraphSelect)
            bmpGraphSelect.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
            ' Only the plain graph image is put on the button here; bmpGraphSelect is kept in its
            ' field for later use.
            cmd_Graph.Image = bmpGraph

            Label2.Text = rm.getString("PG_SYU2")                               '-- 表示条件を閉じる
            ' Releases the previous arrow image before a new one is assigned, so repeated calls do
            ' not pile up bitmaps.
            If cmd_Left.Image IsNot Nothing Then cmd_Left.Image.Dispose()
            ' Declared As Object, so MakeTransparent is bound at run time. One bitmap instance is
            ' shown on both cmd_Left and cmd_GE_Left. The next call disposes that shared bitmap
            ' through cmd_Left.Image.
            Dim bmpLeft As Object = New Bitmap(My.Resources.Resources.Left)
            bmpLeft.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
            cmd_Left.Image = bmpLeft                                            '-- ←
            cmd_GE_Left.Image = bmpLeft
            If cmd_Right.Image IsNot Nothing Then cmd_Right.Image.Dispose()
            ' The right-arrow image follows the same dispose, load and share pattern for cmd_Right
            ' and cmd_GE_Right.
            Dim bmpRight As Object = New Bitmap(My.Resources.Resources.Right)
            bmpRight.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
            cmd_Right.Image = bmpRight                                          '-- →
            cmd_GE_Right.Image = bmpRight
            If cmd_LeftP.Image IsNot Nothing Then cmd_LeftP.Image.Dispose()
            ' The page-step arrow images repeat the same pattern, with one bitmap serving both the
            ' list button and the matching graph button.
            Dim bmpLeftPage As Object = New Bitmap(My.Resources.Resources.LeftPage)
            bmpLeftPage.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
            cmd_LeftP.Image = bmpLeftPage                                       '-- ←
            cmd_GE_LeftP.Image = bmpLeftPage
            If cmd_RightP.Image IsNot Nothing Then cmd_RightP.Image.Dispose()
            Dim bmpRightPage As Object = New Bitmap(My.Resources.Resources.RightPage)
            bmpRightPage.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
            cmd_RightP.Image = bmpRightPage                                     '-- →
            cmd_GE_RightP.Image = bmpRightPage

            cmd_GOK.Text = rm.getString("OK_F")                                 '-- ＯＫ

            Lab_GPress.Text = rm.getString("PG_SYU3")                           '-- 圧力
            Lab_GPress_Kara.Text = rm.getString("KARA")                         '-- 空白
            ' Builds the caption as a name followed by a unit in square brackets, taken from two
            ' separate resource keys.
            lbl_StartPress.Text = rm.getString("PRESS") & "[" & rm.getString("HPA") & "]"                                           '-- 圧力[hPa]

            grb_GraphShori.Text = rm.getString("GR_SYO")                        '-- 処理項目
            Rab_Temp.Text = rm.getString("GR_TEMP")                             '-- 温度
            Rab_Humi.Text = rm.getString("GR_HUMI")                             '-- 湿度
            Rab_Press.Text = rm.getString("GR_PRESS")                           '-- 圧力
            Cmd_Print.Text = rm.getString("GR_PRINT")                           '-- 印刷
            ' The print button image is replaced the same way: dispose the old one, load a copy,
            ' make the key colour transparent and assign it.
            If Cmd_Print.Image IsNot Nothing Then Cmd_Print.Image.Dispose()
            Dim bmpPrint As Object = New Bitmap(My.Resources.Resources.Print)
            bmpPrint.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
            Cmd_Print.Image = bmpPrint

            GroupBox4.Text = rm.getString("GR_NOW")                             '-- 現在値
            Lab_GE_TimeT.Text = rm.getString("GR_N_TIME")                       '-- 時間
            Lab_GE_Temp_T.Text = rm.getString("GR_N_TEMP")                      '-- 温度
            Lab_GE_Humi_T.Text = rm.getString("GR_N_HUMI")                      '-- 湿度
            Lab_GE_Ref_T.Text = rm.getString("GR_N_REF")                        '-- 設定値
            Lab_GE_SOAK_T.Text = rm.getString("GR_N_SOAK")                      '-- 均熱
            Lab_GE_TS_T.Text = rm.getString("GR_N_TS")                          '-- 安定度
            Lab_GE_Sample_T.Text = rm.getString("GR_N_SAMPLE")                  '-- 試料
            Lab_GE_DevMax_T.Text = rm.getString("GR_N_DEVMAX")                  '-- 上限偏差
            Lab_GE_DevMin_T.Text = rm.getString("GR_N_DEVMIN")                  '-- 下限偏差
            Lab_GE_Pause_T.Text = rm.getString("GR_N_PAUSE")                    '-- ポーズ
            Lab_GE_Wind_T.Text = rm.getString("GR_N_WIND")                      '-- ワインド
            Lab_GE_Heater_T.Text = rm.getString("GR_N_HEATER")                  '-- ヒータ
            Lab_GE_Dehu_T.Text = rm.getString("GR_N_DEHU")                      '-- 除湿
            Lab_GE_SubHu_T.Text = rm.getString("GR_N_SUBHU")                    '-- サブ湿度
            Lab_GE_AutoDrain_T.Text = rm.getString("GR_N_AUTODRAIN")            '-- 自動ドレン
            Lab_GE_Press_T.Text = rm.getString("GR_N_PRESS")                    '-- 圧力
            Lab_GE_PressCtrl_T.Text = rm.getString("GR_N_PRESSCTRL")            '-- 圧力制御
            Lab_GE_Vent_T.Text = rm.getString("GR_N_VENT")                      '-- ベント
            Lab_GE_InertCnt_T.Text = rm.getString("GR_N_INERTCNT")              '-- 不活性化前カウント
            Lab_GE_InertMax_T.Text = rm.getString("GR_N_INERTMAX")              '-- 不活性化上限
            Lab_GE_InertMin_T.Text = rm.getString("GR_N_INERTMIN")              '-- 不活性化下限
            cmd_PgmGraphInit.Text = rm.getString("GR_INI")                      '-- グラフ初期化

            ' Each graph-interval caption is a label key followed by its unit key in brackets
            ' (temperature, humidity, pressure).
            Lab_GE_TempH_T.Text = rm.getString("GR_INT_T") & "[" & rm.getString("ONDO") & "]"                                 '-- 温度[
            Lab_GE_HumiH_H.Text = rm.getString("GR_INT_H") & "[" & rm.getString("PRH") & "]"                                  '-- 湿度[
            Lab_GE_PressH_T.Text = rm.getString("GR_INT_PRESS") & "[" & rm.getString("HPA") & "]"                               '-- 圧力[
            Label1.Text = rm.getString("KARA")                                  '-- 空白
            Lab_GE_ScrTime_T.Text = rm.getString("GR_INT_P")                    '-- 秒間隔
            Lab_GE_TempGrid_T.Text = rm.getString("GR_INT_TEMP_G")              '-- 温度グリッド
            Lab_GE_HumiGrid_T.Text = rm.getString("GR_INT_HUMI_G")              '-- 湿度グリッド
            Lab_GE_TimeGrid_T.Text = rm.getString("GR_INT_TIME_G")              '-- 時間グリッド
            Lab_GE_PressGrid_T.Text = rm.getString("GR_INT_PRESS_G")              '-- 圧力グリッド
            ' A full-width colon is appended to the change-rate caption instead of a bracketed
            ' unit.
            Lab_GE_CngRate_T.Text = rm.getString("CHANGE_RATE") & "："
            cmd_Ok.Text = rm.getString("GR_OK")                                 '-- OK

            ' The list bitmaps are form fields like the graph pair, so both are disposed before
            ' being reloaded.
            If bmpList IsNot Nothing Then bmpList.Dispose()
            If bmpListSelect IsNot Nothing Then bmpListSelect.Dispose()
            bmpList = New Bitmap(My.Resources.Resources.List)
            bmpList.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
            bmpListSelect = New Bitmap(My.Resources.Resources.ListSelect)
            bmpListSelect.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
            ' The OK button is given the selected variant of the list image, not the plain
            ' bmpList.
            cmd_Ok.Image = bmpListSelect

            cmd_GECancel.Text = rm.getString("GR_RET")                          '-- 戻る
            If cmd_GECancel.Image IsNot Nothing Then cmd_GECancel.Image.Dispose()
            ' The cancel and save buttons each receive their own bitmap. That bitmap is disposed
            ' through the button's Image on the next call.
            Dim bmpQuit As Object = New Bitmap(My.Resources.Resources.Cancel)
            bmpQuit.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
            cmd_GECancel.Image = bmpQuit

            cmd_Save.Text = rm.getString("GR_SAVE")                             '-- 保存
            If cmd_Save.Image IsNot Nothing Then cmd_Save.Image.Dispose()
            Dim bmpSave As Object = New Bitmap(My.Resources.Resources.Save)
            bmpSave.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
            cmd_Save.Image = bmpSave

            'MenuStrip
            tsmFile.Text = rm.getString("M_FILE")
            ' Menu captions are set from resource keys. The language items use the same rm lookup,
            ' so they are re-read in the current language on every call.
            tsmFile_Open.Text = rm.getString("M_OPEN")                          '-- ファイルを開く
            tsmFile_Update.Text = rm.getString("M_SAVE")                        '-- 上書き保存
            tsmFile_Save.Text = rm.getString("M_SAVEAS")                        '-- 名前をつけて保存
            tsmFile_End.Text = rm.getString("M_END")                            '-- 終了
            tsmEdit.Text = rm.getString("M_EDIT")                               '-- 編集
            TSM_Edit_Chang.Text = rm.getString("M_CHANG")                       '-- 変更
            TSM_HELP.Text = rm.getString("M_HELP")                              '-- ヘルプ
            TSM_Help_Ver.Text = rm.getString("M_VER")                           '-- バージョン情報
            TSM_LANGUAGE.Text = rm.getstring("LANGUAGE_M")        '-- 言語
            TSM_Language_J.Text = rm.getstring("LANGUAGE_J_M")    '-- 日本語
            TSM_Language_E.Text = rm.getstring("LANGUAGE_E_M")                  '-- 英語

            'ContextMenuStrip
            TSM_List_Add.Text = rm.getString("L_INS")
            ' Item captions come from resource keys. The context menu CMS_List is attached to each
            ' step button further down.
            TSM_List_Del.Text = rm.getString("L_DEL")
            TSM_List_Clera.Text = rm.getString("L_NULL")
            TSM_List_Copy.Text = rm.getString("COPY_M")
            TSM_List_Pase.Text = rm.getString("L_PASTE")
            TSM_List_CopyIns.Text = rm.getString("L_COPY_INS")
            ' Caps the program name at 15 characters. The memo limit comes from the gc_intStepTop
            ' constant.
            txt_PrgName.MaxLength = 15         '最大長15文字
            txt_PrgMemo.MaxLength = gc_intStepTop

            ' Suspends layout while dozens of controls are created and moved, so the form lays
            ' them out once at ResumeLayout instead of after each change.
            Me.SuspendLayout()

            ' Slot 0 is the step-number column at x 3, width 40, which ends at 43 where the first
            ' group header starts. Slot 3, the inert group, is shown only in oven mode.
            Lint_Width(0) = 40 : Lint_Left(0) = 3 : lstr_Col(0) = rm.getString("STEP_N") : lflg_Visible(0) = True
            Lint_Width(3) = 238 : Lint_Left(3) = 501 : lstr_Col(3) = rm.getString("INERT") : lflg_Visible(3) = lbn_Oven

            ' Oven upper tier: POINT spans 43 + 352 = 395, SLOPES 395 + 106 = 501, INERT 501 + 238
            ' = 739 and DET_SEL 739 + 157 = 896. The group headers therefore tile the width with
            ' no overlap, and the scroll bar is placed at 897.
            If lbn_Oven Then
                Lint_Width(1) = 352 : Lint_Left(1) = 43 : lstr_Col(1) = rm.getString("POINT") : lflg_Visible(1) = True
                Lint_Width(2) = 106 : Lint_Left(2) = 395 : lstr_Col(2) = rm.getString("SLOPES") : lflg_Visible(2) = True
                Lint_Width(4) = 157 : Lint_Left(4) = 739 : lstr_Col(4) = rm.getString("DET_SEL") : lflg_Visible(4) = True
            Else
                ' Non-oven upper tier: POINT spans 43 + 277 = 320, SLOPES 320 + 174 = 494 and
                ' DET_SEL 494 + 429 = 923. Slot 3 stays hidden, so DET_SEL begins where SLOPES
                ' ends, and the scroll bar is placed at 923.
                Lint_Width(1) = 277 : Lint_Left(1) = 43 : lstr_Col(1) = rm.getString("POINT") : lflg_Visible(1) = True
                Lint_Width(2) = 174 : Lint_Left(2) = 320 : lstr_Col(2) = rm.getString("SLOPES") : lflg_Visible(2) = True
                Lint_Width(4) = 429 : Lint_Left(4) = 494 : lstr_Col(4) = rm.getString("DET_SEL") : lflg_Visible(4) = True
            End If

            ' Slots used by only one mode are set once with their visibility tied to lbn_Oven. For
            ' example, humidity slot 6 shows only outside oven mode and pressure slot 7 only in
            ' oven mode, even though both are given positions.
            Lint_Width(6) = 40 : Lint_Left(6) = 83 : lstr_Col(6) = rm.getString("HUMI") : lflg_Visible(6) = Not lbn_Oven
            Lint_Width(7) = 48 : Lint_Left(7) = 91 : lstr_Col(7) = rm.getString("PRESS") : lflg_Visible(7) = lbn_Oven
            Lint_Width(8) = 88 : Lint_Left(8) = 139 : lstr_Col(8) = rm.getString("PRESSCTRL") : lflg_Visible(8) = lbn_Oven
            Lint_Width(9) = 83 : Lint_Left(9) = 227 : lstr_Col(9) = rm.getString("VENT") : lflg_Visible(9) = lbn_Oven
            Lint_Width(11) = 47 : Lint_Left(11) = 193 : lstr_Col(11) = rm.getString("SAMPLE") : lflg_Visible(11) = Not lbn_Oven
            Lint_Width(12) = 40 : Lint_Left(12) = 240 : lstr_Col(12) = rm.getString("DEVMAX") : lflg_Visible(12) = Not lbn_Oven
            Lint_Width(13) = 40 : Lint_Left(13) = 280 : lstr_Col(13) = rm.getString("DEVMIN") : lflg_Visible(13) = Not lbn_Oven
            Lint_Width(17) = 53 : Lint_Left(17) = 448 : lstr_Col(17) = rm.getString("PRESS") : lflg_Visible(17) = lbn_Oven
            Lint_Width(18) = 82 : Lint_Left(18) = 501 : lstr_Col(18) = rm.getString("INERTCNT") : lflg_Visible(18) = lbn_Oven
            Lint_Width(19) = 78 : Lint_Left(19) = 583 : lstr_Col(19) = rm.getString("INERTMAX") : lflg_Visible(19) = lbn_Oven
            Lint_Width(20) = 78 : Lint_Left(20) = 661 : lstr_Col(20) = rm.getString("INERTMIN") : lflg_Visible(20) = lbn_Oven
            Lint_Width(23) = 42 : Lint_Left(23) = 588 : lstr_Col(23) = rm.getString("WIND") : lflg_Visible(23) = Not lbn_Oven
            Lint_Width(24) = 42 : Lint_Left(24) = 630 : lstr_Col(24) = rm.getString("REF") : lflg_Visible(24) = Not lbn_Oven
            Lint_Width(25) = 52 : Lint_Left(25) = 672 : lstr_Col(25) = rm.getString("HEATER_L") : lflg_Visible(25) = Not lbn_Oven
            Lint_Width(26) = 56 : Lint_Left(26) = 724 : lstr_Col(26) = rm.getString("DEHU") : lflg_Visible(26) = Not lbn_Oven
            Lint_Width(27) = 66 : Lint_Left(27) = 780 : lstr_Col(27) = rm.getString("SUBHU") : lflg_Visible(27) = Not lbn_Oven
            Lint_Width(28) = 47 : Lint_Left(28) = 846 : lstr_Col(28) = rm.getString("AUTODRAIN") : lflg_Visible(28) = Not lbn_Oven

            Lint_Width(10) = 85 : Lint_Left(10) = 123 : lstr_Col(10) = rm.getString("TIME") : lflg_Visible(10) = True

            If lbn_Oven Then
                ' Oven lower tier under POINT: TEMP 43 to 91, PRESS 91 to 139, PRESSCTRL 139 to
                ' 227, VENT 227 to 310 and TIME 310 to 395. Under SLOPES: TEMP 395 to 448 and
                ' PRESS 448 to 501. Under DET_SEL: SOAK 739 to 795, PAUSE 795 to 852 and TSON 852
                ' to 896.
                Lint_Width(5) = 48 : Lint_Left(5) = 43 : lstr_Col(5) = rm.getString("TEMP") : lflg_Visible(5) = True
                Lint_Width(10) = 85 : Lint_Left(10) = 310 : lstr_Col(10) = rm.getString("TIME") : lflg_Visible(10) = True
                Lint_Width(14) = 53 : Lint_Left(14) = 395 : lstr_Col(14) = rm.getString("TEMP") : lflg_Visible(14) = True
                ' Slot 16 is given a position in oven mode but is hidden there, because its
                ' visibility is Not lbn_Oven.
                Lint_Width(16) = 50 : Lint_Left(16) = 444 : lstr_Col(16) = rm.getString("HUMI") : lflg_Visible(16) = Not lbn_Oven
                Lint_Width(21) = 56 : Lint_Left(21) = 739 : lstr_Col(21) = rm.getString("SOAK") : lflg_Visible(21) = True
                Lint_Width(22) = 57 : Lint_Left(22) = 795 : lstr_Col(22) = rm.getString("PAUSE") : lflg_Visible(22) = True
                Lint_Width(29) = 44 : Lint_Left(29) = 852 : lstr_Col(29) = rm.getString("TSON_E") : lflg_Visible(29) = True

                ' In oven mode the list group box moves to x 21 with width 915, narrower than the
                ' non-oven 942. This matches the upper-tier headers ending at 896.
                VSB_List.Left = 897
                grb_List.Left = 21
                grb_List.Width = 915
            Else
                ' Non-oven lower tier under POINT: TEMP 43 to 83, HUMI 83 to 123, TIME 123 to 193,
                ' SAMPLE 193 to 240, DEVMAX 240 to 280 and DEVMIN 280 to 320. Under SLOPES: TEMP
                ' 320 to 407, CHANGE_RATE 407 to 449 and HUMI 449 to 494.
                Lint_Width(5) = 40 : Lint_Left(5) = 43 : lstr_Col(5) = rm.getString("TEMP") : lflg_Visible(5) = True
                Lint_Width(10) = 70 : Lint_Left(10) = 123 : lstr_Col(10) = rm.getString("TIME") : lflg_Visible(10) = True
                Lint_Width(14) = 87 : Lint_Left(14) = 320 : lstr_Col(14) = rm.getString("TEMP") : lflg_Visible(14) = True
                ' Slot 15 (change rate) is set only in this branch. In oven mode its slot keeps
                ' its defaults and its header is hidden.
                Lint_Width(15) = 42 : Lint_Left(15) = 407 : lstr_Col(15) = rm.getString("CHANGE_RATE") : lflg_Visible(15) = True
                Lint_Width(16) = 45 : Lint_Left(16) = 449 : lstr_Col(16) = rm.getString("HUMI") : lflg_Visible(16) = Not lbn_Oven
                ' Non-oven DET_SEL columns run from SOAK at 494 through PAUSE, WIND, REF, HEATER,
                ' DEHU, SUBHU and AUTODRAIN to TSON, which ends at 893 + 30 = 923.
                Lint_Width(21) = 47 : Lint_Left(21) = 494 : lstr_Col(21) = rm.getString("SOAK") : lflg_Visible(21) = True
                Lint_Width(22) = 47 : Lint_Left(22) = 541 : lstr_Col(22) = rm.getString("PAUSE") : lflg_Visible(22) = True
                Lint_Width(29) = 30 : Lint_Left(29) = 893 : lstr_Col(29) = rm.getString("TSON_E") : lflg_Visible(29) = True

                VSB_List.Left = 923
                grb_List.Left = 5
                grb_List.Width = 942
            End If

            'Lab_Hd()
            For x As Integer = 0 To 29
                ' A header label from an earlier call is parented to grb_List, so it is looked up
                ' and removed there and then disposed. On a first call, the check removes nothing
                ' unless the slot already holds a label inside grb_List.
                If Me.grb_List.Controls.Contains(Lab_Hd(x)) Then
                    Me.grb_List.Controls.Remove(Lab_Hd(x))
                    Lab_Hd(x).Dispose()
                End If
                ' The label is added to the form and then re-parented to grb_List. A control has
                ' only one parent, so it ends up in the group box's collection, which is where the
                ' next call looks for it.
                Lab_Hd(x) = New Label
                Me.Controls.Add(Lab_Hd(x))
                With Lab_Hd(x)
                    .Height = IIf(x = 0, 47.0, 19L)
                    .Height = IIf(x >= 5, 27.0, .Height)
                    ' Upper-tier headers start at 15 and end at 34; lower-tier headers start at
                    ' 35. Both the step header (15 + 47) and the lower tier (35 + 27) reach 62, so
                    ' the grid's header bottoms line up.
                    .Top = IIf(x <= 4, 15, 35)
                    .Left = Lint_Left(x)
                    ' Subtracting one pixel leaves a one-pixel gap before the next slot's Left.
                    ' For example, oven POINT at 43 with width 351 ends at 394, and the next
                    ' header starts at 395.
                    .Width = Lint_Width(x) - 1
                    .Visible = lflg_Visible(x)
                    .Parent = grb_List
                    .Text = lstr_Col(x)
                    .ForeColor = Color.White
                    .BackColor = Color.DarkGray
                    .TextAlign = ContentAlignment.MiddleCenter
                End With
            Next

            ' Builds seven visible rows, indexes 0 to 6. Each row gets one control per column
            ' type, all removed and recreated like the header labels.
            For x As Integer = 0 To 6
                'cmd_Step()
                If Me.grb_List.Controls.Contains(cmd_Step(x)) Then
                    Me.grb_List.Controls.Remove(cmd_Step(x))
                    cmd_Step(x).Dispose()
                End If
                cmd_Step(x) = New Button
                Me.Controls.Add(cmd_Step(x))
                With cmd_Step(x)
                    .Height = 20
                    .Width = Lint_Width(0) - 1
                    ' Every control in row x sits 20 pixels below the one in row x − 1, starting
                    ' at gc_lngPRGMemoMax. With row height 20, the controls touch without overlap.
                    .Top = gc_lngPRGMemoMax + (x * 20)
                    .Left = Lint_Left(0)
                    .Parent = grb_List
                    .Text = CStr(x + 1) '-- Index 0 to 1 
                    ' Tag holds the zero-based row index, so the shared handlers can tell which
                    ' row fired.
                    .Tag = x
                    .ContextMenuStrip = CMS_List
                    ' TabStop is off for every grid control, so Tab does not walk the cells.
                    ' Keyboard movement is left to the attached key handlers.
                    .TabStop = False
                End With

                'txt_Temp()
                '-- リスト部｟TextBox｠
                If Me.grb_List.Controls.Contains(txt_Temp(x)) Then
                    Me.grb_List.Controls.Remove(txt_Temp(x))
                    txt_Temp(x).Dispose()
                End If
                ' The temperature box uses slot 5 for position and visibility and accepts at most
                ' 7 characters. Its IME is disabled so only direct key input reaches it.
                txt_Temp(x) = New TextBox
                Me.Controls.Add(txt_Temp(x))
                With txt_Temp(x)
                    .Height = 20 '-- Textbox Height
                    .Width = Lint_Width(5) - 1
                    .Top = gc_lngPRGMemoMax + (x * 20)
                    .Left = Lint_Left(5)
                    .Visible = lflg_Visible(5)
                    .Name = "txt_Temp"
                    .MaxLength = 7
                    .Parent = grb_List
                    .ImeMode = Windows.Forms.ImeMode.Disable
                    .Tag = x
                    .TextAlign = HorizontalAlignment.Right
                    .TabStop = False
                    ' The same five handlers serve every numeric text box in the grid. The Name
                    ' set above and the row index in Tag are what distinguish one cell from
                    ' another.
                    AddHandler .KeyDown, AddressOf TextBox_KeyDown
                    AddHandler .KeyPress, AddressOf TextBox_KeyPress
                    AddHandler .Leave, AddressOf TextBox_Leave
                    AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                    AddHandler .DoubleClick, AddressOf TextBox_DoubleClick
                End With

                'txt_Humi()
                '-- リスト部｟TextBox｠
                If Me.grb_List.Controls.Contains(txt_Humi(x)) Then
                    Me.grb_List.Controls.Remove(txt_Humi(x))
                    txt_Humi(x).Dispose()
                End If
                ' The humidity box follows slot 6, so it appears only outside oven mode, and it is
                ' limited to 6 characters.
                txt_Humi(x) = New TextBox
                Me.Controls.Add(txt_Humi(x))
                With txt_Humi(x)
                    .Height = 20 '-- Textbox Height
                    .Width = Lint_Width(6) - 1
                    .Top = gc_lngPRGMemoMax + (x * 20)
                    .Left = Lint_Left(6)
                    .Visible = lflg_Visible(6)
                    .Name = "txt_Humi"
                    .MaxLength = 6
                    .Parent = grb_List
                    .ImeMode = Windows.Forms.ImeMode.Disable
                    .Tag = x
                    .TextAlign = HorizontalAlignment.Right
                    .TabStop = False
                    AddHandler .KeyDown, AddressOf TextBox_KeyDown
                    AddHandler .KeyPress, AddressOf TextBox_KeyPress
                    AddHandler .Leave, AddressOf TextBox_Leave
                    AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                    AddHandler .DoubleClick, AddressOf TextBox_DoubleClick
                End With

                'txt_Press()
                '-- リスト部｟TextBox｠
                If Me.grb_List.Controls.Contains(txt_Press(x)) Then
                    Me.grb_List.Controls.Remove(txt_Press(x))
                    txt_Press(x).Dispose()
                End If
                ' The pressure box follows slot 7, so it appears only in oven mode, with a
                ' 7-character limit.
                txt_Press(x) = New TextBox
                Me.Controls.Add(txt_Press(x))
                With txt_Press(x)
                    .Height = 20 '-- Textbox Height
                    .Width = Lint_Width(7) - 1
                    .Top = gc_lngPRGMemoMax + (x * 20)
                    .Left = Lint_Left(7)
                    .Visible = lflg_Visible(7)
                    .Name = "txt_Press"
                    .MaxLength = 7
                    .Parent = grb_List
                    .ImeMode = Windows.Forms.ImeMode.Disable
                    .Tag = x
                    .TextAlign = HorizontalAlignment.Right
                    .TabStop = False
                    AddHandler .KeyDown, AddressOf TextBox_KeyDown
                    AddHandler .KeyPress, AddressOf TextBox_KeyPress
                    AddHandler .Leave, AddressOf TextBox_Leave
                    AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                    AddHandler .DoubleClick, AddressOf TextBox_DoubleClick
                End With

                'cmb_PressCtrl()
                If Me.grb_List.Controls.Contains(cmb_PressCtrl(x)) Then
                    Me.grb_List.Controls.Remove(cmb_PressCtrl(x))
                    cmb_PressCtrl(x).Dispose()
                End If
                ' The pressure-control combo follows slot 8 (oven only). Its item index 0 is a
                ' blank entry, and indexes 1 to 5 are the five localized modes in the order they
                ' are added. Changing the order changes which index means which mode.
                cmb_PressCtrl(x) = New ComboBox
                Me.Controls.Add(cmb_PressCtrl(x))
                With cmb_PressCtrl(x)
                    .Height = 19
                    .Width = Lint_Width(8) - 1
                    .Top = gc_lngPRGMemoMax + (x * 20)
                    .Left = Lint_Left(8)
                    .Visible = lflg_Visible(8)
                    .Name = "cmb_PressCtrl"
                    .Parent = grb_List
                    .Items.Add("")
                    .Items.Add(rm.getString("USUALCTRL"))
                    .Items.Add(rm.getString("VACUUMING"))
                    .Items.Add(rm.getString("AIREXPOSURE"))
                    .Items.Add(rm.getString("INERT"))
                    .Items.Add(rm.getString("OFF_F"))
                    ' DropDownList restricts the value to the listed items, so selecting index 0
                    ' is the only way to show a blank cell.
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .Tag = x
                    .TabStop = False

                    AddHandler .Click, AddressOf ComBoBox_Click
                    AddHandler .KeyDown, AddressOf ComBoBox_KeyDown
                    AddHandler .KeyPress, AddressOf ComBoBox_KeyPress
                    AddHandler .Leave, AddressOf ComBoBox_Leave
                    AddHandler .SelectedIndexChanged, AddressOf ComBoBox_SelectedIndexChanged
                    ' The combo boxes share the text boxes' PreviewKeyDown handler, while their
                    ' other events use the combo-specific handlers.
                    AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                End With

                'cmb_Vent()
                If Me.grb_List.Controls.Contains(cmb_Vent(x)) Then
                    Me.grb_List.Controls.Remove(cmb_Vent(x))
                    cmb_Vent(x).Dispose()
                End If
                ' The vent combo follows slot 9 (oven only): blank, ON, OFF at indexes 0, 1, 2.
                cmb_Vent(x) = New ComboBox
                Me.Controls.Add(cmb_Vent(x))
                With cmb_Vent(x)
                    .Height = 19
                    .Width = Lint_Width(9) - 1
                    .Top = gc_lngPRGMemoMax + (x * 20)
                    .Left = Lint_Left(9)
                    .Visible = lflg_Visible(9)
                    .Name = "cmb_Vent"
                    .Parent = grb_List
                    .Items.Add("")
                    .Items.Add(rm.getString("ON_F"))
                    .Items.Add(rm.getString("OFF_F"))
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .Tag = x
                    .TabStop = False

                    AddHandler .Click, AddressOf ComBoBox_Click
                    AddHandler .KeyDown, AddressOf ComBoBox_KeyDown
                    AddHandler .KeyPress, AddressOf ComBoBox_KeyPress
                    AddHandler .Leave, AddressOf ComBoBox_Leave
                    AddHandler .SelectedIndexChanged, AddressOf ComBoBox_SelectedIndexChanged
                    AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                End With

                'txt_Time()
                '-- リスト部｟TextBox｠
                '時間－時
                If Me.grb_List.Controls.Contains(txt_TimeH(x)) Then
                    Me.grb_List.Controls.Remove(txt_TimeH(x))
                    txt_TimeH(x).Dispose()
                End If
                ' The time is split into hours, minutes and seconds boxes that share slot 10's
                ' Left. Their widths are fixed rather than taken from the slot. No Visible is
                ' assigned, so they stay visible in both modes.
                txt_TimeH(x) = New TextBox
                Me.Controls.Add(txt_TimeH(x))
                With txt_TimeH(x)
                    .Height = 20 '-- Textbox Height
                    .Width = 29
                    .Top = gc_lngPRGMemoMax + (x * 20)
                    .Left = Lint_Left(10)
                    .Name = "txt_TimeH"
                    ' Hours accept up to 4 digits, while minutes and seconds below accept 2 each.
                    .MaxLength = 4
                    .Parent = grb_List
                    .ImeMode = Windows.Forms.ImeMode.Disable
                    .Tag = x
                    .TextAlign = HorizontalAlignment.Right
                    .TabStop = False
                    ' The time boxes get key and leave handlers but no DoubleClick handler, unlike
                    ' the other numeric text boxes.
                    AddHandler .KeyDown, AddressOf TextBox_KeyDown
                    AddHandler .KeyPress, AddressOf TextBox_KeyPress
                    AddHandler .Leave, AddressOf TextBox_Leave
                    AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                End With
                '時間－分
                If Me.grb_List.Controls.Contains(txt_TimeM(x)) Then
                    Me.grb_List.Controls.Remove(txt_TimeM(x))
                    txt_TimeM(x).Dispose()
                End If
                txt_TimeM(x) = New TextBox
                Me.Controls.Add(txt_TimeM(x))
                With txt_TimeM(x)
                    .Height = 20 '-- Textbox Height
                    .Width = 19
                    .Top = gc_lngPRGMemoMax + (x * 20)
                    ' The minutes box starts one pixel after the hours box. In oven mode that is
                    ' 310 + 29 + 1 = 340; otherwise 123 + 29 + 1 = 153.
                    .Left = Lint_Left(10) + txt_TimeH(x).Width + 1
                    .Name = "txt_TimeM"
                    .MaxLength = 2
                    .Parent = grb_List
                    .ImeMode = Windows.Forms.ImeMode.Disable
                    .Tag = x
                    .TextAlign = HorizontalAlignment.Right
                    .TabStop = False
                    AddHandler .KeyDown, AddressOf TextBox_KeyDown
                    AddHandler .KeyPress, AddressOf TextBox_KeyPress
                    AddHandler .Leave, AddressOf TextBox_Leave
                    AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                End With
                '時間－秒
                If Me.grb_List.Controls.Contains(txt_TimeS(x)) Then
                    Me.grb_List.Controls.Remove(txt_TimeS(x))
                    txt_TimeS(x).Dispose()
                End If
                txt_TimeS(x) = New TextBox
                Me.Controls.Add(txt_TimeS(x))
                With txt_TimeS(x)
                    .Height = 20 '-- Textbox Height
                    .Width = 19
                    .Top = gc_lngPRGMemoMax + (x * 20)
                    ' The seconds box starts one pixel after the minutes box: 340 + 19 + 1 = 360
                    ' in oven mode, ending at 379 inside TIME's 395, or 173 otherwise, ending at
                    ' 192 before 193.
                    .Left = Lint_Left(10) + txt_TimeH(x).Width + 1 + txt_TimeM(x).Width + 1
                    .Visible = True
                    .Name = "txt_TimeS"
                    .MaxLength = 2
                    .Parent = grb_List
                    .ImeMode = Windows.Forms.ImeMode.Disable
                    .Tag = x
                    .TextAlign = HorizontalAlignment.Right
                    .TabStop = False
                    AddHandler .KeyDown, AddressOf TextBox_KeyDown
                    AddHandler .KeyPress, AddressOf TextBox_KeyPress
                    AddHandler .Leave, AddressOf TextBox_Leave
                    AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                End With

                'cmb_Sample()
                If Me.grb_List.Controls.Contains(cmb_Sample(x)) Then
                    Me.grb_List.Controls.Remove(cmb_Sample(x))
                    cmb_Sample(x).Dispose()
                End If
                ' The sample combo follows slot 11 (non-oven only): blank, ON, OFF.
                cmb_Sample(x) = New ComboBox
                Me.Controls.Add(cmb_Sample(x))
                With cmb_Sample(x)
                    .Height = 20
                    .Width = Lint_Width(11) - 1
                    .Top = gc_lngPRGMemoMax + (x * 20)
                    .Left = Lint_Left(11)
                    .Visible = lflg_Visible(11)
                    .Name = "cmb_Sample"
                    .Parent = grb_List
                    .Items.Add("")
                    .Items.Add(rm.getString("ON_F"))
                    .Items.Add(rm.getString("OFF_F"))
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .Tag = x
                    .TabStop = False

                    AddHandler .Click, AddressOf ComBoBox_Click
                    AddHandler .KeyDown, AddressOf ComBoBox_KeyDown
                    AddHandler .KeyPress, AddressOf ComBoBox_KeyPress
                    AddHandler .Leave, AddressOf ComBoBox_Leave
                    AddHandler .SelectedIndexChanged, AddressOf ComBoBox_SelectedIndexChanged
                    AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                End With

                'txt_DevMax()
                '-- リスト部｟TextBox｠
                If Me.grb_List.Controls.Contains(txt_DevMax(x)) Then
                    Me.grb_List.Controls.Remove(txt_DevMax(x))
                    txt_DevMax(x).Dispose()
                End If
                ' The deviation limits follow slots 12 and 13 (non-oven only). The upper box
                ' accepts 5 characters and the lower box 6.
                txt_DevMax(x) = New TextBox
                Me.Controls.Add(txt_DevMax(x))
                With txt_DevMax(x)
                    .Height = 20 '-- Textbox Height
                    .Width = Lint_Width(12) - 1
                    .Top = gc_lngPRGMemoMax + (x * 20)
                    .Left = Lint_Left(12)
                    .Visible = lflg_Visible(12)
                    .Name = "txt_DevMax"
                    .MaxLength = 5
                    .Parent = grb_List
                    .ImeMode = Windows.Forms.ImeMode.Disable
                    .Tag = x
                    .TextAlign = HorizontalAlignment.Right
                    .TabStop = False
                    AddHandler .KeyDown, AddressOf TextBox_KeyDown
                    AddHandler .KeyPress, AddressOf TextBox_KeyPress
                    AddHandler .Leave, AddressOf TextBox_Leave
                    AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                End With

                'txt_DevMin()
                '-- リスト部｟TextBox｠
                If Me.grb_List.Controls.Contains(txt_DevMin(x)) Then
                    Me.grb_List.Controls.Remove(txt_DevMin(x))
                    txt_DevMin(x).Dispose()
                End If
                txt_DevMin(x) = New TextBox
                Me.Controls.Add(txt_DevMin(x))
                With txt_DevMin(x)
                    .Height = 20 '-- Textbox Height
                    .Width = Lint_Width(13) - 1
                    .Top = gc_lngPRGMemoMax + (x * 20)
                    .Left = Lint_Left(13)
                    .Visible = lflg_Visible(13)
                    .Name = "txt_DevMin"
                    .MaxLength = 6
                    .Parent = grb_List
                    .ImeMode = Windows.Forms.ImeMode.Disable
                    .Tag = x
                    .TextAlign = HorizontalAlignment.Right
                    .TabStop = False
                    AddHandler .KeyDown, AddressOf TextBox_KeyDown
                    AddHandler .KeyPress, AddressOf TextBox_KeyPress
                    AddHandler .Leave, AddressOf TextBox_Leave
                    AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                End With

                'cmb_Temp()
                If Me.grb_List.Controls.Contains(cmb_Temp(x)) Then
                    Me.grb_List.Controls.Remove(cmb_Temp(x))
                    cmb_Temp(x).Dispose()
                End If
                ' The slope temperature combo has a fourth entry, ON_CR, after blank, ON and OFF.
                ' It is the only grid control that also handles MouseHover.
                cmb_Temp(x) = New ComboBox
                Me.Controls.Add(cmb_Temp(x))
                With cmb_Temp(x)
                    .Height = 20
                    .Width = Lint_Width(14) - 1
                    .Top = gc_lngPRGMemoMax + (x * 20)
                    .Left = Lint_Left(14)
                    .Visible = lflg_Visible(14)
                    .Name = "cmb_Temp"
                    .Parent = grb_List
                    .Items.Add("")
                    .Items.Add(rm.getString("ON_F"))
                    .Items.Add(rm.getString("OFF_F"))
                    .Items.Add(rm.getString("ON_CR"))
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .Tag = x
                    .TabStop = False
                    AddHandler .MouseHover, AddressOf ComBoBox_MouseHover
                    AddHandler .Click, AddressOf ComBoBox_Click
                    AddHandler .KeyDown, AddressOf ComBoBox_KeyDown
                    AddHandler .KeyPress, AddressOf ComBoBox_KeyPress
                    AddHandler .Leave, AddressOf ComBoBox_Leave
                    AddHandler .SelectedIndexChanged, AddressOf ComBoBox_SelectedIndexChanged
                    AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                End With

                'txt_ChangeRate()
                '-- リスト部｟TextBox｠
                If Me.grb_List.Controls.Contains(txt_ChangeRate(x)) Then
                    Me.grb_List.Controls.Remove(txt_ChangeRate(x))
                    txt_ChangeRate(x).Dispose()
                End If
                ' The change-rate box follows slot 15. It is positioned and shown only in the
                ' non-oven layout and accepts 4 characters.
                txt_ChangeRate(x) = New TextBox
                Me.Controls.Add(txt_ChangeRate(x))
                With txt_ChangeRate(x)
                    .Height = 20 '-- Textbox Height
                    .Width = Lint_Width(15) - 1
                    .Top = gc_lngPRGMemoMax + (x * 20)
                    .Left = Lint_Left(15)
                    .Visible = lflg_Visible(15)
                    .Name = "txt_ChangeRate"
                    .MaxLength = 4
                    .Parent = grb_List
                    .ImeMode = Windows.Forms.ImeMode.Disable
                    .Tag = x
                    .TextAlign = HorizontalAlignment.Right
                    .TabStop = False
                    AddHandler .KeyDown, AddressOf TextBox_KeyDown
                    AddHandler .KeyPress, AddressOf TextBox_KeyPress
                    AddHandler .Leave, AddressOf TextBox_Leave
                    AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                End With

                'cmb_Humi()
                If Me.grb_List.Controls.Contains(cmb_Humi(x)) Then
                    Me.grb_List.Controls.Remove(cmb_Humi(x))
                    cmb_Humi(x).Dispose()
                End If
                ' The slope humidity combo follows slot 16, so it is hidden in oven mode even
                ' though a position is set there.
                cmb_Humi(x) = New ComboBox
                Me.Controls.Add(cmb_Humi(x))
                With cmb_Humi(x)
                    .Height = 20
                    .Width = Lint_Width(16) - 1
                    .Top = gc_lngPRGMemoMax + (x * 20)
                    .Left = Lint_Left(16)
                    .Visible = lflg_Visible(16)
                    .Name = "cmb_Humi"
                    .Parent = grb_List
                    .Items.Add("")
                    .Items.Add(rm.getString("ON_F"))
                    .Items.Add(rm.getString("OFF_F"))
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .Tag = x
                    .TabStop = False

                    AddHandler .Click, AddressOf ComBoBox_Click
                    AddHandler .KeyDown, AddressOf ComBoBox_KeyDown
                    AddHandler .KeyPress, AddressOf ComBoBox_KeyPress
                    AddHandler .Leave, AddressOf ComBoBox_Leave
                    AddHandler .SelectedIndexChanged, AddressOf ComBoBox_SelectedIndexChanged
                    AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                End With

                'cmb_Press()
                If Me.grb_List.Controls.Contains(cmb_Press(x)) Then
                    Me.grb_List.Controls.Remove(cmb_Press(x))
                    cmb_Press(x).Dispose()
                End If
                ' The slope pressure combo follows slot 17 (oven only): blank, ON, OFF.
                cmb_Press(x) = New ComboBox
                Me.Controls.Add(cmb_Press(x))
                With cmb_Press(x)
                    .Height = 19
                    .Width = Lint_Width(17) - 1
                    .Top = gc_lngPRGMemoMax + (x * 20)
                    .Left = Lint_Left(17)
                    .Visible = lflg_Visible(17)
                    .Name = "cmb_Press"
                    .Parent = grb_List
                    .Items.Add("")
                    .Items.Add(rm.getString("ON_F"))
                    .Items.Add(rm.getString("OFF_F"))
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .Tag = x
                    .TabStop = False

                    AddHandler .Click, AddressOf ComBoBox_Click
                    AddHandler .KeyDown, AddressOf ComBoBox_KeyDown
                    AddHandler .KeyPress, AddressOf ComBoBox_KeyPress
                    AddHandler .Leave, AddressOf ComBoBox_Leave
                    AddHandler .SelectedIndexChanged, AddressOf ComBoBox_SelectedIndexChanged
                    AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                End With

                'txt_InertCnt()
                '-- リスト部｟TextBox｠
                If Me.grb_List.Controls.Contains(txt_InertCnt(x)) Then
                    Me.grb_List.Controls.Remove(txt_InertCnt(x))
                    txt_InertCnt(x).Dispose()
                End If
                ' The inert count takes at most 2 characters. The inert max and min boxes below
                ' take 7, and all three show only in oven mode.
                txt_InertCnt(x) = New TextBox
                Me.Controls.Add(txt_InertCnt(x))
                With txt_InertCnt(x)
                    .Height = 20 '-- Textbox Height
                    .Width = Lint_Width(18) - 1
                    .Top = gc_lngPRGMemoMax + (x * 20)
                    .Left = Lint_Left(18)
                    .Visible = lflg_Visible(18)
                    .Name = "txt_InertCnt"
                    .MaxLength = 2
                    .Parent = grb_List
                    .ImeMode = Windows.Forms.ImeMode.Disable
                    .Tag = x
                    .TextAlign = HorizontalAlignment.Right
                    .TabStop = False
                    AddHandler .KeyDown, AddressOf TextBox_KeyDown
                    AddHandler .KeyPress, AddressOf TextBox_KeyPress
                    AddHandler .Leave, AddressOf TextBox_Leave
                    AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                End With

                'txt_InertMax()
                '-- リスト部｟TextBox｠
                If Me.grb_List.Controls.Contains(txt_InertMax(x)) Then
                    Me.grb_List.Controls.Remove(txt_InertMax(x))
                    txt_InertMax(x).Dispose()
                End If
                txt_InertMax(x) = New TextBox
                Me.Controls.Add(txt_InertMax(x))
                With txt_InertMax(x)
                    .Height = 20 '-- Textbox Height
                    .Width = Lint_Width(19) - 1
                    .Top = gc_lngPRGMemoMax + (x * 20)
                    .Left = Lint_Left(19)
                    .Visible = lflg_Visible(19)
                    .Name = "txt_InertMax"
                    .MaxLength = 7
                    .Parent = grb_List
                    .ImeMode = Windows.Forms.ImeMode.Disable
                    .Tag = x
                    .TextAlign = HorizontalAlignment.Right
                    .TabStop = False
                    AddHandler .KeyDown, AddressOf TextBox_KeyDown
                    AddHandler .KeyPress, AddressOf TextBox_KeyPress
                    AddHandler .Leave, AddressOf TextBox_Leave
                    AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                End With

                'txt_InertMin()
                '-- リスト部｟TextBox｠
                If Me.grb_List.Controls.Contains(txt_InertMin(x)) Then
                    Me.grb_List.Controls.Remove(txt_InertMin(x))
                    txt_InertMin(x).Dispose()
                End If
                txt_InertMin(x) = New TextBox
                Me.Controls.Add(txt_InertMin(x))
                With txt_InertMin(x)
                    .Height = 20 '-- Textbox Height
                    .Width = Lint_Width(20) - 1
                    .Top = gc_lngPRGMemoMax + (x * 20)
                    .Left = Lint_Left(20)
                    .Visible = lflg_Visible(20)
                    .Name = "txt_InertMin"
                    .MaxLength = 7
                    .Parent = grb_List
                    .ImeMode = Windows.Forms.ImeMode.Disable
                    .Tag = x
                    .TextAlign = HorizontalAlignment.Right
                    .TabStop = False
                    AddHandler .KeyDown, AddressOf TextBox_KeyDown
                    AddHandler .KeyPress, AddressOf TextBox_KeyPress
                    AddHandler .Leave, AddressOf TextBox_Leave
                    AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                End With

                'cmb_Soak()
                If Me.grb_List.Controls.Contains(cmb_Soak(x)) Then
                    Me.grb_List.Controls.Remove(cmb_Soak(x))
                    cmb_Soak(x).Dispose()
                End If
                ' The soak and pause combos use slots 21 and 22, which are visible in both modes
                ' at different positions: blank, ON, OFF.
                cmb_Soak(x) = New ComboBox
                Me.Controls.Add(cmb_Soak(x))
                With cmb_Soak(x)
                    .Height = 20
                    .Width = Lint_Width(21) - 1
                    .Top = gc_lngPRGMemoMax + (x * 20)
                    .Left = Lint_Left(21)
                    .Visible = lflg_Visible(21)
                    .Name = "cmb_Soak"
                    .Parent = grb_List
                    .Items.Add("")
                    .Items.Add(rm.getString("ON_F"))
                    .Items.Add(rm.getString("OFF_F"))
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .Tag = x
                    .TabStop = False

                    AddHandler .Click, AddressOf ComBoBox_Click
                    AddHandler .KeyDown, AddressOf ComBoBox_KeyDown
                    AddHandler .KeyPress, AddressOf ComBoBox_KeyPress
                    AddHandler .Leave, AddressOf ComBoBox_Leave
                    AddHandler .SelectedIndexChanged, AddressOf ComBoBox_SelectedIndexChanged
                    AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                End With

                'cmb_Pause()
                If Me.grb_List.Controls.Contains(cmb_Pause(x)) Then
                    Me.grb_List.Controls.Remove(cmb_Pause(x))
                    cmb_Pause(x).Dispose()
                End If
                cmb_Pause(x) = New ComboBox
                Me.Controls.Add(cmb_Pause(x))
                With cmb_Pause(x)
                    .Height = 20
                    .Width = Lint_Width(22) - 1
                    .Top = gc_lngPRGMemoMax + (x * 20)
                    .Left = Lint_Left(22)
                    .Visible = lflg_Visible(22)
                    .Name = "cmb_Pause"
                    .Parent = grb_List
                    .Items.Add("")
                    .Items.Add(rm.getString("ON_F"))
                    .Items.Add(rm.getString("OFF_F"))
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .Tag = x
                    .TabStop = False

                    AddHandler .Click, AddressOf ComBoBox_Click
                    AddHandler .KeyDown, AddressOf ComBoBox_KeyDown
                    AddHandler .KeyPress, AddressOf ComBoBox_KeyPress
                    AddHandler .Leave, AddressOf ComBoBox_Leave
                    AddHandler .SelectedIndexChanged, AddressOf ComBoBox_SelectedIndexChanged
                    AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                End With

                'cmb_Wind()
                If Me.grb_List.Controls.Contains(cmb_Wind(x)) Then
                    Me.grb_List.Controls.Remove(cmb_Wind(x))
                    cmb_Wind(x).Dispose()
                End If
                cmb_Wind(x) = New ComboBox
                Me.Controls.Add(cmb_Wind(x))
                With cmb_Wind(x)
                    .Height = 20
                    .Width = Lint_Width(23) - 1
                    .Top = gc_lngPRGMemoMax + (x * 20)
                    .Left = Lint_Left(23)
                    .Visible = lflg_Visible(23)
                    .Name = "cmb_Wind"
                    .Parent = grb_List
                    ' After Clear, only the blank entry is added for the wind combo here. The
                    ' heater, dehumidify and sub-humidity combos below are set up the same way.
                    .Items.Clear()
                    .Items.Add("")
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .Tag = x
                    .TabStop = False

                    AddHandler .Click, AddressOf ComBoBox_Click
                    AddHandler .KeyDown, AddressOf ComBoBox_KeyDown
                    AddHandler .KeyPress, AddressOf ComBoBox_KeyPress
                    AddHandler .Leave, AddressOf ComBoBox_Leave
                    AddHandler .SelectedIndexChanged, AddressOf ComBoBox_SelectedIndexChanged
                    AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                End With

                'txt_Ref()
                '-- リスト部｟TextBox｠
                If Me.grb_List.Controls.Contains(txt_Ref(x)) Then
                    Me.grb_List.Controls.Remove(txt_Ref(x))
                    txt_Ref(x).Dispose()
                End If
                ' The ref cell is a read-only text box in slot 24 (non-oven only). It uses its own
                ' KeyPress and DoubleClick handlers and shares its Leave handler with the TSON
                ' cell, so typing does not edit it directly.
                txt_Ref(x) = New TextBox
                Me.Controls.Add(txt_Ref(x))
                With txt_Ref(x)
                    .Height = 20 '-- Textbox Height
                    .Width = Lint_Width(24) - 1
                    .Top = gc_lngPRGMemoMax + (x * 20)
                    .Left = Lint_Left(24)
                    .Visible = lflg_Visible(24)
                    .ImeMode = Windows.Forms.ImeMode.Disable
                    .Name = "txt_Ref"
                    .Parent = grb_List
                    .Tag = x
                    .TextAlign = HorizontalAlignment.Left
                    .TabStop = False
                    .ReadOnly = True
                    ' Assigning an empty ContextMenu replaces the TextBox's built-in
                    ' cut/copy/paste menu, so right-clicking shows nothing.
                    .ContextMenu = New ContextMenu
                    ' A read-only TextBox normally takes the control colour, so the background is
                    ' set back to the window colour to match the editable cells.
                    .BackColor = SystemColors.Window
                    AddHandler .KeyDown, AddressOf TextBox_KeyDown
                    AddHandler .KeyPress, AddressOf txt_Ref_KeyPress
                    AddHandler .DoubleClick, AddressOf Txt_Ref_DoubleClick
                    AddHandler .Leave, AddressOf Txt_TS_Leave
                    AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                End With

                'cmb_Heater()
                If Me.grb_List.Controls.Contains(cmb_Heater(x)) Then
                    Me.grb_List.Controls.Remove(cmb_Heater(x))
                    cmb_Heater(x).Dispose()
                End If
                cmb_Heater(x) = New ComboBox
                Me.Controls.Add(cmb_Heater(x))
                With cmb_Heater(x)
                    .Height = 20
                    .Width = Lint_Width(25) - 1
                    .Top = gc_lngPRGMemoMax + (x * 20)
                    .Left = Lint_Left(25)
                    .Visible = lflg_Visible(25)
                    .Name = "cmb_Heater"
                    .Parent = grb_List
                    .Items.Clear()
                    .Items.Add("")
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .Tag = x
                    .TabStop = False

                    AddHandler .Click, AddressOf ComBoBox_Click
                    AddHandler .KeyDown, AddressOf ComBoBox_KeyDown
                    AddHandler .KeyPress, AddressOf ComBoBox_KeyPress
                    AddHandler .Leave, AddressOf ComBoBox_Leave
                    AddHandler .SelectedIndexChanged, AddressOf ComBoBox_SelectedIndexChanged
                    AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                End With

                ' Dehu
                If Me.grb_List.Controls.Contains(cmb_Dehu(x)) Then
                    Me.grb_List.Controls.Remove(cmb_Dehu(x))
                    cmb_Dehu(x).Dispose()
                End If
                cmb_Dehu(x) = New ComboBox
                Me.Controls.Add(cmb_Dehu(x))
                With cmb_Dehu(x)
                    .Height = 20
                    .Width = Lint_Width(26) - 1
                    .Top = gc_lngPRGMemoMax + (x * 20)
                    .Left = Lint_Left(26)
                    .Visible = lflg_Visible(26)
                    .Name = "cmb_Dehu"
                    .Parent = grb_List
                    .Items.Clear()
                    .Items.Add("")
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .Tag = x
                    .TabStop = False

                    AddHandler .Click, AddressOf ComBoBox_Click
                    AddHandler .KeyDown, AddressOf ComBoBox_KeyDown
                    AddHandler .KeyPress, AddressOf ComBoBox_KeyPress
                    AddHandler .Leave, AddressOf ComBoBox_Leave
                    AddHandler .SelectedIndexChanged, AddressOf ComBoBox_SelectedIndexChanged
                    AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                End With

                'cmb_SubHu()
                If Me.grb_List.Controls.Contains(cmb_SubHu(x)) Then
                    Me.grb_List.Controls.Remove(cmb_SubHu(x))
                    cmb_SubHu(x).Dispose()
                End If
                cmb_SubHu(x) = New ComboBox
                Me.Controls.Add(cmb_SubHu(x))
                With cmb_SubHu(x)
                    .Height = 20
                    .Width = Lint_Width(27) - 1
                    .Top = gc_lngPRGMemoMax + (x * 20)
                    .Left = Lint_Left(27)
                    .Visible = lflg_Visible(27)
                    .Name = "cmb_SubHu"
                    .Parent = grb_List
                    .Items.Clear()
                    .Items.Add("")
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .Tag = x
                    .TabStop = False

                    AddHandler .Click, AddressOf ComBoBox_Click
                    AddHandler .KeyDown, AddressOf ComBoBox_KeyDown
                    AddHandler .KeyPress, AddressOf ComBoBox_KeyPress
                    AddHandler .Leave, AddressOf ComBoBox_Leave
                    AddHandler .SelectedIndexChanged, AddressOf ComBoBox_SelectedIndexChanged
                    AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                End With

                'cmb_AutoDrain()
                If Me.grb_List.Controls.Contains(cmb_AutoDrain(x)) Then
                    Me.grb_List.Controls.Remove(cmb_AutoDrain(x))
                    cmb_AutoDrain(x).Dispose()
                End If
                ' Unlike the wind, heater, dehumidify and sub-humidity combos, the auto-drain
                ' combo gets blank, ON and OFF entries here.
                cmb_AutoDrain(x) = New ComboBox
                Me.Controls.Add(cmb_AutoDrain(x))
                With cmb_AutoDrain(x)
                    .Height = 20
                    .Width = Lint_Width(28) - 1
                    .Top = gc_lngPRGMemoMax + (x * 20)
                    .Left = Lint_Left(28)
                    .Visible = lflg_Visible(28)
                    .Name = "cmb_AutoDrain"
                    .Parent = grb_List
                    .Items.Add("")
                    .Items.Add(rm.getString("ON_F"))
                    .Items.Add(rm.getString("OFF_F"))
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .Tag = x
                    .TabStop = False

                    AddHandler .Click, AddressOf ComBoBox_Click
                    AddHandler .KeyDown, AddressOf ComBoBox_KeyDown
                    AddHandler .KeyPress, AddressOf ComBoBox_KeyPress
                    AddHandler .Leave, AddressOf ComBoBox_Leave
                    AddHandler .SelectedIndexChanged, AddressOf ComBoBox_SelectedIndexChanged
                    AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                End With

                'txt_TSON()
                '-- リスト部｟TextBox｠
                If Me.grb_List.Controls.Contains(txt_TSON(x)) Then
                    Me.grb_List.Controls.Remove(txt_TSON(x))
                    txt_TSON(x).Dispose()
                End If
                ' The TSON cell is read-only like the ref cell and uses its own KeyPress,
                ' DoubleClick and Leave handlers. Its slot 29 is visible in both modes.
                txt_TSON(x) = New TextBox
                Me.Controls.Add(txt_TSON(x))
                With txt_TSON(x)
                    .Height = 20 '-- Textbox Height
                    .Width = Lint_Width(29) - 1
                    .Top = gc_lngPRGMemoMax + (x * 20)
                    .Left = Lint_Left(29)
                    .Visible = lflg_Visible(29)
                    .ImeMode = Windows.Forms.ImeMode.Disable
                    .Name = "txt_TSON"
                    .Parent = grb_List
                    .Tag = x
                    .TextAlign = HorizontalAlignment.Left
                    .TabStop = False
                    .ReadOnly = True
                    .ContextMenu = New ContextMenu
                    .BackColor = SystemColors.Window
                    AddHandler .KeyDown, AddressOf TextBox_KeyDown
                    AddHandler .KeyPress, AddressOf txt_TS_KeyPress
                    AddHandler .DoubleClick, AddressOf Txt_TS_DoubleClick
                    AddHandler .Leave, AddressOf Txt_TS_Leave
                    AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                End With
            Next x

            ' With Minimum 1, Maximum 99 and LargeChange 7, the user can scroll the bar up to 99 −
            ' 7 + 1 = 93. That keeps a seven-row window, matching the seven rows built above,
            ' within values 1 to 99.
            VSB_List.LargeChange = 7
            VSB_List.Maximum = 99
            VSB_List.Minimum = 1


            '-- グループ部➘終了条件処理➚の追加
            cmb_Exit_Syori.Items.Clear()
            ' Items are added in a fixed order after Clear, so each selected index maps to one
            ' exit action, and rerunning does not duplicate them.
            cmb_Exit_Syori.Items.Add(rm.getString("POW_OFF"))
            cmb_Exit_Syori.Items.Add(rm.getString("STANDBY"))
            cmb_Exit_Syori.Items.Add(rm.getString("EXIT_CON"))
            cmb_Exit_Syori.Items.Add(rm.getString("NEXTPG"))
            cmb_Exit_Syori.Items.Add(rm.getString("HOLD"))

            '-- グループ部➘開始条件設定処理➚の追加
            'temp
            cmb_StartTemp.Items.Clear()
            ' The three start-condition combos share the same three localized entries in the same
            ' order, so an index means the same thing for temperature, humidity and pressure.
            cmb_StartTemp.Items.Add(rm.getString("STR_NOT"))
            cmb_StartTemp.Items.Add(rm.getString("STR_CHB"))
            cmb_StartTemp.Items.Add(rm.getString("STR_SET"))
            'humi
            cmb_StartHumi.Items.Clear()
            cmb_StartHumi.Items.Add(rm.getString("STR_NOT"))
            cmb_StartHumi.Items.Add(rm.getString("STR_CHB"))
            cmb_StartHumi.Items.Add(rm.getString("STR_SET"))
            'press
            cmb_StartPress.Items.Clear()
            cmb_StartPress.Items.Add(rm.getString("STR_NOT"))
            cmb_StartPress.Items.Add(rm.getString("STR_CHB"))
            cmb_StartPress.Items.Add(rm.getString("STR_SET"))

            '-- グループ部➘警報の設定処理➚の追加
            'temp
            cmb_Count1.Items.Clear()
            cmb_Count2.Items.Clear()

            ' Both count combos list ON at index 0 and OFF at index 1, the reverse of the grid
            ' combos, which reserve index 0 for blank.
            cmb_Count1.Items.Add(rm.getString("ON_F"))
            cmb_Count1.Items.Add(rm.getString("OFF_F"))
            cmb_Count2.Items.Add(rm.getString("ON_F"))
            cmb_Count2.Items.Add(rm.getString("OFF_F"))

            ' The start and warning groups follow the same mode switch as the grid: humidity
            ' controls outside oven mode, pressure controls inside it.
            Label10.Visible = Not lbn_Oven
            cmb_StartHumi.Visible = Not lbn_Oven
            NUD_StartHumi.Visible = Not lbn_Oven
            lbl_StartPress.Visible = lbn_Oven
            cmb_StartPress.Visible = lbn_Oven
            NUD_StartPress.Visible = lbn_Oven
            '
            grb_WarnHumi.Visible = Not lbn_Oven
            grb_WarnDevHumi.Visible = Not lbn_Oven
            grb_WarnPress.Visible = lbn_Oven
            grb_WarnDevPress.Visible = lbn_Oven
            '
            RemoveHandler NUD_Count1.Leave, AddressOf NumericUpDown_Leave
            RemoveHandler NUD_Count1F.Leave, AddressOf NumericUpDown_Leave
            RemoveHandler NUD_Count1T.Leave, AddressOf NumericUpDown_Leave
            RemoveHandler NUD_Count2.Leave, AddressOf NumericUpDown_Leave
            RemoveHandler NUD_Count2F.Leave, AddressOf NumericUpDown_Leave
            RemoveHandler NUD_Count2T.Leave, AddressOf NumericUpDown_Leave
            ' Removing before adding leaves exactly one Leave subscription per NumericUpDown on
            ' every call. RemoveHandler on a handler that is not attached does nothing, so the
            ' first call is unaffected.
            AddHandler NUD_Count1.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_Count1F.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_Count1T.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_Count2.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_Count2F.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_Count2T.Leave, AddressOf NumericUpDown_Leave

            ' Applies all the size and position changes made since SuspendLayout in one layout
            ' pass.
            Me.ResumeLayout()

        Catch ex As Exception
            ' Any exception jumps here and is only shown to the user. The steps after the failing
            ' one, including ResumeLayout, do not run.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub
#End Region

End Class
End Namespace
