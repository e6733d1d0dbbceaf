' Declares plain data classes that mirror one JSON program record for DataContract-style JSON
' serialization: JsonPxx is the root, holding a JsonPxxHeadder, a JsonPxxIndex, two JsonPxxCtr
' blocks and two arrays of JsonPxxStep. The classes hold no logic and no shared state, and there
' is no call order. Each property's CLR type fixes what the matching JSON value must be, so
' changing a type here changes which inputs will read.
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Json

''' <summary>
''' Root record: slot, name, end_mode, the pre/high/low temperature fields, sensor and both counters
''' appear again inside index, and no code here copies values between the two sets.
''' </summary>
Public Class JsonPxx
    <DataMember()> Public Property headder As JsonPxxHeadder
    <DataMember()> Public Property index As JsonPxxIndex
    <DataMember()> Public Property slot As Integer
    <DataMember()> Public Property name As String
    <DataMember()> Public Property end_mode As String
    <DataMember()> Public Property next_program As String
    <DataMember()> Public Property pre_mode_temp As String
    <DataMember()> Public Property pre_temp As Double
    <DataMember()> Public Property pre_mode_humi As String
    <DataMember()> Public Property pre_humi As Integer
    <DataMember()> Public Property h_temp As Double
    <DataMember()> Public Property l_temp As Double
    <DataMember()> Public Property h_humi As Integer
    <DataMember()> Public Property l_humi As Integer
    <DataMember()> Public Property sensor As String
    ''' <summary>
    ''' ctr_a and ctr_b share the JsonPxxCtr shape that JsonPxxIndex also uses.
    ''' </summary>
    <DataMember()> Public Property ctr_a As JsonPxxCtr
    <DataMember()> Public Property ctr_b As JsonPxxCtr
    ''' <summary>
    ''' steps and v_steps have the same element type, so one step class must cover both arrays.
    ''' </summary>
    <DataMember()> Public Property steps As JsonPxxStep()
    <DataMember()> Public Property v_steps As JsonPxxStep()
End Class

Public Class JsonPxxHeadder
    <DataMember()> Public Property device As String
    <DataMember()> Public Property app As String
    <DataMember()> Public Property type As String
    <DataMember()> Public Property style As String
    <DataMember()> Public Property version As String
End Class

''' <summary>
''' Mirrors many root fields and adds the pressure fields h_pres, l_pres, pre_mode_pres and
''' pre_pres, which the root class lacks.
''' </summary>
Public Class JsonPxxIndex
    <DataMember()> Public Property slot As Integer
    <DataMember()> Public Property name As String
    <DataMember()> Public Property end_mode As String
    <DataMember()> Public Property next_program As String
    <DataMember()> Public Property pre_mode_temp As String
    <DataMember()> Public Property pre_temp As Double
    <DataMember()> Public Property h_temp As Double
    <DataMember()> Public Property l_temp As Double
    <DataMember()> Public Property sensor As String
    <DataMember()> Public Property ctr_a As JsonPxxCtr
    <DataMember()> Public Property ctr_b As JsonPxxCtr
    <DataMember()> Public Property h_pres As Integer
    <DataMember()> Public Property l_pres As Integer
    <DataMember()> Public Property pre_mode_pres As String
    <DataMember()> Public Property pre_pres As Integer
End Class

Public Class JsonPxxCtr
    <DataMember()> Public Property start As Integer
    ''' <summary>
    ''' The attribute's Name is end, a Visual Basic keyword, which is why the property carries a
    ''' trailing underscore.
    ''' </summary>
    <DataMember(Name:="end")> Public Property end_ As Integer
    <DataMember()> Public Property cycle As Integer
End Class

Public Class JsonPxxStep
    ''' <summary>
    ''' Step is a Visual Basic keyword too, hence step_ with the key given as step.
    ''' </summary>
    <DataMember(Name:="step")> Public Property step_ As Integer
    <DataMember()> Public Property temp_ctl As Boolean
    ''' <summary>
    ''' temp_ramp is a String while humi_ramp and pres_ramp are Boolean, so JSON input must give a
    ''' string here and true/false for the other two.
    ''' </summary>
    <DataMember()> Public Property temp_ramp As String
    <DataMember()> Public Property temp As Double
    <DataMember()> Public Property humi_ctl As Boolean
    <DataMember()> Public Property humi_ramp As Boolean
    <DataMember()> Public Property humi As Integer
    ''' <summary>
    ''' pres_ctl is a String, unlike the Boolean temp_ctl and humi_ctl, so the input must hold a
    ''' string for it.
    ''' </summary>
    <DataMember()> Public Property pres_ctl As String
    <DataMember()> Public Property pres As Integer
    <DataMember()> Public Property pres_ramp As Boolean
    <DataMember()> Public Property hours As Integer
    <DataMember()> Public Property minutes As Integer
    ''' <summary>
    ''' The property is secs, while the attribute names its key seconds.
    ''' </summary>
    <DataMember(Name:="seconds")> Public Property secs As Integer
    <DataMember()> Public Property prod_ctl As Boolean
    <DataMember()> Public Property prod_pos As Double
    <DataMember()> Public Property prod_neg As Double
    <DataMember()> Public Property soak_ctl As Boolean
    <DataMember()> Public Property pause As Boolean
    <DataMember()> Public Property refrig As String
    <DataMember()> Public Property damper As String
    <DataMember()> Public Property wind As String
    ''' <summary>
    ''' time_sigs and the X1–X3 arrays are array-typed, so each key must hold a JSON array whose
    ''' elements match the type: Integer for time_sigs, X2 and X3, Double for X1.
    ''' </summary>
    <DataMember()> Public Property time_sigs As Integer()
	<DataMember> Public Property X1 As Double()
	<DataMember> Public Property X2 As Integer()
	<DataMember> Public Property X3 As Integer()
    <DataMember()> Public Property ventilation As Boolean
    <DataMember()> Public Property inert_count As Integer
    <DataMember()> Public Property inert_pres_h As Integer
	<DataMember()> Public Property inert_pres_l As Integer
End Class
