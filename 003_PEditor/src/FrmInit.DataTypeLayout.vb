' Lays out and fills the program's initial-settings form from two inputs: the chamber type and
' whether the data type is Profile or set-all-by-PRG. ChangePrgDataType works in fixed stages. It
' may first refresh g_PrgInit from the displayed values. A per-chamber pass then sizes the form
' and shows, hides, moves or clears controls, and a per-data-type pass fills or blanks the limit
' fields before chamber-specific fill-ins run. optProfile_CheckedChanged chooses the chamber type
' from txt_Chamber and calls it. The other handlers keep dependent controls in step with a
' checkbox, and setAlarmDetecteionDefault resets the alarm-detection flags held in g_PgmData2 and
' the form's Warn fields.
Option Explicit On

Partial Public Class FrmInit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the form for one chamber type and data type. The chamber branch runs first because
    ''' later stages read checkbox states it may have cleared (chk_Press, chk_Humi, chk_WallTemp).
    ''' blnUpdateData defaults to -1; any other value keeps the current contents of the humidity,
    ''' pressure and thermal-stream fields instead of reloading them from lngInit.
    ''' </summary>
    Private Sub ChangePrgDataType(ByVal lngPrgDataType As Long, ByVal lngChamberType As Long, Optional ByVal blnUpdateData As Long = -1)

        Dim i As Integer
        Dim strTS As String
        Dim lngInit As PRG_Init
        Dim stArray() As String


        ' When ChangePrgDataTypeCancel is set, the whole method does nothing, so neither layout
        ' nor field contents change.
        If Not ChangePrgDataTypeCancel Then

            '全てPRG→profileに移行時、PRG BOX設定値を取得しなおす
            If blnUpdateData = -1 And lngPrgDataType = enmPGDATA_PRGDATATYPE.SetAll Then
                ' Profile設定時はPRG BOX設定値取得


                With g_PrgInit
                    ' Round trip through a local: GetDispInit receives the current PrgInit, and
                    ' the local is then stored back, so whatever GetDispInit leaves in it becomes
                    ' g_PrgInit.PrgInit. This runs only on a default call that switches to
                    ' set-all.
                    lngInit = .PrgInit
                    GetDispInit(lngInit)
                    .PrgInit = lngInit


                End With
            End If

            ' Re-read after the optional refresh above; every later fill in this method takes its
            ' values from this local.
            lngInit = g_PrgInit.PrgInit

            '装置タイプごとの設定項目の有効化
            If lngChamberType = enmPGDATA_TYPE.ThermoHygro Or lngChamberType = enmPGDATA_TYPE.Mta Then

                ' ThermoHygro and Mta share one compact layout: form height 374, thermal-stream
                ' group at 247 and buttons at 314, which leaves 60 pixels below the buttons.
                Me.Height = 374                ' フォームサイズ
                'StandBy設定・チェックボックスが存在する場合に限る
                If lngChamberType = enmPGDATA_TYPE.Mta Then
                    ' For Mta only, humidity is forced off, so the later Grb_Humi.Enabled =
                    ' chk_Humi.Checked step leaves the humidity group disabled and blank.
                    chk_Humi.Checked = False    'Thermoneedle選択時は湿度使用を常に不可能（with BO）
                    chk_Humi.Enabled = False
                End If

                chk_Heater.Visible = True
                chk_Dehu.Visible = True
                chk_SubHu.Visible = True
                chk_AutoDrain.Visible = True
                ' Hidden options are also unchecked, not just hidden. Later stages read
                ' chk_Press.Checked and chk_WallTemp.Checked, so a state left over from a Custom
                ' layout cannot switch the pressure or wall-temperature fields back on.
                chk_Press.Visible = False      '気圧制御
                chk_Press.Enabled = False      '気圧制御
                chk_Press.Checked = False      '気圧制御
                chk_WallTemp.Visible = False   '壁面温度モニタ
                chk_WallTemp.Enabled = False   '壁面温度モニタ
                chk_WallTemp.Checked = False   '壁面温度モニタ
                chk_ProdTempMon.Visible = False                '製品温度モニタ
                chk_ProdTempMon.Enabled = False                '製品温度モニタ
                chk_ProdTempMon.Checked = False                '製品温度モニタ
                chk_AtReturn.Visible = False                    '戻り先設定　　20100908
                chk_AtReturn.Enabled = False                    '戻り先設定　　20100908
                chk_AtReturn.Checked = False                    '戻り先設定　　20100908
                chk_HumiPressCtrl.Visible = False   '湿度・気圧制御
                chk_HumiPressCtrl.Enabled = False
                chk_HumiPressCtrl.Checked = False
                Grb_Press.Visible = False                      '気圧条件設定
                Grb_Press.Enabled = False                      '気圧条件設定
                ' Blanking the Text of hidden NumericUpDown fields keeps old pressure limits from
                ' appearing if a Custom layout is shown again.
                NUD_PressMax.Text = ""                         '気圧最大
                NUD_PressMin.Text = ""                         '気圧最小
                NUD_PressWarnMax.Text = ""                     '気圧警報上限
                NUD_PressWarnMin.Text = ""                     '気圧警報下限
                Grb_WallTemp.Visible = False                   '壁面温度モニタ設定
                Grb_WallTemp.Enabled = False                   '壁面温度設定
                NUD_WallTempMax.Text = ""                      '壁面温度最大
                NUD_WallTempMin.Text = ""                      '壁面温度最小
                NUD_WallTempWarnMax.Text = ""                  '壁面温度警報上限
                NUD_WallTempWarnMin.Text = ""                  '壁面温度警報下限
                Grb_WarnDetect.Visible = False                 '警報検出条件
                Grb_WarnDetect.Enabled = False                 '警報検出条件
                GrB_TS.Top = 247                               ' サーマルストリーム設定
                cmd_Ok.Top = 314                               ' OKボタン表示位置
                cmd_Cancel.Top = 314                           ' キャンセルボタン表示位置


            ElseIf lngChamberType = enmPGDATA_TYPE.Oven Then

            ElseIf lngChamberType = enmPGDATA_TYPE.Custom Then  'thermo-stream_B形対応 20100527
                ' Custom uses the tallest layout (680) with the groups stacked about 62 to 63
                ' pixels apart: Temp 134, Humi 197, Press 260, WallTemp 322, TS 385, WarnDetect
                ' 447, buttons 620.
                Me.Height = 680                 ' フォームサイズ
                lngInit.lngCompact = 0                     'コンパクトモード  常に無効

                ' The state group is given room for a second row of checkboxes: the first row is
                ' at y 48 and chk_HumiPressCtrl sits at y 70.
                grb_State.Size = New System.Drawing.Point(432, 89)          ' 運転状態設定グループ
                'STANDBY設定・チェックボックスが存在する場合に限る
                chk_Press.Enabled = True                        '気圧制御
                chk_Press.Visible = True                        '気圧制御
                ' First-row x positions for Custom: Press 13, WallTemp 93, ProdTempMon 180 and
                ' AtReturn 93 + 193 = 286.
                chk_Press.Location = New System.Drawing.Point(13, 48)     '気圧制御

                chk_ProdTempMon.Visible = True      ' 製品温度モニタ
                chk_ProdTempMon.Location = New System.Drawing.Point(180, 48)     ' 製品温度モニタ

                chk_WallTemp.Enabled = True                     '壁面温度モニタ
                chk_WallTemp.Visible = True                     '壁面温度モニタ
                chk_WallTemp.Location = New System.Drawing.Point(93, 48)     '壁面温度モニタ

                chk_AtReturn.Enabled = True                     '戻り先設定　　20100908
                chk_AtReturn.Visible = True                     '戻り先設定　　20100908
                chk_AtReturn.Location = New System.Drawing.Point(93 + 193, 48)     '戻り先設定　　20100908

                chk_HumiPressCtrl.Enabled = True
                chk_HumiPressCtrl.Visible = True
                chk_HumiPressCtrl.Location = New System.Drawing.Point(13, 70)

                ' The heater, dehumidifier, sub-humidifier and auto-drain options do not apply to
                ' Custom. Unchecking them here also stops the Profile pass further down from
                ' finding them checked.
                chk_Heater.Visible = False                      '蒸発器
                chk_Heater.Enabled = False                      '蒸発器
                chk_Heater.Checked = False                      '蒸発器
                chk_Dehu.Visible = False                        'デシケント
                chk_Dehu.Enabled = False                        'デシケント
                chk_Dehu.Checked = False                        'デシケント
                chk_SubHu.Visible = False                       'サブ加湿
                chk_SubHu.Enabled = False                       'サブ加湿
                chk_SubHu.Checked = False                       'サブ加湿
                chk_AutoDrain.Visible = False                   'AutoDrain
                chk_AutoDrain.Enabled = False                   'AutoDrain
                chk_AutoDrain.Checked = False                   'AutoDrain
                Grb_Temp.Top = 134                              '設定温度条件
                Grb_Humi.Top = 197                              '設定湿度条件
                Grb_Press.Visible = True                        '気圧制御
                Grb_Press.Top = 260
                Grb_WallTemp.Visible = True                     '壁面温度モニタ
                Grb_WallTemp.Top = 322                          '壁面温度モニタ設定温度条件
                GrB_TS.Top = 385                                ' サーマルストリーム設定
                Grb_WarnDetect.Visible = True                   '警報検出条件
                Grb_WarnDetect.Enabled = True                   '警報検出条件
                Grb_WarnDetect.Top = 447
                ' setAlarmDetecteion is called before the warn-row Enabled states below are set,
                ' so within this method these three If blocks decide last which humidity, pressure
                ' and wall-temperature alarm rows can be edited.
                setAlarmDetecteion()
                '不要な検出データタイプを非表示
                If chk_Humi.Checked = True Then
                    lblWarnHumi.Enabled = True                 '湿度警報データタイプ
                    chk_WarnHumiMin.Enabled = True              '湿度下限警報データ種別 Min
                    chk_WarnHumiMax.Enabled = True              '湿度上限警報データ種別 Max
                    chk_WarnDevHumiMin.Enabled = True           '湿度下限警報データ種別 DevMin
                    chk_WarnDevHumiMax.Enabled = True           '湿度上限警報データ種別 DevMax
                Else
                    lblWarnHumi.Enabled = False                 '湿度警報データタイプ
                    chk_WarnHumiMin.Enabled = False              '湿度下限警報データ種別 Min
                    chk_WarnHumiMax.Enabled = False              '湿度上限警報データ種別 Max
                    chk_WarnDevHumiMin.Enabled = False           '湿度下限警報データ種別 DevMin
                    chk_WarnDevHumiMax.Enabled = False           '湿度上限警報データ種別 DevMax
                End If
                If chk_Press.Checked = True Then
                    lblWarnPress.Enabled = True                 '気圧警報データタイプ
                    chk_WarnPressMin.Enabled = True              '気圧下限警報データ種別 Min
                    chk_WarnPressMax.Enabled = True              '気圧上限警報データ種別 Max
                    chk_WarnDevPressMin.Enabled = True           '気圧下限警報データ種別 DevMin
                    chk_WarnDevPressMax.Enabled = True           '気圧上限警報データ種別 DevMax
                Else
                    lblWarnPress.Enabled = False                 '気圧警報データタイプ
                    chk_WarnPressMin.Enabled = False              '気圧下限警報データ種別 Min
                    chk_WarnPressMax.Enabled = False              '気圧上限警報データ種別 Max
                    chk_WarnDevPressMin.Enabled = False           '気圧下限警報データ種別 DevMin
                    chk_WarnDevPressMax.Enabled = False           '気圧上限警報データ種別 DevMax
                End If
                If chk_WallTemp.Checked = True Then
                    lblWarnWallTemp.Enabled = True                 '壁面温度警報データタイプ
                    chk_WarnWallTempMin.Enabled = True              '壁面温度下限警報データ種別 Min
                    chk_WarnWallTempMax.Enabled = True              '壁面温度上限警報データ種別 Max
                    chk_WarnDevWallTempMin.Enabled = True           '壁面温度下限警報データ種別 DevMin
                    chk_WarnDevWallTempMax.Enabled = True           '壁面温度上限警報データ種別 DevMax
                Else
                    lblWarnWallTemp.Enabled = False                 '壁面温度警報データタイプ
                    chk_WarnWallTempMin.Enabled = False              '壁面温度下限警報データ種別 Min
                    chk_WarnWallTempMax.Enabled = False              '壁面温度上限警報データ種別 Max
                    chk_WarnDevWallTempMin.Enabled = False           '壁面温度下限警報データ種別 DevMin
                    chk_WarnDevWallTempMax.Enabled = False           '壁面温度上限警報データ種別 DevMax
                End If
                cmd_Ok.Top = 620                               ' OKボタン表示位置
                cmd_Cancel.Top = 620                           ' キャンセルボタン表示位置


            ElseIf lngChamberType = enmPGDATA_TYPE.Tri Then

                ' Tri layout: height 394, state group 94 high to fit chk_ChangeRate at y 72,
                ' temperature and humidity groups moved down to 140 and 205, thermal stream at
                ' 270, buttons at 334.
                Me.Height = 394             ' フォームサイズ
                grb_State.Size = New System.Drawing.Point(432, 94)          ' 運転状態設定グループ
                'StandBy設定・チェックボックスが存在する場合に限る
                chk_Heater.Visible = True                      '蒸発器
                chk_Dehu.Visible = True                        'デシケント
                chk_SubHu.Visible = True                       'サブ加湿
                chk_AutoDrain.Visible = True                   'AutoDrain
                chk_ChangeRate.Visible = True                   '功率変化率
                chk_ChangeRate.Location = New System.Drawing.Point(13, 72)
                chk_Press.Visible = False                      '気圧制御
                chk_Press.Enabled = False                      '気圧制御
                chk_Press.Checked = False                      '気圧制御
                chk_WallTemp.Visible = False                   '壁面温度モニタ
                chk_WallTemp.Enabled = False                   '壁面温度モニタ
                chk_WallTemp.Checked = False                   '壁面温度モニタ
                chk_ProdTempMon.Visible = False                '製品温度モニタ
                chk_ProdTempMon.Enabled = False                '製品温度モニタ
                chk_ProdTempMon.Checked = False                '製品温度モニタ
                chk_AtReturn.Visible = False                    '戻り先設定　　20100908
                chk_AtReturn.Enabled = False                    '戻り先設定　　20100908
                chk_AtReturn.Checked = False                    '戻り先設定　　20100908
                chk_HumiPressCtrl.Visible = False               '湿度・気圧制御
                chk_HumiPressCtrl.Enabled = False
                chk_HumiPressCtrl.Checked = False
                Grb_Temp.Top = 140                              '装置Zで設定温度条件表示位置ずらし
                Grb_Humi.Top = 205                              '装置Zで設定湿度条件表示位置ずらし
                Grb_Press.Visible = False                      '気圧条件設定
                Grb_Press.Enabled = False                      '気圧条件設定
                NUD_PressMax.Text = ""                         '気圧最大
                NUD_PressMin.Text = ""                         '気圧最小
                NUD_PressWarnMax.Text = ""                     '気圧警報上限
                NUD_PressWarnMin.Text = ""                     '気圧警報下限
                Grb_WallTemp.Visible = False                   '壁面温度モニタ設定
                Grb_WallTemp.Enabled = False                   '壁面温度設定
                NUD_WallTempMax.Text = ""                      '壁面温度最大
                NUD_WallTempMin.Text = ""                      '壁面温度最小
                NUD_WallTempWarnMax.Text = ""                  '壁面温度警報上限
                NUD_WallTempWarnMin.Text = ""                  '壁面温度警報下限
                Grb_WarnDetect.Visible = False                 '警報検出条件
                Grb_WarnDetect.Enabled = False                 '警報検出条件
                GrB_TS.Top = 270                               ' サーマルストリーム設定
                cmd_Ok.Top = 334                               ' OKボタン表示位置
                cmd_Cancel.Top = 334                           ' キャンセルボタン表示位置
            End If

            'データ種別ごとの設定項目の有効化
            If lngPrgDataType = enmPGDATA_PRGDATATYPE.SetProfile Then
                '設定温度条件の設定（最大・最小）（Profile&全て設定時）
                Grb_Temp.Enabled = True                                 '設定温度条件
                ' Text is assigned from numeric fields and so goes through VB's implicit
                ' number-to-string conversion. The control then parses it against its own Minimum
                ' and Maximum.
                NUD_TempMax.Text = lngInit.lngTempMax                  ' 設定上限値
                NUD_TempMin.Text = lngInit.lngTempMin                  ' 設定下限値
                NUD_TempWarnMax.Text = lngInit.sngWarnTempMax   ' 警報上限値
                NUD_TempWarnMin.Text = lngInit.sngWarnTempMin   ' 警報下限値
                '変更前の最大最小値を保持
                g_sngTempMax = Convert.ToSingle(NUD_TempMax.Value)
                g_sngTempMin = Convert.ToSingle(NUD_TempMin.Value)

                '試料チェックボックス
                chk_Sample.Enabled = True                                   ' 試料チェYボックス
                ' Any nonzero stored flag counts as checked. The same rule applies to lngWind,
                ' lngRef and the four equipment flags further down.
                chk_Sample.Checked = If(g_PrgInit.PrgInit.lngSample = 0, False, True)                                    '試料チェYボックス

                'wind判定用変数 20100712
                '「風」チェックボックス  表示
                chk_Wind.Enabled = True
                chk_Wind.Checked = If(g_PrgInit.PrgInit.lngWind <> 0, True, False)

                'REF判定用変数 20100829
                '「REF」チェックボックス  表示
                chk_Ref.Enabled = True
                chk_Ref.Checked = If(g_PrgInit.PrgInit.lngRef <> 0, True, False)
                '湿度設定・チェックボックスが設定済みの場合
                Grb_Humi.Enabled = chk_Humi.Checked                      ' 設定湿度条件 enable/disable
                If chk_Humi.Checked = False Then
                    NUD_HumiMax.Text = ""                   ' 設定湿度最大
                    NUD_HumiMin.Text = ""                   ' 設定湿度最小
                    NUD_HumiWarnMax.Text = ""               ' 設定湿度警報上限
                    NUD_HumiWarnMin.Text = ""               ' 設定湿度警報下限
                Else
                    ' Only a default call reloads the stored humidity limits. GetRoundDownVal
                    ' applies the header's humidity format to each stored value before it is
                    ' shown.
                    If blnUpdateData = -1 Then

                        NUD_HumiMax.Text = GetRoundDownVal(lngInit.lngHumiMax, PgmData.HedDBInf.lngHumiFormat)              ' 設定湿度最大
                        NUD_HumiMin.Text = GetRoundDownVal(lngInit.lngHumiMin, PgmData.HedDBInf.lngHumiFormat)              ' 設定湿度最小
                        NUD_HumiWarnMax.Text = GetRoundDownVal(lngInit.lngWarnHumiMax, PgmData.HedDBInf.lngHumiFormat)      ' 設定湿度警報上限
                        NUD_HumiWarnMin.Text = GetRoundDownVal(lngInit.lngWarnHumiMin, PgmData.HedDBInf.lngHumiFormat)       ' 設定湿度警報下限
                        '変更前の最大最小値を保持
                        g_lngHumiMax = Convert.ToInt64(NUD_HumiMax.Value)
                        g_lngHumiMin = Convert.ToInt64(NUD_HumiMin.Value)
                    End If
                End If
                '気圧設定・チェックボックスが設定済みの場合
                If chk_Press.Checked = True Then
                    Grb_Press.Enabled = True                                    ' 設定気圧条件
                    ' Maximum is set before Text so the stored values are checked against this
                    ' chamber's range. Both minimum fields are capped 10 below GetPressMax; for
                    ' example, a GetPressMax of 110 caps them at 100.
                    NUD_PressMax.Maximum = GetPressMax(lngChamberType)
                    NUD_PressMin.Maximum = GetPressMax(lngChamberType) - 10
                    NUD_PressWarnMax.Maximum = GetWarnPressMax(lngChamberType)
                    NUD_PressWarnMin.Maximum = GetPressMax(lngChamberType) - 10
                    If blnUpdateData = -1 Then
                        ' A stored pair counts as unset only when both max and min round down to 0
                        ' (the operator is And, not Or). In that case the defaults GetPressMax and
                        ' 0 are shown. For example, max 0 with min 5 keeps the stored 0 and 5.
                        If GetRoundDownVal(lngInit.lngPressMax, PgmData.HedDBInf.lngTempFormat) = 0 And GetRoundDownVal(lngInit.lngPressMin, PgmData.HedDBInf.lngTempFormat) = 0 Then
                            NUD_PressMax.Text = GetPressMax(lngChamberType)                      ' 設定気圧最大
                            NUD_PressMin.Text = 0                      ' 設定気圧最小
                        Else
                            NUD_PressMax.Text = lngInit.lngPressMax                      ' 設定気圧最大
                            NUD_PressMin.Text = lngInit.lngPressMin                      ' 設定気圧最小
                        End If
                        ' The same unset test applies to the alarm pair, with GetWarnPressMax as
                        ' the default upper limit.
                        If GetRoundDownVal(lngInit.lngWarnPressMax, PgmData.HedDBInf.lngTempFormat) = 0 And GetRoundDownVal(lngInit.lngWarnPressMin, PgmData.HedDBInf.lngTempFormat) = 0 Then
                            NUD_PressWarnMax.Text = GetWarnPressMax(lngChamberType) '気圧警報上限
                            NUD_PressWarnMin.Text = 0    '気圧警報下限
                        Else
                            NUD_PressWarnMax.Text = lngInit.lngWarnPressMax      ' 気圧警報上限
                            NUD_PressWarnMin.Text = lngInit.lngWarnPressMin      ' 気圧警報下限
                        End If
                        '変更前の最大最小値を保持
                        g_sngPressMax = Convert.ToSingle(NUD_PressMax.Value)
                        g_sngPressMin = Convert.ToSingle(NUD_PressMin.Value)
                    End If
                End If

                'サーマルストリームチェックボックス（Profileのみ）
                ' サーマルストリームの設定情報はすでにロードされているので
                ' それを表示する
                strTS = lngInit.strTS        ' サーマルストリーム設定

                GrB_TS.Enabled = True           ' サーマルストリーム設定

                '全てPRG設定であればサーマルストリーム機能は設定しない
                If blnUpdateData = -1 Then
                    ' サーマルストリームの設定情報
                    g_bleTSSetData = True    'ロード時
                    ' All 16 channels are cleared first, so only channels listed in strTS end up
                    ' checked. Chk_TS is indexed from 1.
                    For i = 1 To 16
                        Chk_TS(i).Checked = False
                    Next
                    ' The comparison with the OFF_F resource text ignores case; an empty string is
                    ' treated the same as off.
                    If strTS = "" OrElse String.Compare(strTS, rm.getstring("OFF_F"), True) = 0 Then
                        ' OFFの時はグレーになる
                        chk_TS_Not.Checked = True
                    Else
                        chk_TS_Not.Checked = False
                        ' 設定無し(OFF)ではない時、各ＣＨを見る
                        stArray = strTS.Split(CChar(","))

                        ' Each list entry that is numeric and between 1 and 16 checks that
                        ' channel; other entries are skipped. For example, "3,x,17,5" checks
                        ' channels 3 and 5. A fractional entry such as "2.5" passes the range
                        ' test, and CInt rounds it to the even value 2.
                        For i = 0 To stArray.Length - 1
                            If IsNumeric(stArray(i)) Then
                                If CDbl(stArray(i)) >= 1 AndAlso CDbl(stArray(i)) <= 16 Then
                                    Chk_TS(CInt(stArray(i))).Checked = True
                                End If
                            End If
                        Next
                    End If
                    g_bleTSSetData = False    'ロード時 終了 20100527
                End If


                ' サーマルストリームチェックボックス（ファイル保存）
                ' 念のため処理分ける
            Else    '全てPRG設定であればほとんどの設定は行わない
                ' 試料チェYボックス
                chk_Sample.Enabled = False                         ' 試料チェYボックス
                chk_Sample.Checked = False                         ' 試料チェYボックス

                ' 風チェYボックス 20100706
                chk_Wind.Enabled = False
                chk_Wind.Checked = False

                ' REFチェYボックス 20100829
                chk_Ref.Enabled = False
                chk_Ref.Checked = False


                ' ヒーターチェックボックス
                chk_Heater.Enabled = False                      ' ヒーターチェBoYクス
                chk_Heater.Checked = False                      ' ヒーターチェBoYクス

                ' デシケントチェックボックス
                chk_Dehu.Enabled = False                        ' デシケントチェBoYクス
                chk_Dehu.Checked = False                        ' デシケントチェBoYクス

                ' サブ加湿チェYボックス
                chk_SubHu.Enabled = False                       ' サブ加湿チェBoYクス
                chk_SubHu.Checked = False                       ' サブ加湿チェBoYクス

                ' AutoDrainチェYボックス
                chk_AutoDrain.Enabled = False                   ' AutoDrainチェBoYクス
                chk_AutoDrain.Checked = False                   ' AutoDrainチェBoYクス

                chk_ProdTempMon.Enabled = False                 '製品温度モニタ
                chk_ProdTempMon.Checked = False                 '製品温度モニタ


                ' 設定温度条件の設定（最大・最小）
                Grb_Temp.Enabled = False                        ' 設定温度条件
                NUD_TempMax.Text = ""           ' 設定上限温度
                NUD_TempMin.Text = ""           ' 設定下限温度
                NUD_TempWarnMax.Text = ""               ' 警報上限温度
                NUD_TempWarnMin.Text = ""               ' 警報下限温度

                ' 設定湿度条件の設定（最大・最小）
                Grb_Humi.Enabled = False                        ' 設定湿度条件
                NUD_HumiMax.Text = ""           ' 設定上限湿度
                NUD_HumiMin.Text = ""           ' 設定下限湿度
                NUD_HumiWarnMax.Text = ""               ' 警報上限湿度
                NUD_HumiWarnMin.Text = ""               ' 警報下限湿度

                ' 気圧制御チェックボックス
                Grb_Press.Enabled = False
                NUD_PressMax.Text = ""           ' 設定上限気圧
                NUD_PressMin.Text = ""           ' 設定下限気圧
                NUD_PressWarnMax.Text = ""               ' 警報上限気圧
                NUD_PressWarnMin.Text = ""               ' 警報下限気圧

                ' 壁面温度設定温度
                Grb_WallTemp.Enabled = False
                NUD_WallTempMax.Text = ""           ' 設定上限壁面温度
                NUD_WallTempMin.Text = ""           ' 設定下限壁面温度
                NUD_WallTempWarnMax.Text = ""               ' 警報上限壁面温度
                NUD_WallTempWarnMin.Text = ""               ' 警報下限壁面温度

                ' サーマルストリームチェックボックス
                chk_TS_Not.Checked = True           ' サーマルストリーム全てOFF
                chk_TS_Not.Checked = False                                          ' サーマルストリームOFF表示
                GrB_TS.Enabled = False                            ' サーマルストリーム設定

                Grb_WarnDetect.Enabled = False                       ' 警報検出条件


            End If

            ' Both halves need SetProfile, so the condition reduces to a chamber of ThermoHygro,
            ' Tri or Mta in Profile mode. Custom and Oven keep these four options hidden or
            ' disabled.
            If ((lngChamberType = enmPGDATA_TYPE.ThermoHygro OrElse lngChamberType = enmPGDATA_TYPE.Tri) AndAlso lngPrgDataType = enmPGDATA_PRGDATATYPE.SetProfile) Or _
                     ((lngChamberType = enmPGDATA_TYPE.Mta OrElse lngChamberType = enmPGDATA_TYPE.Tri) AndAlso lngPrgDataType = enmPGDATA_PRGDATATYPE.SetProfile) Then
                ' ヒーターチェックボックス
                chk_Heater.Visible = True
                chk_Heater.Enabled = True                            ' ヒーターチェBoYクス

                ' デシケントチェックボックス
                chk_Dehu.Visible = True
                chk_Dehu.Enabled = True                              ' デシケントチェBoYクス

                ' サブ加湿チェYボックス
                chk_SubHu.Visible = True
                chk_SubHu.Enabled = True                             ' サブ加湿チェBoYクス

                ' AutoDrainチェYボックス
                chk_AutoDrain.Visible = True
                chk_AutoDrain.Enabled = True                         ' AutoDrainチェBoYクス
                ' On a default call the four equipment checkboxes are loaded from g_PrgInit,
                ' nonzero meaning checked. On other calls they keep their current state.
                If blnUpdateData = -1 Then
                    '項目のチェックボックスがPRG設定だった場合StandBy設定<--Unchecked（ 20081204 委託作業）
                    chk_Heater.Checked = If(g_PrgInit.PrgInit.lngHeater = 0, False, True)

                    chk_Dehu.Checked = If(g_PrgInit.PrgInit.lngDehu = 0, False, True)

                    '項目のチェックボックスがPRG設定だった場合StandBy設定<--Unchecked（ 20081204 委託作業）
                    chk_SubHu.Checked = If(g_PrgInit.PrgInit.lngSubHu = 0, False, True)
                    '項目のチェックボックスがPRG設定だった場合StandBy設定<--Unchecked（ 20081204 委託作業）
                    chk_AutoDrain.Checked = If(g_PrgInit.PrgInit.lngAutoDrain = 0, False, True)
                End If
            End If
            ' Custom Profile extras: product temperature monitoring is shown and loaded, and the
            ' pressure and wall-temperature fields follow their checkboxes.
            If lngChamberType = enmPGDATA_TYPE.Custom And lngPrgDataType = enmPGDATA_PRGDATATYPE.SetProfile Then
                ' 製品温度モニタ
                chk_ProdTempMon.Visible = True
                chk_ProdTempMon.Enabled = True
                chk_ProdTempMon.Checked = If(lngInit.lngProdTempMon = 0, False, True)

                '気圧制御チェックボックス
                If chk_Press.Checked = False Then

                    NUD_PressMax.Text = ""           ' 設定上限気圧
                    NUD_PressMin.Text = ""           ' 設定下限気圧
                    NUD_PressWarnMax.Text = ""               ' 警報上限気圧
                    NUD_PressWarnMin.Text = ""               ' 警報下限気圧
                Else
                    If blnUpdateData = -1 Then
                        ' The alarm limits are stored scaled by 1000 (95.5 becomes 95500), and
                        ' both pressure deviation limits are set to the fixed value 4000. This
                        ' happens only on a default call.
                        g_PgmData2.DataIdxInf.lngWarnMax(enmPGDATA_WARNIDX.PRESS) = NUD_PressWarnMax.Value * 1000
                        g_PgmData2.DataIdxInf.lngWarnMin(enmPGDATA_WARNIDX.PRESS) = NUD_PressWarnMin.Value * 1000
                        g_PgmData2.DataIdxInf.lngWarnDevMax(enmPGDATA_WARNIDX.PRESS) = 4000
                        g_PgmData2.DataIdxInf.lngWarnDevMin(enmPGDATA_WARNIDX.PRESS) = 4000
                    End If

                    '変更前の最大最小値を保持
                    g_sngPressMax = Convert.ToSingle(NUD_PressMax.Value)
                    g_sngPressMin = Convert.ToSingle(NUD_PressMin.Value)
                End If

                '壁面温度設定温度
                Grb_WallTemp.Visible = True
                ' The group is always visible for Custom but can be edited only while wall
                ' temperature is monitored.
                Grb_WallTemp.Enabled = chk_WallTemp.Checked           '壁面温度
                If chk_WallTemp.Checked = False Then
                    NUD_WallTempMax.Text = ""           ' 設定上限壁面温度
                    NUD_WallTempMin.Text = ""           ' 設定下限壁面温度
                    NUD_WallTempWarnMax.Text = ""               ' 警報上限壁面温度
                    NUD_WallTempWarnMin.Text = ""               ' 警報下限壁面温度
                Else
                    If blnUpdateData = -1 Then
                        ' Fixed alarm and deviation values are written into g_PgmData2 on a
                        ' default call, replacing whatever was there for WALLTEMP.
                        g_PgmData2.DataIdxInf.lngWarnMax(enmPGDATA_WARNIDX.WALLTEMP) = 190000              ' 警報上限壁面温度
                        g_PgmData2.DataIdxInf.lngWarnMin(enmPGDATA_WARNIDX.WALLTEMP) = -50000              ' 警報下限壁面温度
                        g_PgmData2.DataIdxInf.lngWarnDevMax(enmPGDATA_WARNIDX.WALLTEMP) = 10000
                        g_PgmData2.DataIdxInf.lngWarnDevMin(enmPGDATA_WARNIDX.WALLTEMP) = 10000
                    End If

                    ' The wall-temperature fields are filled from lngInit on every call, whatever
                    ' blnUpdateData is. This differs from the humidity and pressure fields.
                    NUD_WallTempMax.Text = lngInit.lngWallTempMax           ' 設定上限壁面温度
                    NUD_WallTempMin.Text = lngInit.lngWallTempMin           ' 設定下限壁面温度
                    NUD_WallTempWarnMax.Text = lngInit.lngWarnWallTempMax               ' 警報上限壁面温度
                    NUD_WallTempWarnMin.Text = lngInit.lngWarnWallTempMin               ' 警報下限壁面温度

                    '変更前の最大最小値を保持
                    g_lngWallTempMax = Convert.ToInt64(NUD_WallTempMax.Value)
                    g_lngWallTempMin = Convert.ToInt64(NUD_WallTempMin.Value)
                End If

            End If

            ' Thermo-Tronの場合・Profileld時のみ
            '設定温度条件の設定（最大・最小）
            If lngChamberType = enmPGDATA_TYPE.Oven And lngPrgDataType = enmPGDATA_PRGDATATYPE.SetProfile Then
                ' The Oven layout branch above is empty, so in Profile mode this block is the only
                ' Oven-specific step. It repeats the temperature fill with the same lngInit
                ' values.
                Grb_Temp.Enabled = True                                 '設定温度条件
                NUD_TempMax.Text = lngInit.lngTempMax                  ' 設定上限値
                NUD_TempMin.Text = lngInit.lngTempMin                  ' 設定下限値
                NUD_TempWarnMax.Text = lngInit.sngWarnTempMax   ' 警報上限値
                NUD_TempWarnMin.Text = lngInit.sngWarnTempMin   ' 警報下限値
                '変更前の最大最小値を保持
                g_sngTempMax = Convert.ToSingle(NUD_TempMax.Value)
                g_sngTempMin = Convert.ToSingle(NUD_TempMin.Value)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs whenever optProfile changes in either direction, so choosing the other data-type radio
    ''' button also triggers it.
    ''' </summary>
    Private Sub optProfile_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optProfile.CheckedChanged
        Dim lngPrgDataType As Long


        'ラジオボタンから数値を求める
        lngPrgDataType = IIf(optProfile.Checked, enmPGDATA_PRGDATATYPE.SetProfile, enmPGDATA_PRGDATATYPE.SetAll)
        'データ種別ごとの設定項目の有効化
        If txt_Chamber.Text = rm.getString("CHAMBER_A") Then            'OVEN 9700

            ChangePrgDataType(lngPrgDataType, enmPGDATA_TYPE.ThermoHygro)

        ElseIf txt_Chamber.Text = rm.getString("CHAMBER_B") Then 'Thermostream_B形対応 20100527
            ChangePrgDataType(lngPrgDataType, enmPGDATA_TYPE.Custom)

        ElseIf txt_Chamber.Text = rm.getString("CHAMBER_C") Then

            ChangePrgDataType(lngPrgDataType, enmPGDATA_TYPE.Tri)

        ElseIf txt_Chamber.Text = rm.getString("CHAMBER_D") Then

            ChangePrgDataType(lngPrgDataType, enmPGDATA_TYPE.Mta)

        Else            'TermoTron 9500 (Core)

            ChangePrgDataType(lngPrgDataType, enmPGDATA_TYPE.Oven)

        End If
        ' changeType is set after every call, including when ChangePrgDataTypeCancel made
        ' ChangePrgDataType do nothing.
        changeType = True

    End Sub


    'REFチェックボックスの操作20100629
    Private Sub chk_Ref_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_Ref.CheckedChanged
        ' Unchecked disables the REF selector and sets SelectedIndex to -1, which leaves nothing
        ' selected.
        If chk_Ref.Checked = False Then

            Lab_Ref.Enabled = False
            cmb_Ref.Enabled = False
            cmb_Ref.SelectedIndex = -1

        Else


            Lab_Ref.Enabled = True
            cmb_Ref.Enabled = True

            ' lngRefCnt is used directly as a list index. It must be -1 or a valid index into
            ' cmb_Ref's items, or the ComboBox throws ArgumentOutOfRangeException.
            cmb_Ref.SelectedIndex = g_PrgInit.PrgInit.lngRefCnt 'REF設定数

        End If

    End Sub

    Private Sub chk_AtReturn_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_AtReturn.CheckedChanged

    End Sub

    Private Sub chk_Press_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_Press.CheckedChanged
        ' Forwards to changeCheckBox with c_Press. This also runs when ChangePrgDataType changes
        ' chk_Press.Checked in code.
        changeCheckBox(c_Press)
    End Sub

    Private Sub chk_WallTemp_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_WallTemp.CheckedChanged
        ' Same forwarding with c_WallTemp, and it is likewise raised by the layout passes that
        ' uncheck chk_WallTemp.
        changeCheckBox(c_WallTemp)
    End Sub

    Private Sub chk_WallTemp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_WallTemp.Click

    End Sub


    Private Sub chk_FuncCheck_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_FuncCheck.CheckedChanged
        ' Checking only enables the detection table. Unchecking also clears FuncCheck and resets
        ' every alarm-detection setting to its default.
        If (chk_FuncCheck.Checked = True) Then
            tbl_WarnDetect.Enabled = True
        Else
            tbl_WarnDetect.Enabled = False
            FuncCheck = False
            setAlarmDetecteionDefault()
        End If


    End Sub

    ''' <summary>
    ''' Writes the default alarm-detection configuration in three steps: the header bitmasks, then
    ''' the matching boolean arrays, then the form-level Warn fields. setAlarmDetecteion runs last,
    ''' after all of them hold the defaults.
    ''' </summary>
    Private Sub setAlarmDetecteionDefault()
        ' Each quantity sets the bit 1 << its enmPGDATA_WARNIDX index. Shifts bind tighter than Or, so
        ' this is a plain union of bits.
        g_PgmData2.HedDBInf.lngWarnMax = 0 Or 1 << enmPGDATA_WARNIDX.TEMP Or 1 << enmPGDATA_WARNIDX.HUMI Or 1 << enmPGDATA_WARNIDX.WALLTEMP Or 1 << enmPGDATA_WARNIDX.PRESS        'Warn最大
        ' The minimum mask covers the same four quantities as the maximum mask.
        g_PgmData2.HedDBInf.lngWarnMin = 0 Or 1 << enmPGDATA_WARNIDX.TEMP Or 1 << enmPGDATA_WARNIDX.HUMI Or 1 << enmPGDATA_WARNIDX.WALLTEMP Or 1 << enmPGDATA_WARNIDX.PRESS        'Warn最小
        ' The deviation-max mask drops HUMI and adds the fixed bit 6; the deviation-min mask holds
        ' only bit 6.
        g_PgmData2.HedDBInf.lngWarnDevMax = 1 << enmPGDATA_WARNIDX.TEMP Or 1 << enmPGDATA_WARNIDX.WALLTEMP Or 1 << enmPGDATA_WARNIDX.PRESS Or 1 << 6    'Warn偏差最大
        g_PgmData2.HedDBInf.lngWarnDevMin = 1 << 6        'Warn偏差最小
        '警報条件について有効無効を設定して下さい-----------------
        '検出機能変更時のは有効データを上限-下限に設定して下さい

        g_PgmData2.HedDBInf.blnWarnMax(enmPGDATA_WARNIDX.TEMP) = True 'any Temp
        g_PgmData2.HedDBInf.blnWarnMax(enmPGDATA_WARNIDX.HUMI) = True 'any Humi
        g_PgmData2.HedDBInf.blnWarnMax(enmPGDATA_WARNIDX.WALLTEMP) = True 'any Wall
        g_PgmData2.HedDBInf.blnWarnMax(enmPGDATA_WARNIDX.PRESS) = True 'any Press

        g_PgmData2.HedDBInf.blnWarnMin(enmPGDATA_WARNIDX.TEMP) = True 'any Temp
        g_PgmData2.HedDBInf.blnWarnMin(enmPGDATA_WARNIDX.HUMI) = True 'any Humi
        g_PgmData2.HedDBInf.blnWarnMin(enmPGDATA_WARNIDX.WALLTEMP) = True 'any Wall
        g_PgmData2.HedDBInf.blnWarnMin(enmPGDATA_WARNIDX.PRESS) = True 'any Press


        g_PgmData2.HedDBInf.blnWarnDevMax(enmPGDATA_WARNIDX.TEMP) = True 'any Temp
        g_PgmData2.HedDBInf.blnWarnDevMax(enmPGDATA_WARNIDX.HUMI) = False 'any Humi
        g_PgmData2.HedDBInf.blnWarnDevMax(enmPGDATA_WARNIDX.WALLTEMP) = True 'any Wall
        g_PgmData2.HedDBInf.blnWarnDevMax(enmPGDATA_WARNIDX.PRESS) = True 'any Press

        ' Among the deviation-min flags, only PRESS is enabled.
        g_PgmData2.HedDBInf.blnWarnDevMin(enmPGDATA_WARNIDX.TEMP) = False 'any Temp
        g_PgmData2.HedDBInf.blnWarnDevMin(enmPGDATA_WARNIDX.HUMI) = False 'any Humi
        g_PgmData2.HedDBInf.blnWarnDevMin(enmPGDATA_WARNIDX.WALLTEMP) = False 'any Wall
        g_PgmData2.HedDBInf.blnWarnDevMin(enmPGDATA_WARNIDX.PRESS) = True 'any Press

        ' The per-quantity form fields are copied from the arrays just written, so both stores
        ' hold the same defaults before setAlarmDetecteion is called.
        WarnTempMin = g_PgmData2.HedDBInf.blnWarnMin(enmPGDATA_WARNIDX.TEMP)
        WarnTempMax = g_PgmData2.HedDBInf.blnWarnMax(enmPGDATA_WARNIDX.TEMP)

        WarnDevTempMin = g_PgmData2.HedDBInf.blnWarnDevMin(enmPGDATA_WARNIDX.TEMP)
        WarnDevTempMax = g_PgmData2.HedDBInf.blnWarnDevMax(enmPGDATA_WARNIDX.TEMP)

        WarnHumiMin = g_PgmData2.HedDBInf.blnWarnMin(enmPGDATA_WARNIDX.HUMI)
        WarnHumiMax = g_PgmData2.HedDBInf.blnWarnMax(enmPGDATA_WARNIDX.HUMI)

        WarnDevHumiMin = g_PgmData2.HedDBInf.blnWarnDevMin(enmPGDATA_WARNIDX.HUMI)
        WarnDevHumiMax = g_PgmData2.HedDBInf.blnWarnDevMax(enmPGDATA_WARNIDX.HUMI)

        WarnPressMin = g_PgmData2.HedDBInf.blnWarnMin(enmPGDATA_WARNIDX.PRESS)
        WarnPressMax = g_PgmData2.HedDBInf.blnWarnMax(enmPGDATA_WARNIDX.PRESS)

        WarnDevPressMin = g_PgmData2.HedDBInf.blnWarnDevMin(enmPGDATA_WARNIDX.PRESS)
        WarnDevPressMax = g_PgmData2.HedDBInf.blnWarnDevMax(enmPGDATA_WARNIDX.PRESS)

        WarnWallTempMin = g_PgmData2.HedDBInf.blnWarnMin(enmPGDATA_WARNIDX.WALLTEMP)
        WarnWallTempMax = g_PgmData2.HedDBInf.blnWarnMax(enmPGDATA_WARNIDX.WALLTEMP)

        WarnDevWallTempMin = g_PgmData2.HedDBInf.blnWarnDevMin(enmPGDATA_WARNIDX.WALLTEMP)
        WarnDevWallTempMax = g_PgmData2.HedDBInf.blnWarnDevMax(enmPGDATA_WARNIDX.WALLTEMP)

        ' Called last, once both the g_PgmData2 header and the form fields hold the defaults.
        setAlarmDetecteion()
    End Sub


End Class
