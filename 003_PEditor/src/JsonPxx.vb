' Defines plain data holders for one program record in JSON form: a JsonPxx carries a header, an
' index summary, its own copy of the program settings, two control blocks and two arrays of steps.
' Each property passes straight through to a private backing field with no checks, so whatever a
' caller or deserializer assigns is kept exactly as given. Reference-type members start as Nothing
' and numeric ones as zero until set. The DataMemberAttribute marks come from
' System.Runtime.Serialization, and some of them give members names that clash with Visual Basic
' keywords.
Imports System.Runtime.Serialization

''' <summary>
''' Many scalar members here repeat ones in JsonPxxIndex, but the two objects are separate. Setting
''' slot or name here does not change index.slot or index.name, so code that writes one must also
''' write the other if both are expected to agree.
''' </summary>
Public Class JsonPxx
    ''' <summary>
    ''' The setter stores the reference it is given. Changing that JsonPxxHeadder object after
    ''' assigning it also changes what this record returns.
    ''' </summary>
    <DataMemberAttribute()> Public Property headder() As JsonPxxHeadder
        Set(Value As JsonPxxHeadder)
            _headder = Value
        End Set
        Get
            Return _headder
        End Get
    End Property
    Dim _headder As JsonPxxHeadder
    <DataMemberAttribute()> Public Property index() As JsonPxxIndex
        Set(Value As JsonPxxIndex)
            _index = Value
        End Set
        Get
            Return _index
        End Get
    End Property
    Dim _index As JsonPxxIndex

    ''' <summary>
    ''' Slot number as a plain Int32 with no range enforced, so zero or negative values pass through
    ''' unchanged.
    ''' </summary>
    <DataMemberAttribute()> Public Property slot() As Int32
        Set(Value As Int32)
            _slot = Value
        End Set
        Get
            Return _slot
        End Get
    End Property
    Dim _slot As Int32
    <DataMemberAttribute()> Public Property name() As String
        Set(Value As String)
            _name = Value
        End Set
        Get
            Return _name
        End Get
    End Property
    Dim _name As String
    ''' <summary>
    ''' Mode fields are free strings rather than enumerations, so any spelling, an empty string or
    ''' Nothing is accepted. The code that reads the record has to interpret them.
    ''' </summary>
    <DataMemberAttribute()> Public Property end_mode() As String '结束条件
        Set(Value As String)
            _end_mode = Value
        End Set
        Get
            Return _end_mode
        End Get
    End Property
    Dim _end_mode As String '结束条件
    <DataMemberAttribute()> Public Property next_program() As String 'Next程序
        Set(Value As String)
            _next_program = Value
        End Set
        Get
            Return _next_program
        End Get
    End Property
    Dim _next_program As String 'Next程序
    ''' <summary>
    ''' The mode string and its value are separate members, so pre_temp can hold a number while
    ''' pre_mode_temp is Nothing, and the reverse.
    ''' </summary>
    <DataMemberAttribute()> Public Property pre_mode_temp() As String '预设温度模式
        Set(Value As String)
            _pre_mode_temp = Value
        End Set
        Get
            Return _pre_mode_temp
        End Get
    End Property
    Dim _pre_mode_temp As String '预设温度模式
    ''' <summary>
    ''' Temperatures are Double, so a setting like 25.5 keeps its fraction, whereas the humidity
    ''' members below are Int32 and hold whole numbers only.
    ''' </summary>
    <DataMemberAttribute()> Public Property pre_temp() As Double '预设温度
        Set(Value As Double)
            _pre_temp = Value
        End Set
        Get
            Return _pre_temp
        End Get
    End Property
    Dim _pre_temp As Double '预设温度
    <DataMemberAttribute()> Public Property pre_mode_humi() As String '预设湿度模式
        Set(Value As String)
            _pre_mode_humi = Value
        End Set
        Get
            Return _pre_mode_humi
        End Get
    End Property
    Dim _pre_mode_humi As String '预设湿度模式

    <DataMemberAttribute()> Public Property pre_humi() As Int32 '预设湿度
        Set(Value As Int32)
            _pre_humi = Value
        End Set
        Get
            Return _pre_humi
        End Get
    End Property
    Dim _pre_humi As Int32 '预设湿度

    ''' <summary>
    ''' Upper and lower limits are independent fields. Nothing requires h_temp to be at least
    ''' l_temp, so an inverted pair such as h_temp 10 and l_temp 40 is stored as given.
    ''' </summary>
    <DataMemberAttribute()> Public Property h_temp() As Double '温度上限
        Set(Value As Double)
            _h_temp = Value
        End Set
        Get
            Return _h_temp
        End Get
    End Property
    Dim _h_temp As Double '温度上限

    <DataMemberAttribute()> Public Property l_temp() As Double '温度下限
        Set(Value As Double)
            _l_temp = Value
        End Set
        Get
            Return _l_temp
        End Get
    End Property
    Dim _l_temp As Double '温度下限

    <DataMemberAttribute()> Public Property h_humi() As Int32 '湿度上限
        Set(Value As Int32)
            _h_humi = Value
        End Set
        Get
            Return _h_humi
        End Get
    End Property
    Dim _h_humi As Int32 '湿度上限

    <DataMemberAttribute()> Public Property l_humi() As Int32 '湿度下限
        Set(Value As Int32)
            _l_humi = Value
        End Set
        Get
            Return _l_humi
        End Get
    End Property
    Dim _l_humi As Int32 '湿度下限


    <DataMemberAttribute()> Public Property sensor() As String '传感器设定
        Set(Value As String)
            _sensor = Value
        End Set
        Get
            Return _sensor
        End Get
    End Property
    Dim _sensor As String '传感器设定
    ''' <summary>
    ''' ctr_a and ctr_b share the JsonPxxCtr type but are distinct members, and either stays Nothing
    ''' if never assigned.
    ''' </summary>
    <DataMemberAttribute()> Public Property ctr_a() As JsonPxxCtr
        Set(Value As JsonPxxCtr)
            _ctr_a = Value
        End Set
        Get
            Return _ctr_a
        End Get
    End Property
    Dim _ctr_a As JsonPxxCtr
    <DataMemberAttribute()> Public Property ctr_b() As JsonPxxCtr
        Set(Value As JsonPxxCtr)
            _ctr_b = Value
        End Set
        Get
            Return _ctr_b
        End Get
    End Property
    Dim _ctr_b As JsonPxxCtr
    ''' <summary>
    ''' Step arrays are stored by reference, so replacing an element inside the returned array
    ''' alters the record directly. An empty array and Nothing are different states, and nothing
    ''' here converts one into the other.
    ''' </summary>
    <DataMemberAttribute()> Public Property steps() As JsonPxxStep()
        Set(Value As JsonPxxStep())
            _steps = Value
        End Set
        Get
            Return _steps
        End Get
    End Property
    Dim _steps() As JsonPxxStep
    ''' <summary>
    ''' v_steps uses the same step type as steps but is a separate array with its own length.
    ''' </summary>
    <DataMemberAttribute()> Public Property v_steps() As JsonPxxStep()
        Set(Value As JsonPxxStep())
            _v_steps = Value
        End Set
        Get
            Return _v_steps
        End Get
    End Property
    Dim _v_steps() As JsonPxxStep
End Class
''' <summary>
''' Header for the record. All five members are strings that stay Nothing until assigned.
''' </summary>
Public Class JsonPxxHeadder
    <DataMemberAttribute()> Public Property device() As String
        Set(Value As String)
            _device = Value
        End Set
        Get
            Return _device
        End Get
    End Property
    Dim _device As String
    <DataMemberAttribute()> Public Property app() As String
        Set(Value As String)
            _app = Value
        End Set
        Get
            Return _app
        End Get
    End Property
    Dim _app As String
    <DataMemberAttribute()> Public Property type() As String
        Set(Value As String)
            _type = Value
        End Set
        Get
            Return _type
        End Get
    End Property
    Dim _type As String
    <DataMemberAttribute()> Public Property style() As String
        Set(Value As String)
            _style = Value
        End Set
        Get
            Return _style
        End Get
    End Property
    Dim _style As String
    ''' <summary>
    ''' version is kept as text, so comparing two versions here is a string comparison unless the
    ''' reader parses it.
    ''' </summary>
    <DataMemberAttribute()> Public Property version() As String
        Set(Value As String)
            _version = Value
        End Set
        Get
            Return _version
        End Get
    End Property
    Dim _version As String
