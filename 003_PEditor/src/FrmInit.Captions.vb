' Fills in the visible captions of the initialization dialog from the shared resource manager rm,
' so the dialog shows text in whatever language the resources supply. The single routine
' DispTextSet also attaches shared Leave, ValueChanged and Enter handlers to the numeric range
' inputs, seeds two combo boxes, and builds sixteen numbered check boxes inside GrB_TS at run
' time. Any old check box still in that group is removed and disposed before its replacement is
' created.
Option Strict Off
Imports VB = Microsoft.VisualBasic
Imports P_Editor.Module1
Partial Public Class FrmInit
    Inherits System.Windows.Forms.Form


#Region "---   initialization   ---"


#Region "ラベルのテキストにResourceManagerからテキストをセットする"
    ''' <summary>
    ''' Sets every caption by resource key; several controls share a key, so editing the LOWER,
    ''' UPPER, RANGE or RANGE_WARN resource changes many labels at once.
    ''' </summary>
    Private Sub DispTextSet()

        'ラベルにテキストをセットする
        Me.Text = rm.GetString("SET_TI")
        ' Temperature, humidity, pressure and wall temperature each follow the same pattern: a
        ' set-range group and a warning-range group, each with lower and upper labels.
        grb_SetTemp.Text = rm.GetString("RANGE")
        lblSetTempMin.Text = rm.GetString("LOWER")
        lblSetTempMax.Text = rm.GetString("UPPER")
        chk_Humi.Text = rm.GetString("HUMI")
        chk_Ref.Text = rm.GetString("REF")
        Lab_Ref.Text = rm.GetString("REFCNT")
        GrB_TS.Text = rm.GetString("TS")
        chk_TS_Not.Text = rm.GetString("NAS")
        cmd_Ok.Text = rm.GetString("OK_F")
        cmd_Cancel.Text = rm.GetString("CANCEL")
        grb_State.Text = rm.GetString("DEFSET")
        chk_Sample.Text = rm.GetString("SAMPLE")
        chk_Wind.Text = rm.GetString("WIND")
        chk_Press.Text = rm.GetString("PRESS")
        chk_WallTemp.Text = rm.GetString("EXPLANATORY_WALLTEMP")
        chk_AtReturn.Text = rm.GetString("AT_RETURN")
        chk_ProdTempMon.Text = rm.GetString("MONITOR_PRODUCT_TEMP")
        chk_HumiPressCtrl.Text = rm.GetString("HUMIPRESS_CTRL")
        Grb_Temp.Text = rm.GetString("TEMP")
        grb_WarnTemp.Text = rm.GetString("RANGE_WARN")
        lblWarnTempMin.Text = rm.GetString("LOWER")
        lblWarnTempMax.Text = rm.GetString("UPPER")
        Grb_Humi.Text = rm.GetString("HUMI")
        grb_SetHumi.Text = rm.GetString("RANGE")
        lblSetHumiMin.Text = rm.GetString("LOWER")
        lblSetHumiMax.Text = rm.GetString("UPPER")
        grb_WarnHumi.Text = rm.GetString("RANGE_WARN")
        lblWarnHumiMin.Text = rm.GetString("LOWER")
        lblWarnHumiMax.Text = rm.GetString("UPPER")
        Grb_ChamberType.Text = rm.GetString("C_CHAMBER_TYPE")
        ' The chamber text box gets a literal hyphen rather than a resource string, so it is not
        ' localized here.
        txt_Chamber.Text = "-"
        grb_PrgDataKind.Text = rm.GetString("PRG_DATA_TYPE")
        optAll.Text = rm.GetString("SET_ALL")
        optProfile.Text = rm.GetString("SET_PROFILE")
        chk_Heater.Text = rm.GetString("HEATER")
        chk_Dehu.Text = rm.GetString("DEHU")
        chk_SubHu.Text = rm.GetString("SUBHU")
        chk_AutoDrain.Text = rm.GetString("AUTODRAIN")
        chk_ChangeRate.Text = rm.GetString("CHANGE_RATE_FUNCTION")
        Grb_Press.Text = rm.GetString("PRESS")
        grb_SetPress.Text = rm.GetString("RANGE")
        lblSetPressMin.Text = rm.GetString("LOWER")
        lblSetPressMax.Text = rm.GetString("UPPER")
        grb_WarnPress.Text = rm.GetString("RANGE_WARN")
        lblWarnPressMin.Text = rm.GetString("LOWER")
        lblWarnPressMax.Text = rm.GetString("UPPER")
        Grb_WallTemp.Text = rm.GetString("WALLTEMP")
        grb_SetWallTemp.Text = rm.GetString("RANGE")
        lblSetWallTempMin.Text = rm.GetString("LOWER")
        lblSetWallTempMax.Text = rm.GetString("UPPER")
        grb_WarnWallTemp.Text = rm.GetString("RANGE_WARN")
        lblWarnWallTempMin.Text = rm.GetString("LOWER")
        lblWarnWallTempMax.Text = rm.GetString("UPPER")
        Grb_WarnDetect.Text = rm.GetString("WARNDETECT")
        chk_FuncCheck.Text = rm.GetString("T_FUNCCHECK")

        ' These labels caption the warning-detection area, which shows absolute (WARNABS) limits
        ' and deviation (WARNDEV) limits, each with its own lower and upper captions.
        lblWarnTemp.Text = rm.GetString("TEMP")
        lblWarnHumi.Text = rm.GetString("HUMI")
        lblWarnPress.Text = rm.GetString("PRESS")
        lblWarnWallTemp.Text = rm.GetString("WALLTEMP")
        lblWarnMin.Text = rm.GetString("LOWER")
        lblWarnMax.Text = rm.GetString("UPPER")
        lblWarnDevMin.Text = rm.GetString("LOWER")
        lblWarnDevMax.Text = rm.GetString("UPPER")
        lblWarnAbs.Text = rm.GetString("WARNABS")
        lblWarnDev.Text = rm.GetString("WARNDEV")

        ' Only the set-range Max/Min inputs get ValueChanged and Enter handlers, while the
        ' WarnMax/WarnMin inputs get only Leave; the same three methods serve all four quantities.
        AddHandler NUD_TempMax.Leave, AddressOf NumericUpDown_Leave
        AddHandler NUD_TempMax.ValueChanged, AddressOf NumericUpDown_ValueChanged
        AddHandler NUD_TempMax.Enter, AddressOf NumericUpDown_Enter
        AddHandler NUD_TempMin.Leave, AddressOf NumericUpDown_Leave
        AddHandler NUD_TempMin.ValueChanged, AddressOf NumericUpDown_ValueChanged
        AddHandler NUD_TempMin.Enter, AddressOf NumericUpDown_Enter
        AddHandler NUD_TempWarnMax.Leave, AddressOf NumericUpDown_Leave
        AddHandler NUD_TempWarnMin.Leave, AddressOf NumericUpDown_Leave
        AddHandler NUD_HumiMax.Leave, AddressOf NumericUpDown_Leave
        AddHandler NUD_HumiMax.ValueChanged, AddressOf NumericUpDown_ValueChanged
        AddHandler NUD_HumiMax.Enter, AddressOf NumericUpDown_Enter
        AddHandler NUD_HumiMin.Leave, AddressOf NumericUpDown_Leave
        AddHandler NUD_HumiMin.ValueChanged, AddressOf NumericUpDown_ValueChanged
        AddHandler NUD_HumiMin.Enter, AddressOf NumericUpDown_Enter
        AddHandler NUD_HumiWarnMax.Leave, AddressOf NumericUpDown_Leave
        AddHandler NUD_HumiWarnMin.Leave, AddressOf NumericUpDown_Leave
        AddHandler NUD_PressMax.Leave, AddressOf NumericUpDown_Leave
        AddHandler NUD_PressMax.ValueChanged, AddressOf NumericUpDown_ValueChanged
        AddHandler NUD_PressMax.Enter, AddressOf NumericUpDown_Enter
        AddHandler NUD_PressMin.Leave, AddressOf NumericUpDown_Leave
        AddHandler NUD_PressMin.ValueChanged, AddressOf NumericUpDown_ValueChanged
        AddHandler NUD_PressMin.Enter, AddressOf NumericUpDown_Enter
        AddHandler NUD_PressWarnMax.Leave, AddressOf NumericUpDown_Leave
        AddHandler NUD_PressWarnMin.Leave, AddressOf NumericUpDown_Leave
        AddHandler NUD_WallTempMax.Leave, AddressOf NumericUpDown_Leave
        AddHandler NUD_WallTempMax.ValueChanged, AddressOf NumericUpDown_ValueChanged
        AddHandler NUD_WallTempMax.Enter, AddressOf NumericUpDown_Enter
        AddHandler NUD_WallTempMin.Leave, AddressOf NumericUpDown_Leave
        AddHandler NUD_WallTempMin.ValueChanged, AddressOf NumericUpDown_ValueChanged
        AddHandler NUD_WallTempMin.Enter, AddressOf NumericUpDown_Enter
        AddHandler NUD_WallTempWarnMax.Leave, AddressOf NumericUpDown_Leave
        AddHandler NUD_WallTempWarnMin.Leave, AddressOf NumericUpDown_Leave

        ' e is an Integer counter shared by both loops below, not an event argument.
        Dim e As Integer
        ' Adds the texts "0" to "4", so each item's text equals its index, and index 4 makes "4"
        ' the default.
        For e = 0 To 4
            cmb_Ref.Items.Add(e.ToString())
        Next
        cmb_Ref.SelectedIndex = 4

        ' Index 0 is an empty entry, and indices 1 to 3 hold the CHANGE_CHAMBER_B, _C and _D
        ' captions in that order.
        cmd_ChangeType.Items.Add("")
        cmd_ChangeType.Items.Add(rm.GetString("CHANGE_CHAMBER_B"))
        cmd_ChangeType.Items.Add(rm.GetString("CHANGE_CHAMBER_C"))
        cmd_ChangeType.Items.Add(rm.GetString("CHANGE_CHAMBER_D"))

        ' Chk_TS is used at indices 1 to 16 only; index 0 is not touched here.
        For e = 1 To 16
            If GrB_TS.Controls.Contains(Chk_TS(e)) Then
                GrB_TS.Controls.Remove(Chk_TS(e))
                Chk_TS(e).Dispose()
            End If
            Chk_TS(e) = New System.Windows.Forms.CheckBox()
            ' The box is first added to the form, then moved into GrB_TS when Parent is set below,
            ' so its Top and Left end up relative to the group box.
            Me.Controls.Add(Chk_TS(e))
            With Chk_TS(e)
                ' Odd numbers fall on the first row and even numbers on the second, 18 pixels
                ' lower, with one 42-pixel column per pair. For example, e=1 gives Left 75 at
                ' chk_TS_Not's Top, e=2 gives Left 75 and 18 lower, and e=16 gives (15 Mod 2)=1
                ' for the lower row and (15\2)=7, so Left=75+294=369.
                .Top = chk_TS_Not.Top + ((e - 1) Mod 2) * 18
                .Left = 75 + ((e - 1) \ 2) * 42
                .Height = 15
                .Width = 40
                ' TabIndex, Text and Tag all carry the box number, which gives code reading Tag
                ' the index without having to parse Text.
                .TabIndex = e
                .Text = CStr(e)
                .Tag = e
                .BringToFront()
                .Checked = False
                .Parent = GrB_TS
                ' All sixteen boxes share one CheckedChanged handler.
                AddHandler .CheckedChanged, AddressOf Chk_TS_CheckedChanged
            End With
        Next
    End Sub
#End Region

#End Region


End Class
