Option Explicit On

Imports System.Runtime.CompilerServices

Partial Public Class FrmEdit
    Inherits Form



#Region "Make_List"
    ''' <summary>
    ''' Builds every caption, icon and the step grid for the current language and machine type. Oven
    ''' gets the pressure, vent, inert and seconds columns. Every other type, Mta included, gets the
    ''' humidity, sample, deviation, wind, ref, heater, dehumidify, SubHu and auto-drain columns. It
    ''' can run again on the same form: each grid control found in grb_List is removed and disposed,
    ''' then rebuilt.
    ''' </summary>
    Private Sub MakeList()

        ' x is the loop index for both control loops: 0 to 28 over the headers, then 0 to 6 over
        ' the visible grid rows.
        Dim x As Integer
        ' One slot per header, 0 to 28. LengX(x) is used as a control's Left and StartX(x) - 1 as
        ' its Width. The row cells take the same values as the header above them, so changing one
        ' entry moves both the header and its seven cells.
        Dim StartX(28) As Long
        Dim LengX(28) As Long
        ' TextX holds each header's caption, read from rm by key. A slot left unset stays Nothing
        ' and its label shows no text, but every slot from 0 to 28 is filled below.
        Dim TextX(28) As String
        ' VisbX decides whether a header is shown. Each grid cell under a header copies that
        ' header's flag, except the step buttons and the hours and minutes time boxes, which are
        ' never hidden.
        Dim VisbX(28) As Boolean
        ' CON is set once, before any layout, so the captions, positions and visibility below all
        ' agree on one machine type for the whole call.
        Dim CON As Boolean

        ' True only for Oven. Every VisbX entry and both position sets hang on this one flag.
        CON = PGDataType = enmPGDATA_TYPE.Oven

        ' Caption lookups, bitmap loading and control creation all run inside this single Try, so
        ' a failure anywhere skips every step after it.
        Try
            ' Every caption is read from rm by key on each call. A later call that follows a
            ' change in rm therefore relabels the whole form.
            Me.Text = rm.getString("EDIT_TI")

            lab_PrgName_T.Text = rm.getString("PG_NAME")
            lab_PrgNo_T.Text = rm.getString("PG_NO")
            lab_PrgMemo_T.Text = rm.getString("PG_MEMO")
            ' Label11 and lbl_SumTimeG take different keys, PG_SUM and PG_SUM_G, so the two
            ' summary captions can be translated separately.
            Me.Label11.Text = rm.getString("PG_SUM")
            Me.lbl_SumTimeG.Text = rm.getString("PG_SUM_G")
            Me.grb_List.Text = rm.getString("PG_LIST")
            Me.grb_Exit.Text = rm.getString("PG_EXIT")
            Me.Label3.Text = rm.getString("PG_EXIT1")
            Me.lblPGMNo.Text = rm.getString("PG_EXIT2")
            Me.lblConNo.Text = rm.getString("PG_EXIT3")
            Me.grb_Count.Text = rm.getString("PG_CNT")
            ' Both count labels join the shared PG_CNT5 prefix to their own suffix with a single
            ' space, so a translation of PG_CNT5 must not end with a space of its own.
            Me.Label6.Text = rm.getString("PG_CNT5") & " " & rm.getString("PG_CNT1")
            Me.Label7.Text = rm.getString("PG_CNT5") & " " & rm.getString("PG_CNT2")
            ' Label12 and Label13 show the same PG_CNT4 text, and Label8 and Label9 both show
            ' PG_CNT3, so one key change updates both count rows.
            Me.Label12.Text = rm.getString("PG_CNT4")
            Me.Label13.Text = rm.getString("PG_CNT4")
            Me.Label8.Text = rm.getString("PG_CNT3")
            Me.Label9.Text = rm.getString("PG_CNT3")
            Me.grb_Start.Text = rm.getString("PG_STR1")
            Me.grb_Warn.Text = rm.getString("PG_WARN")

            ' The TEMP, HUMI, LOWER and UPPER keys are reused by the warning groups here and by
            ' the deviation groups below.
            Me.grb_WarnTemp.Text = rm.getString("TEMP")
            Me.grb_WarnHumi.Text = rm.getString("HUMI")
            Me.lblWarnTempMin.Text = rm.getString("LOWER")
            Me.lblWarnTempMax.Text = rm.getString("UPPER")
            Me.lblWarnHumiMin.Text = rm.getString("LOWER")
            Me.lblWarnHumiMax.Text = rm.getString("UPPER")

            Me.grb_WarnDev.Text = rm.getString("PG_WARNDEV")

            Me.grb_WarnDevTemp.Text = rm.getString("TEMP")
            Me.grb_WarnDevHumi.Text = rm.getString("HUMI")
            Me.lblWarnDevTempMin.Text = rm.getString("LOWER")
            Me.lblWarnDevTempMax.Text = rm.getString("UPPER")
            Me.lblWarnDevHumiMin.Text = rm.getString("LOWER")
            Me.lblWarnDevHumiMax.Text = rm.getString("UPPER")
            ' Only the displayed text of the four deviation-limit fields is emptied here. No Value
            ' is assigned to them in this method.
            NUD_WarnDevTempMin.Text = ""
            NUD_WarnDevTempMax.Text = ""
            NUD_WarnDevHumiMin.Text = ""
            NUD_WarnDevHumiMax.Text = ""

            ' The pressure warning groups are captioned for every machine type. Their visibility
            ' is decided near the end of this method from CON.
            grb_WarnPress.Text = rm.getString("PRESS")
            lblWarnPressMin.Text = rm.getString("LOWER")
            lblWarnPressMax.Text = rm.getString("UPPER")
            grb_WarnDevPress.Text = rm.getString("PRESS")
            lblWarnDevPressMin.Text = rm.getString("LOWER")
            lblWarnDevPressMax.Text = rm.getString("UPPER")
            NUD_WarnDevPressMin.Text = ""
            NUD_WarnDevPressMax.Text = ""

            ' Label5 and Label10 take the start-section keys PG_STR2 and PG_STR3. Label10 is later
            ' shown only for non-Oven types.
            Me.Label5.Text = rm.getString("PG_STR2")
            Me.Label10.Text = rm.getString("PG_STR3")
            grb_Graph.Text = rm.getString("PG_SYU")
            cmd_Graph.Text = rm.getString("PG_SYU1")

            'Graph用ボタンビットマップ
            If bmpGraph IsNot Nothing Then bmpGraph.Dispose()
            ' bmpGraph and bmpGraphSelect are form fields that outlive this call, so the old
            ' bitmaps are released before new ones replace them.
            If bmpGraphSelect IsNot Nothing Then bmpGraphSelect.Dispose()
            ' New Bitmap builds a separate bitmap from the resource image, so the MakeTransparent
            ' call that follows changes only this copy.
            bmpGraph = New Bitmap(My.Resources.Graph)
            ' FromOle reads intTransparentRGB as an OLE color. Pixels of that color become
            ' transparent, so the bitmap blends into the button face.
            bmpGraph.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
            'Graphの選択ボタンカーソルON時の描画
            bmpGraphSelect = New Bitmap(My.Resources.GraphSelect)
            ' bmpGraphSelect is given the same transparent color as bmpGraph but is stored in its
            ' field only. No control is given it in this method.
            bmpGraphSelect.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
            'Graphボタン描画
            cmd_Graph.Image = bmpGraph
            'Grapy終了画面のテキストセット
            Label2.Text = rm.getString("PG_SYU2")

            ' This one variable is reused for several icons. Each New Bitmap is a separate object,
            ' and each is shared by the pair of buttons it is assigned to.
            Dim bmp As Bitmap

            'カーソル移動ボタン2011/6/29

            If cmd_Left.Image IsNot Nothing Then cmd_Left.Image.Dispose()
            ' The button's previous image is disposed before a new bitmap is built, so a repeated
            ' call does not leave old bitmaps behind.
            bmp = New Bitmap(My.Resources.Left)
            ' Each cursor icon is made transparent before it is handed to its two buttons, so both
            ' buttons show the same transparent image.
            bmp.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
            ' The same Bitmap instance backs both the list cursor button and the graph-screen
            ' cursor button. Disposing it would blank both.
            cmd_Left.Image = bmp
            cmd_GE_Left.Image = bmp

            ' The right-cursor icon follows the same steps as the left one: release the old image,
            ' build one new bitmap and give it to the list button and the graph-screen button.
            If cmd_Right.Image IsNot Nothing Then cmd_Right.Image.Dispose()
            bmp = New Bitmap(My.Resources.Right)
            bmp.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
            cmd_Right.Image = bmp
            cmd_GE_Right.Image = bmp

            ' The page-left icon uses the LeftPage resource and is shared by cmd_LeftP and
            ' cmd_GE_LeftP.
            If cmd_LeftP.Image IsNot Nothing Then cmd_LeftP.Image.Dispose()
            bmp = New Bitmap(My.Resources.LeftPage)
            bmp.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
            cmd_LeftP.Image = bmp
            cmd_GE_LeftP.Image = bmp

            ' The page-right icon uses the RightPage resource and is shared by cmd_RightP and
            ' cmd_GE_RightP.
            If cmd_RightP.Image IsNot Nothing Then cmd_RightP.Image.Dispose()
            bmp = New Bitmap(My.Resources.RightPage)
            bmp.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
            cmd_RightP.Image = bmp
            cmd_GE_RightP.Image = bmp

            ' The OK caption uses the shared OK_F key rather than a key of its own.
            cmd_GOK.Text = rm.getString("OK_F")

            ' Lab_GPress and Lab_GPress_Kara take separate keys, so the label and its range text
            ' can be translated apart.
            Lab_GPress.Text = rm.getString("PG_SYU3")
            Lab_GPress_Kara.Text = rm.getString("KARA")
            ' Caption and unit are joined here, giving "<pressure>[<hPa>]". A translation must not
            ' add its own brackets.
            Me.lbl_StartPress.Text = rm.getString("PRESS") & "[" & rm.getString("HPA") & "]"
            ' The graph-processing group and its three option buttons for temperature, humidity
            ' and pressure get their captions from the GR_ keys.
            grb_GraphShori.Text = rm.getString("GR_SYO")
            Rab_Temp.Text = rm.getString("GR_TEMP")
            Rab_Humi.Text = rm.getString("GR_HUMI")
            Rab_Press.Text = rm.getString("GR_PRESS")
            Cmd_Print.Text = rm.getString("GR_PRINT")
            ' A separate variable keeps the print icon distinct from the shared cursor icons
            ' above.
            If Cmd_Print.Image IsNot Nothing Then Cmd_Print.Image.Dispose()
            ' bmp2 is declared and built in one step. Like the other icons it is made transparent
            ' before it goes on the button.
            Dim bmp2 As New Bitmap(My.Resources.Print)
            bmp2.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
            Cmd_Print.Image = bmp2
            ' Each label in the current-value panel gets its caption from a GR_N_ key. The
            ' pressure, vent and inert labels are captioned for every type, like the rest.
            GroupBox4.Text = rm.getString("GR_NOW")
            Lab_GE_TimeT.Text = rm.getString("GR_N_TIME")
            Lab_GE_Temp_T.Text = rm.getString("GR_N_TEMP")
            Lab_GE_Humi_T.Text = rm.getString("GR_N_HUMI")
            Lab_GE_Ref_T.Text = rm.getString("GR_N_REF")
            Lab_GE_SOAK_T.Text = rm.getString("GR_N_SOAK")
            Lab_GE_TS_T.Text = rm.getString("GR_N_TS")
            Lab_GE_Sample_T.Text = rm.getString("GR_N_SAMPLE")
            Lab_GE_DevMax_T.Text = rm.getString("GR_N_DEVMAX")
            Lab_GE_DevMin_T.Text = rm.getString("GR_N_DEVMIN")
            Lab_GE_Pause_T.Text = rm.getString("GR_N_PAUSE")
            Lab_GE_Wind_T.Text = rm.getString("GR_N_WIND")
            Lab_GE_Heater_T.Text = rm.getString("GR_N_HEATER")
            Lab_GE_Dehu_T.Text = rm.getString("GR_N_DEHU")
            Lab_GE_SubHu_T.Text = rm.getString("GR_N_SUBHU")
            Lab_GE_AutoDrain_T.Text = rm.getString("GR_N_AUTODRAIN")
            Lab_GE_Press_T.Text = rm.getString("GR_N_PRESS")
            Lab_GE_PressCtrl_T.Text = rm.getString("GR_N_PRESSCTRL")
            Lab_GE_Vent_T.Text = rm.getString("GR_N_VENT")
            Lab_GE_InertCnt_T.Text = rm.getString("GR_N_INERTCNT")
            Lab_GE_InertMax_T.Text = rm.getString("GR_N_INERTMAX")
            Lab_GE_InertMin_T.Text = rm.getString("GR_N_INERTMIN")

            ' The init button and the graph-range labels below follow the same caption-plus-unit
            ' pattern as lbl_StartPress.
            cmd_PgmGraphInit.Text = rm.getString("GR_INI")
            ' The temperature range label joins GR_INT_T with the unit from ONDO, giving
            ' "<caption>[<unit>]". The humidity and pressure labels below do the same with PRH and
            ' HPA.
            Lab_GE_TempH_T.Text = rm.getString("GR_INT_T") & "[" & rm.getString("ONDO") & "]"
            Lab_GE_HumiH_H.Text = rm.getString("GR_INT_H") & "[" & rm.getString("PRH") & "]"
            Lab_GE_PressH_T.Text = rm.getString("GR_INT_PRESS") & "[" & rm.getString("HPA") & "]"
            ' Label1 reuses the KARA key that Lab_GPress_Kara also uses.
            Label1.Text = rm.getString("KARA")
            Lab_GE_ScrTime_T.Text = rm.getString("GR_INT_P")
            Lab_GE_TempGrid_T.Text = rm.getString("GR_INT_TEMP_G")
            Lab_GE_HumiGrid_T.Text = rm.getString("GR_INT_HUMI_G")
            Lab_GE_TimeGrid_T.Text = rm.getString("GR_INT_TIME_G")
            Lab_GE_PressGrid_T.Text = rm.getString("GR_INT_PRESS_G")
            ' cmd_Ok carries the GR_OK caption together with the list bitmaps prepared just below.
            cmd_Ok.Text = rm.getString("GR_OK")

            'リストです。
            If bmpList IsNot Nothing Then bmpList.Dispose()
            ' Both list bitmaps are form fields. Releasing the old ones first means a repeated
            ' call keeps exactly one pair.
            If bmpListSelect IsNot Nothing Then bmpListSelect.Dispose()
            ' The unselected list image is built and made transparent in the same way as the
            ' selected one, so either can be swapped onto the button.
            bmpList = New Bitmap(My.Resources.List)
            bmpList.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
            bmpListSelect = New Bitmap(My.Resources.ListSelect)
            bmpListSelect.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
            ' The list button starts in its selected image. bmpList is kept for the unselected
            ' state.
            cmd_Ok.Image = bmpListSelect

            ' The cancel and save buttons each get a text caption and their own new bitmap. The
            ' old image is released before it is replaced.
            cmd_GECancel.Text = rm.getString("GR_RET")
            If cmd_GECancel.Image IsNot Nothing Then cmd_GECancel.Image.Dispose()
            bmp = New Bitmap(My.Resources.Cancel)
            bmp.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
            cmd_GECancel.Image = bmp

            ' The save button follows the same steps as the cancel button, using the Save
            ' resource.
            cmd_Save.Text = rm.getString("GR_SAVE")
            If cmd_Save.Image IsNot Nothing Then cmd_Save.Image.Dispose()
            bmp = New Bitmap(My.Resources.Save)
            bmp.MakeTransparent(ColorTranslator.FromOle(intTransparentRGB))
            cmd_Save.Image = bmp

            ' The File, Edit and Help menu captions are re-read on every call, as the other
            ' captions are.
            tsmFile.Text = rm.getString("M_FILE")
            tsmFile_Open.Text = rm.getString("M_OPEN")
            tsmFile_Update.Text = rm.getString("M_SAVE")
            tsmFile_Save.Text = rm.getString("M_SAVEAS")
            tsmFile_End.Text = rm.getString("M_END")
            tsmEdit.Text = rm.getString("M_EDIT")
            TSM_Edit_Chang.Text = rm.getString("M_CHANG")
            TSM_HELP.Text = rm.getString("M_HELP")
            TSM_Help_Ver.Text = rm.getString("M_VER")
            ' Visual Basic is not case-sensitive, so getstring and getString call the same member
            ' of rm.
            TSM_LANGUAGE.Text = rm.getstring("LANGUAGE_M")
            TSM_Language_J.Text = rm.getstring("LANGUAGE_J_M")
            TSM_Language_E.Text = rm.getstring("LANGUAGE_E_M")
            ' The list insert, delete, clear, copy, paste and copy-insert captions come from L_
            ' and COPY_M keys.
            TSM_List_Add.Text = rm.getString("L_INS")
            TSM_List_Del.Text = rm.getString("L_DEL")
            TSM_List_Clera.Text = rm.getString("L_NULL")
            TSM_List_Copy.Text = rm.getString("COPY_M")
            TSM_List_Pase.Text = rm.getString("L_PASTE")
            TSM_List_CopyIns.Text = rm.getString("L_COPY_INS")

            ' These caps limit what can be typed into the program name and memo fields.
            txt_PrgName.MaxLength = 15
            ' The memo field allows up to 63 characters and the name field up to 15. Text set from
            ' code is not cut to these limits.
            txt_PrgMemo.MaxLength = 63

            ' Layout is held while about 180 controls are created and re-parented, then applied
            ' once at ResumeLayout.
            Me.SuspendLayout()
            ' Headers 0 to 4 form the upper caption row and 5 to 28 the lower one, as set by the
            ' Top rule in the loop below. Header 0 is two rows tall and stands over the
            ' step-number buttons.
            VisbX(0) = True
            ' Header 0 has Left 3 and Width 39, so it ends at 42. Column 1 and column 5 both start
            ' at 43, which is 3 + 40.
            LengX(0) = 3
            StartX(0) = 40
            TextX(0) = rm.getString("STEP_N")
            ' The INERT header takes its position from the shared values but is shown only for
            ' Oven.
            VisbX(3) = CON
            ' For Oven the INERT header runs from 501 with width 237 and ends at 738, next to
            ' DET_SEL at 739. For other types it lies under DET_SEL but stays hidden.
            LengX(3) = 501
            StartX(3) = 238
            TextX(3) = rm.getString("INERT")
            ' Upper-row positions chain so each header ends where the next begins. For Oven:
            ' 43+352=395, 395+106=501, 501+238=739, and 739+157=896, just left of VSB_List at 897.
            ' For the other types: 43+305=348, 348+100=448, and 448+475=923, which is
            ' VSB_List.Left.
            If CON Then
                ' For Oven, POINT covers 43 to 394, above TEMP, PRESS, PRESSCTRL, VENT and TIME in
                ' the lower row.
                VisbX(1) = True
                LengX(1) = 43
                StartX(1) = 352
                TextX(1) = rm.getString("POINT")
                ' For Oven, SLOPES covers 395 to 500, above the lower TEMP column at 395 and the
                ' PRESS column at 448.
                VisbX(2) = True
                LengX(2) = 395
                StartX(2) = 106
                TextX(2) = rm.getString("SLOPES")
                ' For Oven, DET_SEL covers 739 to 895, above SOAK, PAUSE and TSON_E.
                VisbX(4) = True
                LengX(4) = 739
                StartX(4) = 157
                TextX(4) = rm.getString("DET_SEL")
            Else
                ' For other types, POINT covers 43 to 347, above TEMP, HUMI, TIME, SAMPLE, DEVMAX
                ' and DEVMIN.
                VisbX(1) = True
                LengX(1) = 43
                StartX(1) = 305
                TextX(1) = rm.getString("POINT")
                ' For other types, SLOPES covers 348 to 447, above the lower TEMP column at 348
                ' and the HUMI column at 398.
                VisbX(2) = True
                LengX(2) = 348
                StartX(2) = 100
                TextX(2) = rm.getString("SLOPES")
                ' For other types, DET_SEL covers 448 to 922 and spans nine lower columns, from
                ' SOAK through TSON_E.
                VisbX(4) = True
                LengX(4) = 448
                StartX(4) = 475
                TextX(4) = rm.getString("DET_SEL")
            End If
            ' Columns 6, 11-13, 15 and 22-27 appear only for non-Oven types. Columns 3, 7-9 and
            ' 16-19 appear only for Oven. Their positions are set for both types, but they are
            ' laid out for the type in which they are visible.
            VisbX(6) = Not CON
            ' In the non-Oven chain, HUMI sits at 83 with width 39, between TEMP (43) and TIME
            ' (123).
            LengX(6) = 83
            StartX(6) = 40
            TextX(6) = rm.getString("HUMI")
            ' In the Oven chain, PRESS sits at 91 with width 47 and is followed by PRESSCTRL at
            ' 139.
            VisbX(7) = CON
            LengX(7) = 91
            StartX(7) = 48
            TextX(7) = rm.getString("PRESS")
            ' PRESSCTRL is the widest Oven cell before TIME, at 87 pixels, so its combo box has
            ' room for the pressure-control choices.
            VisbX(8) = CON
            LengX(8) = 139
            StartX(8) = 88
            TextX(8) = rm.getString("PRESSCTRL")
            ' VENT starts at 227 and ends at 309. TIME follows at 310 in the Oven layout.
            VisbX(9) = CON
            LengX(9) = 227
            StartX(9) = 83
            TextX(9) = rm.getString("VENT")
            ' SAMPLE, DEVMAX and DEVMIN form a run of three 55-pixel columns: 183, 238 and 293,
            ' ending at 348.
            VisbX(11) = Not CON
            LengX(11) = 183
            StartX(11) = 55
            TextX(11) = rm.getString("SAMPLE")
            VisbX(12) = Not CON
            LengX(12) = 238
            StartX(12) = 55
            TextX(12) = rm.getString("DEVMAX")
            VisbX(13) = Not CON
            LengX(13) = 293
            StartX(13) = 55
            TextX(13) = rm.getString("DEVMIN")
            ' Column 15 uses the HUMI caption again, with its own combo-box cells, and sits at 398
            ' beside the TEMP column at 348.
            VisbX(15) = Not CON
            LengX(15) = 398
            StartX(15) = 50
            TextX(15) = rm.getString("HUMI")
            ' PRESS at 448 is the second Oven column under SLOPES. It is followed by the three
            ' inert columns starting at 501.
            VisbX(16) = CON
            LengX(16) = 448
            StartX(16) = 53
            TextX(16) = rm.getString("PRESS")
            ' The three inert columns, INERTCNT at 501 and INERTMAX and INERTMIN at 583 and 661,
            ' together fill the INERT header span from 501 to 739.
            VisbX(17) = CON
            LengX(17) = 501
            StartX(17) = 82
            TextX(17) = rm.getString("INERTCNT")
            VisbX(18) = CON
            LengX(18) = 583
            StartX(18) = 78
            TextX(18) = rm.getString("INERTMAX")
            VisbX(19) = CON
            LengX(19) = 661
            StartX(19) = 78
            TextX(19) = rm.getString("INERTMIN")
            ' WIND starts at 560, just after PAUSE ends in the non-Oven chain (506 + 54).
            VisbX(22) = Not CON
            LengX(22) = 560
            StartX(22) = 57
            TextX(22) = rm.getString("WIND")
            VisbX(23) = Not CON
            LengX(23) = 617
            StartX(23) = 42
            TextX(23) = rm.getString("REF")
            ' HEATER_L at 659 follows REF, which runs from 617 with width 41.
            VisbX(24) = Not CON
            LengX(24) = 659
            StartX(24) = 52
            TextX(24) = rm.getString("HEATER_L")
            VisbX(25) = Not CON
            LengX(25) = 711
            StartX(25) = 56
            TextX(25) = rm.getString("DEHU")
            ' SUBHU is the widest non-Oven switch column, 66 pixels from 767. AUTODRAIN follows at
            ' 833.
            VisbX(26) = Not CON
            LengX(26) = 767
            StartX(26) = 66
            TextX(26) = rm.getString("SUBHU")
            VisbX(27) = Not CON
            LengX(27) = 833
            StartX(27) = 54
            TextX(27) = rm.getString("AUTODRAIN")
            ' Columns 5, 10, 14, 20, 21 and 28 appear for every type, so they need a separate
            ' position set per type. Oven lower row: 43+48=91, 91+48=139, 139+88=227, 227+83=310,
            ' 310+85=395, 395+53=448, 448+53=501, 501+82=583, 583+78=661, 661+78=739, 739+56=795,
            ' 795+57=852, and 852+44=896.
            If CON Then
                ' In the Oven layout TEMP is 48 wide, not 40, because the humidity column that
                ' follows it for other types is hidden here.
                VisbX(5) = True
                LengX(5) = 43
                StartX(5) = 48
                TextX(5) = rm.getString("TEMP")
                ' The Oven TIME column is 85 wide, which fits the hours, minutes and seconds
                ' boxes. The non-Oven width of 60 fits only hours and minutes.
                VisbX(10) = True
                LengX(10) = 310
                StartX(10) = 85
                TextX(10) = rm.getString("TIME")
                VisbX(14) = True
                LengX(14) = 395
                StartX(14) = 53
                TextX(14) = rm.getString("TEMP")
                ' In the Oven layout SOAK starts at 739, the left edge of DET_SEL.
                VisbX(20) = True
                LengX(20) = 739
                StartX(20) = 56
                TextX(20) = rm.getString("SOAK")
                VisbX(21) = True
                LengX(21) = 795
                StartX(21) = 57
                TextX(21) = rm.getString("PAUSE")
                VisbX(28) = True
                LengX(28) = 852
                StartX(28) = 44
                TextX(28) = rm.getString("TSON_E")

                ' The scrollbar sits one pixel past the Oven grid's right edge (896). The group
                ' box is narrowed and shifted to fit.
                VSB_List.Left = 897
                ' The Oven group box is 27 pixels narrower than the non-Oven one (915 against 942)
                ' and starts 16 pixels further right.
                grb_List.Left = 21
                grb_List.Width = 915
            Else
                VisbX(5) = True
                ' In the non-Oven layout TEMP is 40 wide, leaving room for HUMI at 83.
                LengX(5) = 43
                StartX(5) = 40
                TextX(5) = rm.getString("TEMP")
                VisbX(10) = True
                LengX(10) = 123
                StartX(10) = 60
                TextX(10) = rm.getString("TIME")
                VisbX(14) = True
                LengX(14) = 348
                StartX(14) = 50
                TextX(14) = rm.getString("TEMP")
                VisbX(20) = True
                LengX(20) = 448
                StartX(20) = 58
                TextX(20) = rm.getString("SOAK")
                VisbX(21) = True
                LengX(21) = 506
                StartX(21) = 54
                TextX(21) = rm.getString("PAUSE")
                VisbX(28) = True
                ' In the non-Oven layout TSON_E sits at 887 with width 35, the last column before
                ' the scrollbar.
                LengX(28) = 887
                StartX(28) = 36
                TextX(28) = rm.getString("TSON_E")


                ' The non-Oven lower row chains 43+40=83, 83+40=123, 123+60=183, and so on to
                ' 887+36=923. The scrollbar starts exactly at 923.
                VSB_List.Left = 923
                ' The non-Oven group box is placed at Left 5 and widened to 942 to hold the wider
                ' grid.
                grb_List.Left = 5
                grb_List.Width = 942
            End If

            ' Creates the 29 caption labels.
            For x = 0 To 28
                ' Removing and disposing the previous label stops a repeated call from stacking a
                ' second set of headers in grb_List.
                If grb_List.Controls.Contains(Lab_Hd(x)) Then
                    grb_List.Controls.Remove(Lab_Hd(x))
                    Lab_Hd(x).Dispose()
                End If
                ' A new label is created on every call, so its caption, colors and position come
                ' only from the arrays filled above.
                Lab_Hd(x) = New Label
                ' Adding the label to the form and then setting Parent to grb_List moves it. A
                ' control has only one parent, so it ends up in grb_List alone, which is where the
                ' removal check looks.
                Me.Controls.Add(Lab_Hd(x))
                ' The same With block styles all 29 headers: white text on dark gray, centered.
                With Lab_Hd(x)
                    ' Header 0 spans both caption rows: Top 15 plus height 39 reaches 54. Row 0 of
                    ' the grid starts at 55.
                    If x = 0 Then
                        .Height = 39
                    Else
                        .Height = 19
                    End If
                    ' Top 15 for the upper row. Lower-row headers at Top 35 with height 19 also
                    ' end at 54.
                    If x <= 4 Then
                        .Top = 15
                    Else
                        .Top = 35
                    End If
                    ' Example: header 17 for Oven gets Left 501 and Width 81, so it ends at 581
                    ' and leaves pixel 582 free before header 18 at 583.
                    .Left = LengX(x)
                    ' One pixel less than the column pitch leaves a one-pixel gap, which shows as
                    ' a grid line between columns.
                    .Width = StartX(x) - 1
                    ' Visibility is set from VisbX before Parent, so hidden headers are already
                    ' hidden when they join grb_List.
                    .Visible = VisbX(x)
                    .Parent = grb_List
                    ' Headers with VisbX False still receive their caption, so toggling Visible
                    ' alone would show correct text.
                    .Text = TextX(x)
                    .ForeColor = Color.White
                    .BackColor = Color.DarkGray
                    .TextAlign = ContentAlignment.MiddleCenter

                End With
            Next x
            ' Seven visible rows, 0 to 6. Scrolling is expected to reuse these seven sets of
            ' controls rather than create one per step.
            For x = 0 To 6
                ' Each of the seven rows rebuilds its controls in a fixed left-to-right order. The
                ' old control for that row and column is disposed first.
                If grb_List.Controls.Contains(cmd_Step(x)) Then
                    grb_List.Controls.Remove(cmd_Step(x))
                    cmd_Step(x).Dispose()
                End If
                ' The step button has no Visible setting, so row numbers show for every machine
                ' type.
                cmd_Step(x) = New Button
                ' Every row control is added to the form first and then re-parented to grb_List,
                ' the same two steps used for the headers.
                Me.Controls.Add(cmd_Step(x))
                With cmd_Step(x)
                    .Height = 20
                    ' The step button occupies the column under header 0.
                    .Width = StartX(0) - 1
                    ' Rows are spaced 20 pixels apart from Top 55, so row 6 sits at 175.
                    .Top = 55 + x * 20
                    ' The step button shares header 0's Left of 3, so with width 39 it ends at 41,
                    ' before the first data cell at 43.
                    .Left = LengX(0)
                    .Parent = grb_List
                    ' The button label is 1-based and Tag keeps the 0-based row.
                    .Text = x + 1
                    .Tag = x
                    ' All seven step buttons share CMS_List.
                    .ContextMenuStrip = CMS_List
                    ' TabStop is False on every grid cell, so Tab skips the grid.
                    .TabStop = False
                End With
                ' Temperature cells sit under header 5 and take up to 7 characters.
                If grb_List.Controls.Contains(txt_Temp(x)) Then
                    grb_List.Controls.Remove(txt_Temp(x))
                    txt_Temp(x).Dispose()
                End If
                txt_Temp(x) = New TextBox
                Me.Controls.Add(txt_Temp(x))
                With txt_Temp(x)
                    .Height = 20
                    .Width = StartX(5) - 1
                    .Top = 55 + x * 20
                    .Left = LengX(5)
                    .Visible = VisbX(5)
                    ' Name is the same for all seven rows of a column, and Tag holds the row.
                    ' Together they let the shared handlers tell which cell raised an event.
                    .Name = "txt_Temp"
                    .MaxLength = 7
                    .Parent = grb_List
                    ' The IME is disabled so numeric cells take direct keyboard input and not
                    ' composed text.
                    .ImeMode = Windows.Forms.ImeMode.Disable
                    .Tag = x
                    .TextAlign = HorizontalAlignment.Right
                    .TabStop = False
                    ' All editable grid text boxes share these four handlers. The handlers tell
                    ' the cells apart by Name and Tag, not by separate subscriptions.
                    AddHandler .KeyDown, AddressOf TextBox_KeyDown
                    AddHandler .KeyPress, AddressOf TextBox_KeyPress
                    AddHandler .Leave, AddressOf TextBox_Leave
                    AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                End With
                ' Humidity cells sit under header 6 and allow 6 characters, one fewer than
                ' temperature.
                If grb_List.Controls.Contains(txt_Humi(x)) Then
                    grb_List.Controls.Remove(txt_Humi(x))
                    txt_Humi(x).Dispose()
                End If
                txt_Humi(x) = New TextBox
                Me.Controls.Add(txt_Humi(x))
                With txt_Humi(x)
                    .Height = 20
                    .Width = StartX(6) - 1
                    .Top = 55 + x * 20
                    .Left = LengX(6)
                    .Visible = VisbX(6)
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
                End With
                ' Pressure cells sit under header 7 and, like temperature, take up to 7
                ' characters.
                If grb_List.Controls.Contains(txt_Press(x)) Then
                    grb_List.Controls.Remove(txt_Press(x))
                    txt_Press(x).Dispose()
                End If
                txt_Press(x) = New TextBox
                Me.Controls.Add(txt_Press(x))
                With txt_Press(x)
                    .Height = 20
                    .Width = StartX(7) - 1
                    .Top = 55 + x * 20
                    .Left = LengX(7)
                    .Visible = VisbX(7)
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
                End With
                ' Pressure-control cells sit under header 8 and are combo boxes rather than text
                ' boxes, so a value is chosen and not typed.
                If grb_List.Controls.Contains(cmb_PressCtrl(x)) Then
                    grb_List.Controls.Remove(cmb_PressCtrl(x))
                    cmb_PressCtrl(x).Dispose()
                End If
                cmb_PressCtrl(x) = New ComboBox
                Me.Controls.Add(cmb_PressCtrl(x))
                With cmb_PressCtrl(x)
                    .Height = 19
                    .Width = StartX(8) - 1
                    .Top = 55 + x * 20
                    .Left = LengX(8)
                    .Visible = VisbX(8)
                    .Name = "cmb_PressCtrl"
                    .Parent = grb_List
                    ' The blank first item makes SelectedIndex 0 the unset choice. Inserting or
                    ' reordering items shifts the index of every later choice.
                    .Items.Add("")
                    ' Index 1 is USUALCTRL, 2 VACUUMING, 3 AIREXPOSURE, 4 INERT and 5 OFF_F.
                    .Items.Add(rm.getString("USUALCTRL"))
                    .Items.Add(rm.getString("VACUUMING"))
                    .Items.Add(rm.getString("AIREXPOSURE"))
                    .Items.Add(rm.getString("INERT"))
                    .Items.Add(rm.getString("OFF_F"))
                    ' DropDownList allows picking only from the listed items. No free text can be
                    ' typed.
                    .DropDownStyle = ComboBoxStyle.DropDownList
                    .Tag = x
                    .TabStop = False
                    ' All grid combo boxes share these handlers and are told apart by Name and
                    ' Tag.
                    AddHandler .Click, AddressOf ComBoBox_Click
                    AddHandler .KeyDown, AddressOf ComBoBox_KeyDown
                    AddHandler .KeyPress, AddressOf ComBoBox_KeyPress
                    AddHandler .Leave, AddressOf ComBoBox_Leave
                    AddHandler .SelectedIndexChanged, AddressOf ComBoBox_SelectedIndexChanged
                    ' Combo boxes use the same PreviewKeyDown handler as the text boxes, so one
                    ' handler sees the key previews of both kinds of cell.
                    AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                End With
                ' Vent cells hold three items: 0 blank, 1 ON_F and 2 OFF_F. The other on/off
                ' columns use the same order, so index 1 is always on and 2 off.
                If grb_List.Controls.Contains(cmb_Vent(x)) Then
                    grb_List.Controls.Remove(cmb_Vent(x))
                    cmb_Vent(x).Dispose()
                End If
                cmb_Vent(x) = New ComboBox
                Me.Controls.Add(cmb_Vent(x))
                With cmb_Vent(x)
                    .Height = 19
                    .Width = StartX(9) - 1
                    .Top = 55 + x * 20
                    .Left = LengX(9)
                    .Visible = VisbX(9)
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
                ' The hours box is 34 wide and takes up to 4 characters. The minutes and seconds
                ' boxes are 24 wide and take 2.
                If grb_List.Controls.Contains(txt_TimeH(x)) Then
                    grb_List.Controls.Remove(txt_TimeH(x))
                    txt_TimeH(x).Dispose()
                End If
                txt_TimeH(x) = New TextBox
                Me.Controls.Add(txt_TimeH(x))
                With txt_TimeH(x)
                    .Height = 20
                    ' The time column holds three fixed-width boxes. For Oven: 34+1+24+1+24=84,
                    ' which equals StartX(10)-1. For other types: 34+1+24=59, also StartX(10)-1,
                    ' with the seconds box hidden.
                    .Width = 34
                    .Top = 55 + x * 20
                    .Left = LengX(10)
                    .Name = "txt_TimeH"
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
                ' Minutes boxes sit right of the hours box inside the TIME column and share its
                ' row Top.
                If grb_List.Controls.Contains(txt_TimeM(x)) Then
                    grb_List.Controls.Remove(txt_TimeM(x))
                    txt_TimeM(x).Dispose()
                End If
                txt_TimeM(x) = New TextBox
                Me.Controls.Add(txt_TimeM(x))
                With txt_TimeM(x)
                    .Height = 20
                    .Width = 24
                    .Top = 55 + x * 20
                    ' Each box starts one pixel after the previous box's Width. The hours box must
                    ' therefore be sized before this line runs.
                    .Left = LengX(10) + txt_TimeH(x).Width + 1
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
                If grb_List.Controls.Contains(txt_TimeS(x)) Then
                    grb_List.Controls.Remove(txt_TimeS(x))
                    txt_TimeS(x).Dispose()
                End If
                txt_TimeS(x) = New TextBox
                Me.Controls.Add(txt_TimeS(x))
                With txt_TimeS(x)
                    .Height = 20
                    .Width = 24
                    .Top = 55 + x * 20
                    ' Example: Oven rows put seconds at 310 + 35 + 25 = 370, ending at 393, inside
                    ' a column that ends at 394.
                    .Left = LengX(10) + txt_TimeH(x).Width + 1 + txt_TimeM(x).Width + 1
                    ' Seconds are shown only for Oven. Hours and minutes get no Visible setting
                    ' and stay visible for every type.
                    .Visible = CON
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
                ' Sample cells sit under header 11 and use the blank, ON_F, OFF_F item order.
                If grb_List.Controls.Contains(cmb_Sample(x)) Then
                    grb_List.Controls.Remove(cmb_Sample(x))
                    cmb_Sample(x).Dispose()
                End If
                cmb_Sample(x) = New ComboBox
                Me.Controls.Add(cmb_Sample(x))
                With cmb_Sample(x)
                    .Height = 20
                    .Width = StartX(11) - 1
                    .Top = 55 + x * 20
                    .Left = LengX(11)
                    .Visible = VisbX(11)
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
                ' Upper deviation cells allow 5 characters and lower deviation cells allow 6.
                If grb_List.Controls.Contains(txt_DevMax(x)) Then
                    grb_List.Controls.Remove(txt_DevMax(x))
                    txt_DevMax(x).Dispose()
                End If
                txt_DevMax(x) = New TextBox
                Me.Controls.Add(txt_DevMax(x))
                With txt_DevMax(x)
                    .Height = 20
                    .Width = StartX(12) - 1
                    .Top = 55 + x * 20
                    .Left = LengX(12)
                    .Visible = VisbX(12)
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
                ' Lower deviation cells sit under header 13, the last of the three 55-pixel
                ' columns.
                If grb_List.Controls.Contains(txt_DevMin(x)) Then
                    grb_List.Controls.Remove(txt_DevMin(x))
                    txt_DevMin(x).Dispose()
                End If
                txt_DevMin(x) = New TextBox
                Me.Controls.Add(txt_DevMin(x))
                With txt_DevMin(x)
                    .Height = 20
                    .Width = StartX(13) - 1
                    .Top = 55 + x * 20
                    .Left = LengX(13)
                    .Visible = VisbX(13)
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
                ' The temperature switch combo sits under header 14, which is a different column
                ' from the temperature value text box under header 5.
                If grb_List.Controls.Contains(cmb_Temp(x)) Then
                    grb_List.Controls.Remove(cmb_Temp(x))
                    cmb_Temp(x).Dispose()
                End If
                cmb_Temp(x) = New ComboBox
                Me.Controls.Add(cmb_Temp(x))
                With cmb_Temp(x)
                    .Height = 20
                    .Width = StartX(14) - 1
                    .Top = 55 + x * 20
                    .Left = LengX(14)
                    .Visible = VisbX(14)
                    .Name = "cmb_Temp"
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
                ' The humidity switch combo sits under header 15 and is hidden for Oven along with
                ' it.
                If grb_List.Controls.Contains(cmb_Humi(x)) Then
                    grb_List.Controls.Remove(cmb_Humi(x))
                    cmb_Humi(x).Dispose()
                End If
                cmb_Humi(x) = New ComboBox
                Me.Controls.Add(cmb_Humi(x))
                With cmb_Humi(x)
                    .Height = 20
                    .Width = StartX(15) - 1
                    .Top = 55 + x * 20
                    .Left = LengX(15)
                    .Visible = VisbX(15)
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
                ' The pressure switch combo sits under header 16 and is shown only for Oven.
                If grb_List.Controls.Contains(cmb_Press(x)) Then
                    grb_List.Controls.Remove(cmb_Press(x))
                    cmb_Press(x).Dispose()
                End If
                cmb_Press(x) = New ComboBox
                Me.Controls.Add(cmb_Press(x))
                With cmb_Press(x)
                    .Height = 19
                    .Width = StartX(16) - 1
                    .Top = 55 + x * 20
                    .Left = LengX(16)
                    .Visible = VisbX(16)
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
                ' Inert count cells take at most 2 characters. Inert max and min cells take up to
                ' 7.
                If grb_List.Controls.Contains(txt_InertCnt(x)) Then
                    grb_List.Controls.Remove(txt_InertCnt(x))
                    txt_InertCnt(x).Dispose()
                End If
                txt_InertCnt(x) = New TextBox
                Me.Controls.Add(txt_InertCnt(x))
                With txt_InertCnt(x)
                    .Height = 20
                    .Width = StartX(17) - 1
                    .Top = 55 + x * 20
                    .Left = LengX(17)
                    .Visible = VisbX(17)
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
                ' Inert max cells sit under header 18, from 583 with width 77.
                If grb_List.Controls.Contains(txt_InertMax(x)) Then
                    grb_List.Controls.Remove(txt_InertMax(x))
                    txt_InertMax(x).Dispose()
                End If
                txt_InertMax(x) = New TextBox
                Me.Controls.Add(txt_InertMax(x))
                With txt_InertMax(x)
                    .Height = 20
                    .Width = StartX(18) - 1
                    .Top = 55 + x * 20
                    .Left = LengX(18)
                    .Visible = VisbX(18)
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
                ' Inert min cells sit under header 19 and end at 738, the right edge of the INERT
                ' header span.
                If grb_List.Controls.Contains(txt_InertMin(x)) Then
                    grb_List.Controls.Remove(txt_InertMin(x))
                    txt_InertMin(x).Dispose()
                End If
                txt_InertMin(x) = New TextBox
                Me.Controls.Add(txt_InertMin(x))
                With txt_InertMin(x)
                    .Height = 20
                    .Width = StartX(19) - 1
                    .Top = 55 + x * 20
                    .Left = LengX(19)
                    .Visible = VisbX(19)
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
                ' Soak and pause switches appear for every type, and their positions come from the
                ' type-specific blocks above.
                If grb_List.Controls.Contains(cmb_Soak(x)) Then
                    grb_List.Controls.Remove(cmb_Soak(x))
                    cmb_Soak(x).Dispose()
                End If
                cmb_Soak(x) = New ComboBox
                Me.Controls.Add(cmb_Soak(x))
                With cmb_Soak(x)
                    .Height = 20
                    .Width = StartX(20) - 1
                    .Top = 55 + x * 20
                    .Left = LengX(20)
                    .Visible = VisbX(20)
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
                ' Pause cells sit under header 21: at 795 for Oven and at 506 for other types.
                If grb_List.Controls.Contains(cmb_Pause(x)) Then
                    grb_List.Controls.Remove(cmb_Pause(x))
                    cmb_Pause(x).Dispose()
                End If
                cmb_Pause(x) = New ComboBox
                Me.Controls.Add(cmb_Pause(x))
                With cmb_Pause(x)
                    .Height = 20
                    .Width = StartX(21) - 1
                    .Top = 55 + x * 20
                    .Left = LengX(21)
                    .Visible = VisbX(21)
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
                ' Wind cells sit under header 22 and are shown only for non-Oven types.
                If grb_List.Controls.Contains(cmb_Wind(x)) Then
                    grb_List.Controls.Remove(cmb_Wind(x))
                    cmb_Wind(x).Dispose()
                End If
                cmb_Wind(x) = New ComboBox
                Me.Controls.Add(cmb_Wind(x))
                With cmb_Wind(x)
                    .Height = 20
                    .Width = StartX(22) - 1
                    .Top = 55 + x * 20
                    .Left = LengX(22)
                    .Visible = VisbX(22)
                    .Name = "cmb_Wind"
                    .Parent = grb_List
                    ' These four lists hold only the blank item when this method finishes.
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
                ' Ref cells have no MaxLength, are left-aligned, and use their own KeyPress and
                ' DoubleClick handlers instead of the shared text handlers.
                If grb_List.Controls.Contains(txt_Ref(x)) Then
                    grb_List.Controls.Remove(txt_Ref(x))
                    txt_Ref(x).Dispose()
                End If
                txt_Ref(x) = New TextBox
                Me.Controls.Add(txt_Ref(x))
                With txt_Ref(x)
                    .Height = 20
                    .Width = StartX(23) - 1
                    .Top = 55 + x * 20
                    .Left = LengX(23)
                    .Visible = VisbX(23)
                    .ImeMode = Windows.Forms.ImeMode.Disable
                    .Name = "txt_Ref"
                    .Parent = grb_List
                    .Tag = x
                    .TextAlign = HorizontalAlignment.Left
                    .TabStop = False
                    ' Ref and TSON cells cannot be typed into. The read-only handlers attached
                    ' below are the only ways they respond.
                    .ReadOnly = True
                    ' An empty ContextMenu replaces the TextBox's built-in cut/copy/paste menu, so
                    ' a right-click shows nothing.
                    .ContextMenu = New ContextMenu
                    ' A ReadOnly TextBox otherwise draws with the control background color.
                    ' Setting Window keeps these cells looking like the editable ones.
                    .BackColor = SystemColors.Window
                    AddHandler .KeyDown, AddressOf TextBox_KeyDown
                    AddHandler .KeyPress, AddressOf txt_Ref_KeyPress
                    AddHandler .DoubleClick, AddressOf Txt_Ref_DoubleClick
                    ' Ref cells use Txt_TS_Leave, the same Leave handler as the TSON cells, rather
                    ' than TextBox_Leave.
                    AddHandler .Leave, AddressOf Txt_TS_Leave
                    AddHandler .PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                End With
                ' Heater, dehumidify and SubHu cells start with only the blank item, like the wind
                ' cells.
                If grb_List.Controls.Contains(cmb_Heater(x)) Then
                    grb_List.Controls.Remove(cmb_Heater(x))
                    cmb_Heater(x).Dispose()
                End If
                cmb_Heater(x) = New ComboBox
                Me.Controls.Add(cmb_Heater(x))
                With cmb_Heater(x)
                    .Height = 20
                    .Width = StartX(24) - 1
                    .Top = 55 + x * 20
                    .Left = LengX(24)
                    .Visible = VisbX(24)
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
                ' Dehumidify cells sit under header 25, from 711 with width 55.
                If grb_List.Controls.Contains(cmb_Dehu(x)) Then
                    grb_List.Controls.Remove(cmb_Dehu(x))
                    cmb_Dehu(x).Dispose()
                End If
                cmb_Dehu(x) = New ComboBox
                Me.Controls.Add(cmb_Dehu(x))
                With cmb_Dehu(x)
                    .Height = 20
                    .Width = StartX(25) - 1
                    .Top = 55 + x * 20
                    .Left = LengX(25)
                    .Visible = VisbX(25)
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
                ' SubHu cells sit under header 26, the widest of these switch columns at 65
                ' pixels.
                If grb_List.Controls.Contains(cmb_SubHu(x)) Then
                    grb_List.Controls.Remove(cmb_SubHu(x))
                    cmb_SubHu(x).Dispose()
                End If
                cmb_SubHu(x) = New ComboBox
                Me.Controls.Add(cmb_SubHu(x))
                With cmb_SubHu(x)
                    .Height = 20
                    .Width = StartX(26) - 1
                    .Top = 55 + x * 20
                    .Left = LengX(26)
                    .Visible = VisbX(26)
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
                ' Unlike its blank-only neighbours, the auto-drain combo is filled here with
                ' blank, ON_F and OFF_F.
                If grb_List.Controls.Contains(cmb_AutoDrain(x)) Then
                    grb_List.Controls.Remove(cmb_AutoDrain(x))
                    cmb_AutoDrain(x).Dispose()
                End If
                cmb_AutoDrain(x) = New ComboBox
                Me.Controls.Add(cmb_AutoDrain(x))
                With cmb_AutoDrain(x)
                    .Height = 20
                    .Width = StartX(27) - 1
                    .Top = 55 + x * 20
                    .Left = LengX(27)
                    .Visible = VisbX(27)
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
                ' TSON cells are read-only like the Ref cells but use txt_TS_KeyPress and
                ' Txt_TS_DoubleClick. They are the last column for every type.
                If grb_List.Controls.Contains(txt_TSON(x)) Then
                    grb_List.Controls.Remove(txt_TSON(x))
                    txt_TSON(x).Dispose()
                End If
                txt_TSON(x) = New TextBox
                Me.Controls.Add(txt_TSON(x))
                With txt_TSON(x)
                    .Height = 20
                    .Width = StartX(28) - 1
                    .Top = 55 + x * 20
                    .Left = LengX(28)
                    .Visible = VisbX(28)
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

            ' LargeChange matches the seven visible rows. With Minimum 1 and Maximum 99, the
            ' highest Value a user can scroll to is 99 - 7 + 1 = 93.
            VSB_List.LargeChange = 7
            ' Maximum is set before Minimum. With both set, Value runs from 1, and one page step
            ' moves by the seven visible rows.
            VSB_List.Maximum = 99
            VSB_List.Minimum = 1
            ' The item order sets each choice's SelectedIndex, from 0 to 4.
            With cmb_Exit_Syori
                ' This combo box is not recreated, so Items.Clear stops a repeated call from
                ' appending a second set of choices.
                .Items.Clear()
                .Items.Add(rm.getString("POW_OFF"))
                .Items.Add(rm.getString("STANDBY"))
                .Items.Add(rm.getString("EXIT_CON"))
                .Items.Add(rm.getString("NEXTPG"))
                .Items.Add(rm.getString("HOLD"))
                ' DEFROST is added only for Mta, as index 5. For every other type the list has
                ' five items.
                If PGDataType = enmPGDATA_TYPE.Mta Then
                    ' Index 5 exists only for Mta, so a stored exit choice of 5 has no matching
                    ' item for other types.
                    .Items.Add(rm.getString("DEFROST"))
                End If
            End With
            ' The three start combos share one order: 0 STR_NOT, 1 STR_CHB, 2 STR_SET. Each is
            ' cleared first because it survives between calls.
            With cmb_StartTemp
                .Items.Clear()
                .Items.Add(rm.getString("STR_NOT"))
                .Items.Add(rm.getString("STR_CHB"))
                .Items.Add(rm.getString("STR_SET"))
            End With
            With cmb_StartHumi
                .Items.Clear()
                .Items.Add(rm.getString("STR_NOT"))
                .Items.Add(rm.getString("STR_CHB"))
                .Items.Add(rm.getString("STR_SET"))
            End With
            With cmb_StartPress
                .Items.Clear()
                .Items.Add(rm.getString("STR_NOT"))
                .Items.Add(rm.getString("STR_CHB"))
                .Items.Add(rm.getString("STR_SET"))
            End With
            ' The count combos have no blank item, unlike the grid combos, so index 0 is ON_F and
            ' index 1 is OFF_F.
            With cmb_Count1
                .Items.Clear()
                .Items.Add(rm.getString("ON_F"))
                .Items.Add(rm.getString("OFF_F"))
            End With
            With cmb_Count2
                .Items.Clear()
                .Items.Add(rm.getString("ON_F"))
                .Items.Add(rm.getString("OFF_F"))
            End With

            ' The start humidity controls and the start pressure controls swap visibility with the
            ' machine type, matching the grid columns.
            Label10.Visible = Not CON
            ' Humidity start controls are hidden for Oven. The pressure start controls below are
            ' shown only for Oven, so one set is visible at a time.
            cmb_StartHumi.Visible = Not CON
            NUD_StartHumi.Visible = Not CON

            lbl_StartPress.Visible = CON
            cmb_StartPress.Visible = CON
            NUD_StartPress.Visible = CON

            ' The humidity warning groups follow the humidity grid columns and are hidden for
            ' Oven.
            grb_WarnHumi.Visible = Not CON
            grb_WarnDevHumi.Visible = Not CON

            ' The pressure warning groups follow the pressure grid columns and are shown only for
            ' Oven.
            grb_WarnPress.Visible = CON
            grb_WarnDevPress.Visible = CON

            '回数＆合計必須チェック
            RemoveHandler NUD_Count1.Leave, AddressOf NumericUpDown_Leave
            ' Removing the handler before adding it keeps exactly one subscription per field, even
            ' when this method runs more than once. Removing a handler that is not attached has no
            ' effect.
            AddHandler NUD_Count1.Leave, AddressOf NumericUpDown_Leave
            ' The six count fields share one Leave handler.
            RemoveHandler NUD_Count1F.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_Count1F.Leave, AddressOf NumericUpDown_Leave
            RemoveHandler NUD_Count1T.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_Count1T.Leave, AddressOf NumericUpDown_Leave
            RemoveHandler NUD_Count2.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_Count2.Leave, AddressOf NumericUpDown_Leave
            RemoveHandler NUD_Count2F.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_Count2F.Leave, AddressOf NumericUpDown_Leave
            RemoveHandler NUD_Count2T.Leave, AddressOf NumericUpDown_Leave
            AddHandler NUD_Count2T.Leave, AddressOf NumericUpDown_Leave

            ' Applies the layout held since SuspendLayout.
            Me.ResumeLayout()


        Catch ex As Exception
            ' Any exception ends setup at the point it was raised. It is only reported in a
            ' message box, and the form stays open.
            MessageBox.Show(ex.Message, "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub
#End Region



End Class