End Class
''' <summary>
''' Summary with the same core fields as JsonPxx plus pressure settings, but without the humidity
''' presets, humidity limits or step arrays.
''' </summary>
Public Class JsonPxxIndex
    <DataMemberAttribute()> Public Property slot() As Int32
        Set(Value As Int32)
            _slot = Value
        End Set
        Get
            Return _slot
        End Get
    End Property
    Dim _slot As Int32
    <DataMemberAttribute()> Public Property name() As String
        Set(Value As String)
            _name = Value
        End Set
        Get
            Return _name
        End Get
    End Property
    Dim _name As String
    <DataMemberAttribute()> Public Property end_mode() As String '结束条件
        Set(Value As String)
            _end_mode = Value
        End Set
        Get
            Return _end_mode
        End Get
    End Property
    Dim _end_mode As String '结束条件
    <DataMemberAttribute()> Public Property next_program() As String 'Next程序
        Set(Value As String)
            _next_program = Value
        End Set
        Get
            Return _next_program
        End Get
    End Property
    Dim _next_program As String 'Next程序
    <DataMemberAttribute()> Public Property pre_mode_temp() As String '预设温度模式
        Set(Value As String)
            _pre_mode_temp = Value
        End Set
        Get
            Return _pre_mode_temp
        End Get
    End Property
    Dim _pre_mode_temp As String '预设温度模式
    <DataMemberAttribute()> Public Property pre_temp() As Double '预设温度
        Set(Value As Double)
            _pre_temp = Value
        End Set
        Get
            Return _pre_temp
        End Get
    End Property
    Dim _pre_temp As Double '预设温度
    <DataMemberAttribute()> Public Property h_temp() As Double '温度上限
        Set(Value As Double)
            _h_temp = Value
        End Set
        Get
            Return _h_temp
        End Get
    End Property
    Dim _h_temp As Double '温度上限

    <DataMemberAttribute()> Public Property l_temp() As Double '温度下限
        Set(Value As Double)
            _l_temp = Value
        End Set
        Get
            Return _l_temp
        End Get
    End Property
    Dim _l_temp As Double '温度下限

    <DataMemberAttribute()> Public Property sensor() As String '传感器设定
        Set(Value As String)
            _sensor = Value
        End Set
        Get
            Return _sensor
        End Get
    End Property
    Dim _sensor As String '传感器设定
    <DataMemberAttribute()> Public Property ctr_a() As JsonPxxCtr
        Set(Value As JsonPxxCtr)
            _ctr_a = Value
        End Set
        Get
            Return _ctr_a
        End Get
    End Property
    Dim _ctr_a As JsonPxxCtr
    <DataMemberAttribute()> Public Property ctr_b() As JsonPxxCtr
        Set(Value As JsonPxxCtr)
            _ctr_b = Value
        End Set
        Get
            Return _ctr_b
        End Get
    End Property
    Dim _ctr_b As JsonPxxCtr
    ''' <summary>
    ''' Pressure limits and the pressure preset are Int32, like humidity. As with temperature, the
    ''' high and low bounds are not checked against each other.
    ''' </summary>
    <DataMemberAttribute()> Public Property h_pres() As Int32 '压力上限
        Set(Value As Int32)
            _h_pres = Value
        End Set
        Get
            Return _h_pres
        End Get
    End Property
    Dim _h_pres As Int32
    <DataMemberAttribute()> Public Property l_pres() As Int32 '压力下限
        Set(Value As Int32)
            _l_pres = Value
        End Set
        Get
            Return _l_pres
        End Get
    End Property
    Dim _l_pres As Int32
    <DataMemberAttribute()> Public Property pre_mode_pres() As String '预设压力模式
        Set(Value As String)
            _pre_mode_pres = Value
        End Set
        Get
            Return _pre_mode_pres
        End Get
    End Property
    Dim _pre_mode_pres As String '预设压力模式
    <DataMemberAttribute()> Public Property pre_pres() As Int32 '预设压力
        Set(Value As Int32)
            _pre_pres = Value
        End Set
        Get
            Return _pre_pres
        End Get
    End Property
    Dim _pre_pres As Int32 '预设压力
