Imports System.Drawing.Printing
Imports System.Runtime.Serialization.Formatters.Binary

Imports PROGRAM
Imports PRLCL
Imports ULIB.Net
Imports P_Common
Imports RS = P_Editor.My.Resources.IDM_EDIT


Partial Public Class FrmEdit
    Inherits System.Windows.Forms.Form

    '-----------------------------------------------------------------------
    ' ヘッダー情報
    '-----------------------------------------------------------------------
    ' ヘッダー行ラベル
    Private Enum enmHeadLab
        ''' <summary>
        ''' Values are implicit from 0, so inserting or reordering a member shifts every later value
        ''' and HeadLab_MAX.
        ''' </summary>
        STEP_N
        POINT
        SLOPES
        INERT
        DET_SEL
        TEMP
        HUMI
        PRESS
        PRESS_CTRL
        VENT
        TIME
        SAMPLE
        DEVMAX
        DEVMIN
        TEMP_SLOPES
        HUMI_SLOPES
        PRESS_SLOPES
        INERTCNT
        INERTMAX
        INERTMIN
        SOAK
        PAUSE
        WIND
        REF
        HEATER_L
        DEHU
        SUBHU
        AUTODRAIN
        TS
        ''' <summary>
        ''' Kept last so its value equals the number of header labels before it, 29 here.
        ''' </summary>
        HeadLab_MAX
    End Enum


    '-----------------------------------------------------------------------
    '   リストデータ構造体
    '-----------------------------------------------------------------------
    ' ユーザー定義タイプ
    Private Enum enmListSetData
        ''' <summary>
        ''' Values do not line up with enmHeadLab: TEMP is 0 here but 5 there, so an index from one
        ''' enum cannot address the other.
        ''' </summary>
        TEMP                    ' 温度
        HUMI                    ' 湿度
        PRESS                   ' 圧力
        PRESS_CTRL              ' 差圧コントロール
        VENT                    ' ベント
        ''' <summary>
        ''' Time takes three members here against one TIME in enmHeadLab, pushing later members
        ''' further apart; SAMPLE is 8 here but 11 in enmHeadLab.
        ''' </summary>
        TIME_H                  ' 時間 (時)
        TIME_M                  ' 時間 (分)
        TIME_S                  ' 時間 (秒)
        SAMPLE                  ' 採取時間
        DEVMAX                  ' 逸脱上限
        DEVMIN                  ' 逸脱下限
        TEMP_SLOPES             ' 温度傾斜
        HUMI_SLOPES             ' 湿度傾斜
        PRESS_SLOPES            ' 圧力傾斜
        INERTCNT                ' 不活性回数
        INERTMAX                ' 不活性時間
        INERTMIN                ' 不活性周波数
        SOAK                    ' Soak時間(マニュアル)
        PAUSE                   ' PAUSE時間(マニュアル)
        WIND
        REF
        HEATER_L
        DEHU
        SUBHU
        AUTODRAIN
        TS
        ''' <summary>
        ''' Kept last so its value equals the member count, 26 here; it shifts whenever a member is
        ''' added above.
        ''' </summary>
        ListSetData_MAX
    End Enum

    Private Enum enmPrintMode
        ''' <summary>
        ''' Numbering starts at 1, so a zero value, such as an unset enum field, matches no print
        ''' mode.
        ''' </summary>
        PRINT_LIST = 1
        PRINT_SIM = 2
        PRINT_GRAPH = 3
    End Enum

End Class