End Class
''' <summary>
''' Control block of three integers stored independently. start may exceed end, and cycle may be
''' zero or negative, without any error here.
''' </summary>
Public Class JsonPxxCtr

    <DataMemberAttribute()> Public Property start() As Int32
        Set(Value As Int32)
            _start = Value
        End Set
        Get
            Return _start
        End Get
    End Property
    Dim _start As Int32
    ''' <summary>
    ''' The property is named end_ because End is a Visual Basic keyword, and the Name argument
    ''' gives the data member the name end.
    ''' </summary>
    <DataMemberAttribute(Name:="end")> Public Property end_() As Int32
        Set(Value As Int32)
            _end_ = Value
        End Set
        Get
            Return _end_
        End Get
    End Property
    Dim _end_ As Int32

    <DataMemberAttribute()> Public Property cycle() As Int32
        Set(Value As Int32)
            _cycle = Value
        End Set
        Get
            Return _cycle
        End Get
    End Property
    Dim _cycle As Int32

End Class
''' <summary>
''' One step of a program: enable flags and setpoints per quantity, a duration, prompt settings,
''' equipment modes and several numeric arrays.
''' </summary>
Public Class JsonPxxStep

    ''' <summary>
    ''' Step is also a Visual Basic keyword, hence the property step_ with the data member name
    ''' step.
    ''' </summary>
    <DataMemberAttribute(Name:="step")> Public Property step_() As Int32
        Set(Value As Int32)
            _step_ = Value
        End Set
        Get
            Return _step_
        End Get
    End Property
    Dim _step_ As Int32
    ''' <summary>
    ''' Temperature and humidity each pair an enable flag with a ramp flag and a setpoint. The
    ''' setpoint is stored even when its flag is False.
    ''' </summary>
    <DataMemberAttribute()> Public Property temp_ctl() As Boolean
        Set(Value As Boolean)
            _temp_ctl = Value
        End Set
        Get
            Return _temp_ctl
        End Get
    End Property
    Dim _temp_ctl As Boolean  '温度控制
    <DataMemberAttribute()> Public Property temp_ramp() As Boolean
        Set(Value As Boolean)
            _temp_ramp = Value
        End Set
        Get
            Return _temp_ramp
        End Get
    End Property
    Dim _temp_ramp As Boolean    '温度Ramp
    <DataMemberAttribute()> Public Property temp() As Double
        Set(Value As Double)
            _temp = Value
        End Set
        Get
            Return _temp
        End Get
    End Property
    Dim _temp As Double '设定温度
    <DataMemberAttribute()> Public Property humi_ctl() As Boolean  '湿度控制
        Set(Value As Boolean)
            _humi_ctl = Value
        End Set
        Get
            Return _humi_ctl
        End Get
    End Property
    Dim _humi_ctl As Boolean '湿度
    <DataMemberAttribute()> Public Property humi_ramp() As Boolean
        Set(Value As Boolean)
            _humi_ramp = Value
        End Set
        Get
            Return _humi_ramp
        End Get
    End Property
    Dim _humi_ramp As Boolean '湿度Ramp
    <DataMemberAttribute()> Public Property humi() As Int32
        Set(Value As Int32)
            _humi = Value
        End Set
        Get
            Return _humi
        End Get
    End Property
    Dim _humi As Int32 '设定湿度
    ''' <summary>
    ''' Unlike temp_ctl and humi_ctl, pres_ctl is a String rather than a Boolean, so code reading it
    ''' must compare text instead of testing a flag.
    ''' </summary>
    <DataMemberAttribute()> Public Property pres_ctl() As String  '压力
        Set(Value As String)
            _pres_ctl = Value
        End Set
        Get
            Return _pres_ctl
        End Get
    End Property
    Dim _pres_ctl As String
    <DataMemberAttribute()> Public Property pres() As Int32
        Set(Value As Int32)
            _pres = Value
        End Set
        Get
            Return _pres
        End Get
    End Property
    Dim _pres As Int32
    <DataMemberAttribute()> Public Property pres_ramp() As Boolean
        Set(Value As Boolean)
            _pres_ramp = Value
        End Set
        Get
            Return _pres_ramp
        End Get
    End Property
    Dim _pres_ramp As Boolean 'pressure ramp
    ''' <summary>
    ''' The duration is split across hours, minutes and secs with no normalisation, so 0 hours and
    ''' 90 minutes stays 90 minutes rather than becoming 1 hour 30. The total it describes in
    ''' seconds is hours*3600 + minutes*60 + secs; for example, 1, 30 and 15 give 5415.
    ''' </summary>
    <DataMemberAttribute()> Public Property hours() As Int32
        Set(Value As Int32)
            _hours = Value
        End Set
        Get
            Return _hours
        End Get
    End Property
    Dim _hours As Int32 '持续时间
    <DataMemberAttribute()> Public Property minutes() As Int32
        Set(Value As Int32)
            _minutes = Value
        End Set
        Get
            Return _minutes
        End Get
    End Property
    Dim _minutes As Int32
    ''' <summary>
    ''' The property is secs, but the data member name is seconds, so the serialized name differs
    ''' from the code name.
    ''' </summary>
    <DataMemberAttribute(Name:="seconds")> Public Property secs() As Int32
        Set(Value As Int32)
            _secs = Value
        End Set
        Get
            Return _secs
        End Get
    End Property
    Dim _secs As Int32
    <DataMemberAttribute()> Public Property prod_ctl() As Boolean
        Set(Value As Boolean)
            _prod_ctl = Value
        End Set
        Get
            Return _prod_ctl
        End Get
    End Property
    Dim _prod_ctl As Boolean  '生产提示
    ''' <summary>
    ''' prod_pos and prod_neg are Doubles like temp, and neither their sign nor their order is
    ''' enforced.
    ''' </summary>
    <DataMemberAttribute()> Public Property prod_pos() As Double  '生产提示上限
        Set(Value As Double)
            _prod_pos = Value
        End Set
        Get
            Return _prod_pos
        End Get
    End Property
    Dim _prod_pos As Double '上
    <DataMemberAttribute()> Public Property prod_neg() As Double  '生产提示下限
        Set(Value As Double)
            _prod_neg = Value
        End Set
        Get
            Return _prod_neg
        End Get
    End Property
    Dim _prod_neg As Double '下
    <DataMemberAttribute()> Public Property soak_ctl() As Boolean   '温度保持生产提示
        Set(Value As Boolean)
            _soak_ctl = Value
        End Set
        Get
            Return _soak_ctl
        End Get
    End Property
    Dim _soak_ctl As Boolean
    <DataMemberAttribute()> Public Property pause() As Boolean
        Set(Value As Boolean)
            _pause = Value
        End Set
        Get
            Return _pause
        End Get
    End Property
    Dim _pause As Boolean
    ''' <summary>
    ''' refrig, damper and wind are free text, under the same no-validation rule as the mode strings
    ''' on JsonPxx.
    ''' </summary>
    <DataMemberAttribute()> Public Property refrig() As String
        Set(Value As String)
            _refrig = Value
        End Set
        Get
            Return _refrig
        End Get
    End Property
    Dim _refrig As String '冷冻机
    <DataMemberAttribute()> Public Property damper() As String
        Set(Value As String)
            _damper = Value
        End Set
        Get
            Return _damper
        End Get
    End Property
    Dim _damper As String
    <DataMemberAttribute()> Public Property wind() As String  '风向
        Set(Value As String)
            _wind = Value
        End Set
        Get
            Return _wind
        End Get
    End Property
    Dim _wind As String
    ''' <summary>
    ''' Array members start as Nothing and have no fixed length here, so a reader indexing them must
    ''' check for Nothing and for bounds first.
    ''' </summary>
    <DataMemberAttribute()> Public Property time_sigs() As Int32() 'TIME Signals
        Set(Value As Int32())
            _time_sigs = Value
        End Set
        Get
            Return _time_sigs
        End Get
    End Property
    Dim _time_sigs() As Int32 'TIME Signals
    ''' <summary>
    ''' X1 holds Doubles while X2 and X3 hold Int32 values. The three arrays are independent, and
    ''' nothing ties their lengths together.
    ''' </summary>
    <DataMemberAttribute()> Public Property X1() As Double()
        Set(Value As Double())
            _X1 = Value
        End Set
        Get
            Return _X1
        End Get
    End Property
    Dim _X1() As Double
    <DataMemberAttribute()> Public Property X2() As Int32()
        Set(Value As Int32())
            _X2 = Value
        End Set
        Get
            Return _X2
        End Get
    End Property
    Dim _X2() As Int32
    <DataMemberAttribute()> Public Property X3() As Int32()
        Set(Value As Int32())
            _X3 = Value
        End Set
        Get
            Return _X3
        End Get
    End Property
    Dim _X3() As Int32
    <DataMemberAttribute()> Public Property ventilation() As Boolean '换气
        Set(Value As Boolean)
            _ventilation = Value
        End Set
        Get
            Return _ventilation
        End Get
    End Property
    Dim _ventilation As Boolean

    ''' <summary>
    ''' The count and the two pressure values below are all Int32. Nothing checks that the count is
    ''' non-negative.
    ''' </summary>
    <DataMemberAttribute()> Public Property inert_count() As Int32 '惰性气体暂停次数
        Set(Value As Int32)
            _inert_count = Value
        End Set
        Get
            Return _inert_count
        End Get
    End Property
    Dim _inert_count As Int32

    <DataMemberAttribute()> Public Property inert_pres_h() As Int32 '惰性气体暂停上限
        Set(Value As Int32)
            _inert_pres_h = Value
        End Set
        Get
            Return _inert_pres_h
        End Get
    End Property
    Dim _inert_pres_h As Int32

    ''' <summary>
    ''' inert_pres_l is not compared with inert_pres_h, so a low value above the high one is stored
    ''' unchanged.
    ''' </summary>
    <DataMemberAttribute()> Public Property inert_pres_l() As Int32 '惰性气体暂停下限
        Set(Value As Int32)
            _inert_pres_l = Value
        End Set
        Get
            Return _inert_pres_l
        End Get
    End Property
    Dim _inert_pres_l As Int32

End Class
