Option Strict On
Option Explicit On

<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class P_Editor_en
    
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
    Friend Sub New()
        MyBase.New
    End Sub
    
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("P_Editor.P-Editor_en", GetType(P_Editor_en).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property
    
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    Friend Shared ReadOnly Property ADD() As String
        Get
            Return ResourceManager.GetString("ADD", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ADD_MAX() As String
        Get
            Return ResourceManager.GetString("ADD_MAX", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ADD_S() As String
        Get
            Return ResourceManager.GetString("ADD_S", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property AIREXPOSURE() As String
        Get
            Return ResourceManager.GetString("AIREXPOSURE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ALLOFF() As String
        Get
            Return ResourceManager.GetString("ALLOFF", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ARI() As String
        Get
            Return ResourceManager.GetString("ARI", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property AT_RETURN() As String
        Get
            Return ResourceManager.GetString("AT_RETURN", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property AUTO_F() As String
        Get
            Return ResourceManager.GetString("AUTO_F", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property AUTODRAIN() As String
        Get
            Return ResourceManager.GetString("AUTODRAIN", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_1() As String
        Get
            Return ResourceManager.GetString("C_1", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_2() As String
        Get
            Return ResourceManager.GetString("C_2", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_2ZONE() As String
        Get
            Return ResourceManager.GetString("C_2ZONE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_3() As String
        Get
            Return ResourceManager.GetString("C_3", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_3ZONE() As String
        Get
            Return ResourceManager.GetString("C_3ZONE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_4() As String
        Get
            Return ResourceManager.GetString("C_4", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_ALL() As String
        Get
            Return ResourceManager.GetString("C_ALL", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_ALL_ITEMS() As String
        Get
            Return ResourceManager.GetString("C_ALL_ITEMS", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_ALWAYS() As String
        Get
            Return ResourceManager.GetString("C_ALWAYS", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_AMB_DEF_STOP() As String
        Get
            Return ResourceManager.GetString("C_AMB_DEF_STOP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_AMB_EXP() As String
        Get
            Return ResourceManager.GetString("C_AMB_EXP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_AMB_STOP() As String
        Get
            Return ResourceManager.GetString("C_AMB_STOP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_AMB_TEMP() As String
        Get
            Return ResourceManager.GetString("C_AMB_TEMP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_AMB_TEMP_STOP() As String
        Get
            Return ResourceManager.GetString("C_AMB_TEMP_STOP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_AUTOMATIC() As String
        Get
            Return ResourceManager.GetString("C_AUTOMATIC", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_AUX_COOL() As String
        Get
            Return ResourceManager.GetString("C_AUX_COOL", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_BASIC_PROFILES() As String
        Get
            Return ResourceManager.GetString("C_BASIC_PROFILES", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_CHAMBER_TYPE() As String
        Get
            Return ResourceManager.GetString("C_CHAMBER_TYPE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_CONTROL_PRODUCT_TEMP() As String
        Get
            Return ResourceManager.GetString("C_CONTROL_PRODUCT_TEMP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_CYCLE() As String
        Get
            Return ResourceManager.GetString("C_CYCLE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_CYCLE_COUNT() As String
        Get
            Return ResourceManager.GetString("C_CYCLE_COUNT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_DEF_CYCLE_COUNT() As String
        Get
            Return ResourceManager.GetString("C_DEF_CYCLE_COUNT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_DEF_MODE() As String
        Get
            Return ResourceManager.GetString("C_DEF_MODE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_DEFROST() As String
        Get
            Return ResourceManager.GetString("C_DEFROST", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_DEFROST_AND_STOP() As String
        Get
            Return ResourceManager.GetString("C_DEFROST_AND_STOP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_DEFROST_DRY_AND_STOP() As String
        Get
            Return ResourceManager.GetString("C_DEFROST_DRY_AND_STOP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_DETAIL() As String
        Get
            Return ResourceManager.GetString("C_DETAIL", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_DETAILS() As String
        Get
            Return ResourceManager.GetString("C_DETAILS", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_DOWNSTREAM() As String
        Get
            Return ResourceManager.GetString("C_DOWNSTREAM", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_DRY_AND_STOP() As String
        Get
            Return ResourceManager.GetString("C_DRY_AND_STOP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_ECO_MODE() As String
        Get
            Return ResourceManager.GetString("C_ECO_MODE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_ECO_MODE_() As String
        Get
            Return ResourceManager.GetString("C_ECO_MODE_", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_END_MODE() As String
        Get
            Return ResourceManager.GetString("C_END_MODE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_EXIT() As String
        Get
            Return ResourceManager.GetString("C_EXIT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_EXP_CTRL() As String
        Get
            Return ResourceManager.GetString("C_EXP_CTRL", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_FILE() As String
        Get
            Return ResourceManager.GetString("C_FILE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_FILE_NAME() As String
        Get
            Return ResourceManager.GetString("C_FILE_NAME", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_FOR_5_CYCLES() As String
        Get
            Return ResourceManager.GetString("C_FOR_5_CYCLES", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_FORCED_EXP_SHIFT_TIME() As String
        Get
            Return ResourceManager.GetString("C_FORCED_EXP_SHIFT_TIME", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_FTR_STOP() As String
        Get
            Return ResourceManager.GetString("C_FTR_STOP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_HELP() As String
        Get
            Return ResourceManager.GetString("C_HELP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_HI_START() As String
        Get
            Return ResourceManager.GetString("C_HI_START", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_HI_TEMP_EXP() As String
        Get
            Return ResourceManager.GetString("C_HI_TEMP_EXP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_LOW_START() As String
        Get
            Return ResourceManager.GetString("C_LOW_START", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_LOW_TEMP_EXP() As String
        Get
            Return ResourceManager.GetString("C_LOW_TEMP_EXP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_LOWER_LIMIT() As String
        Get
            Return ResourceManager.GetString("C_LOWER_LIMIT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_MANUAL() As String
        Get
            Return ResourceManager.GetString("C_MANUAL", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_MINS() As String
        Get
            Return ResourceManager.GetString("C_MINS", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_MONITOR_PRODUCT_TEMP() As String
        Get
            Return ResourceManager.GetString("C_MONITOR_PRODUCT_TEMP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_MONITOR_PRODUCT_TEMP_3POINT_EXPANSION() As String
        Get
            Return ResourceManager.GetString("C_MONITOR_PRODUCT_TEMP_3POINT_EXPANSION", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_OFF_0() As String
        Get
            Return ResourceManager.GetString("C_OFF_0", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_OFF_1() As String
        Get
            Return ResourceManager.GetString("C_OFF_1", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_OFF_2() As String
        Get
            Return ResourceManager.GetString("C_OFF_2", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_OFF_3() As String
        Get
            Return ResourceManager.GetString("C_OFF_3", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_OFF_AMB() As String
        Get
            Return ResourceManager.GetString("C_OFF_AMB", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_ON_0() As String
        Get
            Return ResourceManager.GetString("C_ON_0", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_ON_1() As String
        Get
            Return ResourceManager.GetString("C_ON_1", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_ON_2() As String
        Get
            Return ResourceManager.GetString("C_ON_2", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_ON_AFTER_ATTAIN() As String
        Get
            Return ResourceManager.GetString("C_ON_AFTER_ATTAIN", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_ON_AFTER_EXP() As String
        Get
            Return ResourceManager.GetString("C_ON_AFTER_EXP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_ON_IN_EXP() As String
        Get
            Return ResourceManager.GetString("C_ON_IN_EXP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_ON_IN_PAUSE() As String
        Get
            Return ResourceManager.GetString("C_ON_IN_PAUSE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_ON_IN_TEST() As String
        Get
            Return ResourceManager.GetString("C_ON_IN_TEST", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_ONE_TIME() As String
        Get
            Return ResourceManager.GetString("C_ONE_TIME", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_OPEN() As String
        Get
            Return ResourceManager.GetString("C_OPEN", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_OPTION() As String
        Get
            Return ResourceManager.GetString("C_OPTION", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_OPTION_SETTING() As String
        Get
            Return ResourceManager.GetString("C_OPTION_SETTING", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_OUTPUT() As String
        Get
            Return ResourceManager.GetString("C_OUTPUT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_OVER_COOL_PRV() As String
        Get
            Return ResourceManager.GetString("C_OVER_COOL_PRV", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_OVER_HEAT_PRV() As String
        Get
            Return ResourceManager.GetString("C_OVER_HEAT_PRV", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_OVERALL() As String
        Get
            Return ResourceManager.GetString("C_OVERALL", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_PATTERN_NAME() As String
        Get
            Return ResourceManager.GetString("C_PATTERN_NAME", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_PATTERN_SLOT() As String
        Get
            Return ResourceManager.GetString("C_PATTERN_SLOT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_PATTERNMANAGER_PROGRAM_EDITOR() As String
        Get
            Return ResourceManager.GetString("C_PATTERNMANAGER_PROGRAM_EDITOR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_POST_PROC() As String
        Get
            Return ResourceManager.GetString("C_POST_PROC", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_PRE_POST_PROC() As String
        Get
            Return ResourceManager.GetString("C_PRE_POST_PROC", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_PRE_PROC() As String
        Get
            Return ResourceManager.GetString("C_PRE_PROC", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_PRECOOL() As String
        Get
            Return ResourceManager.GetString("C_PRECOOL", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_PREHEAT() As String
        Get
            Return ResourceManager.GetString("C_PREHEAT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_PRODUCT_TEMP() As String
        Get
            Return ResourceManager.GetString("C_PRODUCT_TEMP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_PRODUCT_TEMP_TRIGGER() As String
        Get
            Return ResourceManager.GetString("C_PRODUCT_TEMP_TRIGGER", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_PROFILE_ONLY() As String
        Get
            Return ResourceManager.GetString("C_PROFILE_ONLY", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_PROGRAM_EDITOR() As String
        Get
            Return ResourceManager.GetString("C_PROGRAM_EDITOR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_QUICK_EXP() As String
        Get
            Return ResourceManager.GetString("C_QUICK_EXP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_READY() As String
        Get
            Return ResourceManager.GetString("C_READY", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_REFER_SENSOR() As String
        Get
            Return ResourceManager.GetString("C_REFER_SENSOR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_REMARKS() As String
        Get
            Return ResourceManager.GetString("C_REMARKS", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_REPEAT() As String
        Get
            Return ResourceManager.GetString("C_REPEAT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_SAVE() As String
        Get
            Return ResourceManager.GetString("C_SAVE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_SAVE_AS() As String
        Get
            Return ResourceManager.GetString("C_SAVE_AS", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_SCOPE() As String
        Get
            Return ResourceManager.GetString("C_SCOPE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_SEC() As String
        Get
            Return ResourceManager.GetString("C_SEC", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_SELECT_SENSOR() As String
        Get
            Return ResourceManager.GetString("C_SELECT_SENSOR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_SENSOR() As String
        Get
            Return ResourceManager.GetString("C_SENSOR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_SET() As String
        Get
            Return ResourceManager.GetString("C_SET", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_STANDARD_SETTING() As String
        Get
            Return ResourceManager.GetString("C_STANDARD_SETTING", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_STOP() As String
        Get
            Return ResourceManager.GetString("C_STOP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_SYSTEM() As String
        Get
            Return ResourceManager.GetString("C_SYSTEM", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_TEMPTURE() As String
        Get
            Return ResourceManager.GetString("C_TEMPTURE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_TEST_AREA_CTRL___VBNEWLINE___TO_DEFROST_END() As String
        Get
            Return ResourceManager.GetString("C_TEST_AREA_CTRL___VBNEWLINE___TO_DEFROST_END", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_TEST_SUSPEND() As String
        Get
            Return ResourceManager.GetString("C_TEST_SUSPEND", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_TEST_SUSPEND_AMB() As String
        Get
            Return ResourceManager.GetString("C_TEST_SUSPEND_AMB", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_TEST_SUSPEND_CYCLE() As String
        Get
            Return ResourceManager.GetString("C_TEST_SUSPEND_CYCLE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_TIME_SIGNAL() As String
        Get
            Return ResourceManager.GetString("C_TIME_SIGNAL", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_TIME_SIGNAL_L() As String
        Get
            Return ResourceManager.GetString("C_TIME_SIGNAL_L", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_TIMES() As String
        Get
            Return ResourceManager.GetString("C_TIMES", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_TM_GUARANTEE() As String
        Get
            Return ResourceManager.GetString("C_TM_GUARANTEE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_TRIGGER_FUNCTION() As String
        Get
            Return ResourceManager.GetString("C_TRIGGER_FUNCTION", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_UPPER_LIMIT() As String
        Get
            Return ResourceManager.GetString("C_UPPER_LIMIT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_UPSTREAM() As String
        Get
            Return ResourceManager.GetString("C_UPSTREAM", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property C_VERSION() As String
        Get
            Return ResourceManager.GetString("C_VERSION", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property CANCEL() As String
        Get
            Return ResourceManager.GetString("CANCEL", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property CHAMBER_A() As String
        Get
            Return ResourceManager.GetString("CHAMBER_A", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property CHAMBER_B() As String
        Get
            Return ResourceManager.GetString("CHAMBER_B", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property CHAMBER_C() As String
        Get
            Return ResourceManager.GetString("CHAMBER_C", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property CHAMBER_D() As String
        Get
            Return ResourceManager.GetString("CHAMBER_D", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property CHANGE_CHAMBER_B() As String
        Get
            Return ResourceManager.GetString("CHANGE_CHAMBER_B", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property CHANGE_CHAMBER_C() As String
        Get
            Return ResourceManager.GetString("CHANGE_CHAMBER_C", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property CHANGE_CHAMBER_D() As String
        Get
            Return ResourceManager.GetString("CHANGE_CHAMBER_D", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property CHANGE_RATE() As String
        Get
            Return ResourceManager.GetString("CHANGE_RATE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property CHANGE_RATE_FUNCTION() As String
        Get
            Return ResourceManager.GetString("CHANGE_RATE_FUNCTION", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property CHANGE_TSB() As String
        Get
            Return ResourceManager.GetString("CHANGE_TSB", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property CHGRATE_ERROR_STEP1() As String
        Get
            Return ResourceManager.GetString("CHGRATE_ERROR_STEP1", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property CHGRATE_ERROR_TEMP() As String
        Get
            Return ResourceManager.GetString("CHGRATE_ERROR_TEMP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property COPY_M() As String
        Get
            Return ResourceManager.GetString("COPY_M", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DEF_PrgName() As String
        Get
            Return ResourceManager.GetString("DEF_PrgName", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DEFROST() As String
        Get
            Return ResourceManager.GetString("DEFROST", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DEFSET() As String
        Get
            Return ResourceManager.GetString("DEFSET", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DEHU() As String
        Get
            Return ResourceManager.GetString("DEHU", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DEL() As String
        Get
            Return ResourceManager.GetString("DEL", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DET_SEL() As String
        Get
            Return ResourceManager.GetString("DET_SEL", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DET_SETP() As String
        Get
            Return ResourceManager.GetString("DET_SETP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DETAIL() As String
        Get
            Return ResourceManager.GetString("DETAIL", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DEVMAX() As String
        Get
            Return ResourceManager.GetString("DEVMAX", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DEVMIN() As String
        Get
            Return ResourceManager.GetString("DEVMIN", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property DSPTIME() As String
        Get
            Return ResourceManager.GetString("DSPTIME", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property EDIT_TI() As String
        Get
            Return ResourceManager.GetString("EDIT_TI", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property EDIT_TI_G() As String
        Get
            Return ResourceManager.GetString("EDIT_TI_G", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property EDIT_TI_X() As String
        Get
            Return ResourceManager.GetString("EDIT_TI_X", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property EDIT_TI_X_G() As String
        Get
            Return ResourceManager.GetString("EDIT_TI_X_G", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ERROR_ATRETURN() As String
        Get
            Return ResourceManager.GetString("ERROR_ATRETURN", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ERROR_S() As String
        Get
            Return ResourceManager.GetString("ERROR_S", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ERROR_START_HUM() As String
        Get
            Return ResourceManager.GetString("ERROR_START_HUM", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ERROR_START_PRESS() As String
        Get
            Return ResourceManager.GetString("ERROR_START_PRESS", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ERROR_START_TEMP() As String
        Get
            Return ResourceManager.GetString("ERROR_START_TEMP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ERROR_START_WALLTEMP() As String
        Get
            Return ResourceManager.GetString("ERROR_START_WALLTEMP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property EXIT_CON() As String
        Get
            Return ResourceManager.GetString("EXIT_CON", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property EXPLANATORY_HUMI() As String
        Get
            Return ResourceManager.GetString("EXPLANATORY_HUMI", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property EXPLANATORY_HUMI_NOT() As String
        Get
            Return ResourceManager.GetString("EXPLANATORY_HUMI_NOT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property EXPLANATORY_PRESS() As String
        Get
            Return ResourceManager.GetString("EXPLANATORY_PRESS", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property EXPLANATORY_PRESS_NOT() As String
        Get
            Return ResourceManager.GetString("EXPLANATORY_PRESS_NOT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property EXPLANATORY_TEMP() As String
        Get
            Return ResourceManager.GetString("EXPLANATORY_TEMP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property EXPLANATORY_TEMP_NOT() As String
        Get
            Return ResourceManager.GetString("EXPLANATORY_TEMP_NOT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property EXPLANATORY_TEMP_SAMPLE() As String
        Get
            Return ResourceManager.GetString("EXPLANATORY_TEMP_SAMPLE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property EXPLANATORY_WALLTEMP() As String
        Get
            Return ResourceManager.GetString("EXPLANATORY_WALLTEMP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property EXPLANATORY_WALLTEMP_NOT() As String
        Get
            Return ResourceManager.GetString("EXPLANATORY_WALLTEMP_NOT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property FILE_CHOICE() As String
        Get
            Return ResourceManager.GetString("FILE_CHOICE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property FILE_NAME() As String
        Get
            Return ResourceManager.GetString("FILE_NAME", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property FILE_TI() As String
        Get
            Return ResourceManager.GetString("FILE_TI", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property FILE_WRITE_ERR() As String
        Get
            Return ResourceManager.GetString("FILE_WRITE_ERR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property FONT() As String
        Get
            Return ResourceManager.GetString("FONT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property FONT_DEF() As String
        Get
            Return ResourceManager.GetString("FONT_DEF", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GAR_DAY() As String
        Get
            Return ResourceManager.GetString("GAR_DAY", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GAR_TIME() As String
        Get
            Return ResourceManager.GetString("GAR_TIME", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_CNT_STR() As String
        Get
            Return ResourceManager.GetString("GR_CNT_STR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_CNT_STREND() As String
        Get
            Return ResourceManager.GetString("GR_CNT_STREND", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_HUMI() As String
        Get
            Return ResourceManager.GetString("GR_HUMI", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_INI() As String
        Get
            Return ResourceManager.GetString("GR_INI", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_INIT_G1() As String
        Get
            Return ResourceManager.GetString("GR_INIT_G1", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_INIT_G2() As String
        Get
            Return ResourceManager.GetString("GR_INIT_G2", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_INT_H() As String
        Get
            Return ResourceManager.GetString("GR_INT_H", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_INT_HUMI_G() As String
        Get
            Return ResourceManager.GetString("GR_INT_HUMI_G", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_INT_P() As String
        Get
            Return ResourceManager.GetString("GR_INT_P", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_INT_PRESS() As String
        Get
            Return ResourceManager.GetString("GR_INT_PRESS", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_INT_PRESS_G() As String
        Get
            Return ResourceManager.GetString("GR_INT_PRESS_G", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_INT_T() As String
        Get
            Return ResourceManager.GetString("GR_INT_T", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_INT_TEMP_G() As String
        Get
            Return ResourceManager.GetString("GR_INT_TEMP_G", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_INT_TIME_G() As String
        Get
            Return ResourceManager.GetString("GR_INT_TIME_G", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_N_AUTODRAIN() As String
        Get
            Return ResourceManager.GetString("GR_N_AUTODRAIN", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_N_DEHU() As String
        Get
            Return ResourceManager.GetString("GR_N_DEHU", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_N_DEVMAX() As String
        Get
            Return ResourceManager.GetString("GR_N_DEVMAX", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_N_DEVMIN() As String
        Get
            Return ResourceManager.GetString("GR_N_DEVMIN", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_N_HEATER() As String
        Get
            Return ResourceManager.GetString("GR_N_HEATER", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_N_HUMI() As String
        Get
            Return ResourceManager.GetString("GR_N_HUMI", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_N_INERTCNT() As String
        Get
            Return ResourceManager.GetString("GR_N_INERTCNT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_N_INERTMAX() As String
        Get
            Return ResourceManager.GetString("GR_N_INERTMAX", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_N_INERTMIN() As String
        Get
            Return ResourceManager.GetString("GR_N_INERTMIN", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_N_PAUSE() As String
        Get
            Return ResourceManager.GetString("GR_N_PAUSE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_N_PRESS() As String
        Get
            Return ResourceManager.GetString("GR_N_PRESS", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_N_PRESSCTRL() As String
        Get
            Return ResourceManager.GetString("GR_N_PRESSCTRL", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_N_REF() As String
        Get
            Return ResourceManager.GetString("GR_N_REF", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_N_SAMPLE() As String
        Get
            Return ResourceManager.GetString("GR_N_SAMPLE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_N_SOAK() As String
        Get
            Return ResourceManager.GetString("GR_N_SOAK", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_N_SUBHU() As String
        Get
            Return ResourceManager.GetString("GR_N_SUBHU", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_N_TEMP() As String
        Get
            Return ResourceManager.GetString("GR_N_TEMP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_N_TIME() As String
        Get
            Return ResourceManager.GetString("GR_N_TIME", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_N_TS() As String
        Get
            Return ResourceManager.GetString("GR_N_TS", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_N_VENT() As String
        Get
            Return ResourceManager.GetString("GR_N_VENT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_N_WALLTEMP() As String
        Get
            Return ResourceManager.GetString("GR_N_WALLTEMP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_N_WIND() As String
        Get
            Return ResourceManager.GetString("GR_N_WIND", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_NOW() As String
        Get
            Return ResourceManager.GetString("GR_NOW", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_OK() As String
        Get
            Return ResourceManager.GetString("GR_OK", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_PRESS() As String
        Get
            Return ResourceManager.GetString("GR_PRESS", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_PRINT() As String
        Get
            Return ResourceManager.GetString("GR_PRINT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_RET() As String
        Get
            Return ResourceManager.GetString("GR_RET", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_SAVE() As String
        Get
            Return ResourceManager.GetString("GR_SAVE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_SYO() As String
        Get
            Return ResourceManager.GetString("GR_SYO", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_TEMP() As String
        Get
            Return ResourceManager.GetString("GR_TEMP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GR_WALLTEMP() As String
        Get
            Return ResourceManager.GetString("GR_WALLTEMP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property GRID() As String
        Get
            Return ResourceManager.GetString("GRID", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property HEATER() As String
        Get
            Return ResourceManager.GetString("HEATER", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property HEATER_L() As String
        Get
            Return ResourceManager.GetString("HEATER_L", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property HOLD() As String
        Get
            Return ResourceManager.GetString("HOLD", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property HOUR() As String
        Get
            Return ResourceManager.GetString("HOUR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property HPA() As String
        Get
            Return ResourceManager.GetString("HPA", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property HUMI() As String
        Get
            Return ResourceManager.GetString("HUMI", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property HUMI_GRID() As String
        Get
            Return ResourceManager.GetString("HUMI_GRID", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property HUMI_OFF() As String
        Get
            Return ResourceManager.GetString("HUMI_OFF", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property HUMI_RAN() As String
        Get
            Return ResourceManager.GetString("HUMI_RAN", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property HUMI_SET() As String
        Get
            Return ResourceManager.GetString("HUMI_SET", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property HUMI_SETWARN() As String
        Get
            Return ResourceManager.GetString("HUMI_SETWARN", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property HUMIPRESS_CTRL() As String
        Get
            Return ResourceManager.GetString("HUMIPRESS_CTRL", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property HUMISP() As String
        Get
            Return ResourceManager.GetString("HUMISP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property INERT() As String
        Get
            Return ResourceManager.GetString("INERT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property INERTCNT() As String
        Get
            Return ResourceManager.GetString("INERTCNT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property INERTMAX() As String
        Get
            Return ResourceManager.GetString("INERTMAX", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property INERTMIN() As String
        Get
            Return ResourceManager.GetString("INERTMIN", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property JSONFILE() As String
        Get
            Return ResourceManager.GetString("JSONFILE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property KARA() As String
        Get
            Return ResourceManager.GetString("KARA", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property KPA() As String
        Get
            Return ResourceManager.GetString("KPA", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property L_COPY_INS() As String
        Get
            Return ResourceManager.GetString("L_COPY_INS", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property L_DEL() As String
        Get
            Return ResourceManager.GetString("L_DEL", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property L_INS() As String
        Get
            Return ResourceManager.GetString("L_INS", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property L_NULL() As String
        Get
            Return ResourceManager.GetString("L_NULL", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property L_PASTE() As String
        Get
            Return ResourceManager.GetString("L_PASTE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LANGUAGE_E_M() As String
        Get
            Return ResourceManager.GetString("LANGUAGE_E_M", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LANGUAGE_J_M() As String
        Get
            Return ResourceManager.GetString("LANGUAGE_J_M", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LANGUAGE_M() As String
        Get
            Return ResourceManager.GetString("LANGUAGE_M", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LOWER() As String
        Get
            Return ResourceManager.GetString("LOWER", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property M_CHANG() As String
        Get
            Return ResourceManager.GetString("M_CHANG", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property M_EDIT() As String
        Get
            Return ResourceManager.GetString("M_EDIT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property M_END() As String
        Get
            Return ResourceManager.GetString("M_END", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property M_FILE() As String
        Get
            Return ResourceManager.GetString("M_FILE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property M_HELP() As String
        Get
            Return ResourceManager.GetString("M_HELP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property M_OPEN() As String
        Get
            Return ResourceManager.GetString("M_OPEN", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property M_SAVE() As String
        Get
            Return ResourceManager.GetString("M_SAVE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property M_SAVEAS() As String
        Get
            Return ResourceManager.GetString("M_SAVEAS", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property M_VER() As String
        Get
            Return ResourceManager.GetString("M_VER", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MANU_F() As String
        Get
            Return ResourceManager.GetString("MANU_F", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MAX_MIN_LIMIT_SMALL() As String
        Get
            Return ResourceManager.GetString("MAX_MIN_LIMIT_SMALL", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MIN() As String
        Get
            Return ResourceManager.GetString("MIN", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MONITOR_PRODUCT_TEMP() As String
        Get
            Return ResourceManager.GetString("MONITOR_PRODUCT_TEMP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MOVE() As String
        Get
            Return ResourceManager.GetString("MOVE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MOVE_S() As String
        Get
            Return ResourceManager.GetString("MOVE_S", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property NAS() As String
        Get
            Return ResourceManager.GetString("NAS", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property NAS_E() As String
        Get
            Return ResourceManager.GetString("NAS_E", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property NEXTPG() As String
        Get
            Return ResourceManager.GetString("NEXTPG", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property OFF_F() As String
        Get
            Return ResourceManager.GetString("OFF_F", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property OK_F() As String
        Get
            Return ResourceManager.GetString("OK_F", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ON_AIR() As String
        Get
            Return ResourceManager.GetString("ON_AIR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ON_CR() As String
        Get
            Return ResourceManager.GetString("ON_CR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ON_F() As String
        Get
            Return ResourceManager.GetString("ON_F", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ON_SAMPLE() As String
        Get
            Return ResourceManager.GetString("ON_SAMPLE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ONDO() As String
        Get
            Return ResourceManager.GetString("ONDO", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property P_MAN() As String
        Get
            Return ResourceManager.GetString("P_MAN", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PAUSE() As String
        Get
            Return ResourceManager.GetString("PAUSE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PG_CNT() As String
        Get
            Return ResourceManager.GetString("PG_CNT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PG_CNT1() As String
        Get
            Return ResourceManager.GetString("PG_CNT1", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PG_CNT2() As String
        Get
            Return ResourceManager.GetString("PG_CNT2", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PG_CNT3() As String
        Get
            Return ResourceManager.GetString("PG_CNT3", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PG_CNT4() As String
        Get
            Return ResourceManager.GetString("PG_CNT4", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PG_CNT5() As String
        Get
            Return ResourceManager.GetString("PG_CNT5", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PG_EXIT() As String
        Get
            Return ResourceManager.GetString("PG_EXIT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PG_EXIT1() As String
        Get
            Return ResourceManager.GetString("PG_EXIT1", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PG_EXIT2() As String
        Get
            Return ResourceManager.GetString("PG_EXIT2", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PG_EXIT3() As String
        Get
            Return ResourceManager.GetString("PG_EXIT3", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PG_LIST() As String
        Get
            Return ResourceManager.GetString("PG_LIST", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PG_MEMO() As String
        Get
            Return ResourceManager.GetString("PG_MEMO", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PG_NAME() As String
        Get
            Return ResourceManager.GetString("PG_NAME", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PG_NO() As String
        Get
            Return ResourceManager.GetString("PG_NO", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PG_STR1() As String
        Get
            Return ResourceManager.GetString("PG_STR1", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PG_STR2() As String
        Get
            Return ResourceManager.GetString("PG_STR2", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PG_STR3() As String
        Get
            Return ResourceManager.GetString("PG_STR3", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PG_STR4() As String
        Get
            Return ResourceManager.GetString("PG_STR4", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PG_STR5() As String
        Get
            Return ResourceManager.GetString("PG_STR5", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PG_SUM() As String
        Get
            Return ResourceManager.GetString("PG_SUM", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PG_SUM_G() As String
        Get
            Return ResourceManager.GetString("PG_SUM_G", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PG_SYU() As String
        Get
            Return ResourceManager.GetString("PG_SYU", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PG_SYU1() As String
        Get
            Return ResourceManager.GetString("PG_SYU1", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PG_SYU2() As String
        Get
            Return ResourceManager.GetString("PG_SYU2", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PG_SYU3() As String
        Get
            Return ResourceManager.GetString("PG_SYU3", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PG_WARN() As String
        Get
            Return ResourceManager.GetString("PG_WARN", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PG_WARNDEV() As String
        Get
            Return ResourceManager.GetString("PG_WARNDEV", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PGFILE() As String
        Get
            Return ResourceManager.GetString("PGFILE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PGFILE_X() As String
        Get
            Return ResourceManager.GetString("PGFILE_X", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property POINT() As String
        Get
            Return ResourceManager.GetString("POINT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property POW_OFF() As String
        Get
            Return ResourceManager.GetString("POW_OFF", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PRESS() As String
        Get
            Return ResourceManager.GetString("PRESS", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PRESS_GRID() As String
        Get
            Return ResourceManager.GetString("PRESS_GRID", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PRESS_OFF() As String
        Get
            Return ResourceManager.GetString("PRESS_OFF", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PRESS_RAN() As String
        Get
            Return ResourceManager.GetString("PRESS_RAN", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PRESS_SET() As String
        Get
            Return ResourceManager.GetString("PRESS_SET", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PRESS_SETWARN() As String
        Get
            Return ResourceManager.GetString("PRESS_SETWARN", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PRESSCTRL() As String
        Get
            Return ResourceManager.GetString("PRESSCTRL", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PRESSSP() As String
        Get
            Return ResourceManager.GetString("PRESSSP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PRG_DATA_TYPE() As String
        Get
            Return ResourceManager.GetString("PRG_DATA_TYPE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PRGTIME() As String
        Get
            Return ResourceManager.GetString("PRGTIME", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PRH() As String
        Get
            Return ResourceManager.GetString("PRH", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PROD_TEMP() As String
        Get
            Return ResourceManager.GetString("PROD_TEMP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property RANGE() As String
        Get
            Return ResourceManager.GetString("RANGE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property RANGE_WARN() As String
        Get
            Return ResourceManager.GetString("RANGE_WARN", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_CNT() As String
        Get
            Return ResourceManager.GetString("READ_CNT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_CNT_FROM() As String
        Get
            Return ResourceManager.GetString("READ_CNT_FROM", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_CNT_NUM() As String
        Get
            Return ResourceManager.GetString("READ_CNT_NUM", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_CNT_TO() As String
        Get
            Return ResourceManager.GetString("READ_CNT_TO", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_DEHU() As String
        Get
            Return ResourceManager.GetString("READ_DEHU", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_EXITConNo() As String
        Get
            Return ResourceManager.GetString("READ_EXITConNo", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_EXITPGNo() As String
        Get
            Return ResourceManager.GetString("READ_EXITPGNo", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_HEATER() As String
        Get
            Return ResourceManager.GetString("READ_HEATER", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_HUMI() As String
        Get
            Return ResourceManager.GetString("READ_HUMI", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_PRESS() As String
        Get
            Return ResourceManager.GetString("READ_PRESS", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_RATE() As String
        Get
            Return ResourceManager.GetString("READ_RATE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_REF() As String
        Get
            Return ResourceManager.GetString("READ_REF", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_REFCNT() As String
        Get
            Return ResourceManager.GetString("READ_REFCNT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_StartHumi() As String
        Get
            Return ResourceManager.GetString("READ_StartHumi", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_StartPress() As String
        Get
            Return ResourceManager.GetString("READ_StartPress", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_StartTemp() As String
        Get
            Return ResourceManager.GetString("READ_StartTemp", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_StartWallTemp() As String
        Get
            Return ResourceManager.GetString("READ_StartWallTemp", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_SUBHU() As String
        Get
            Return ResourceManager.GetString("READ_SUBHU", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_TEMP() As String
        Get
            Return ResourceManager.GetString("READ_TEMP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_WALLTEMP() As String
        Get
            Return ResourceManager.GetString("READ_WALLTEMP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_WARNHUMI() As String
        Get
            Return ResourceManager.GetString("READ_WARNHUMI", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_WARNHUMI_LOWER() As String
        Get
            Return ResourceManager.GetString("READ_WARNHUMI_LOWER", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_WARNHUMI_UPPER() As String
        Get
            Return ResourceManager.GetString("READ_WARNHUMI_UPPER", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_WARNHUMIABS() As String
        Get
            Return ResourceManager.GetString("READ_WARNHUMIABS", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_WARNHUMIDEV() As String
        Get
            Return ResourceManager.GetString("READ_WARNHUMIDEV", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_WARNPRESS() As String
        Get
            Return ResourceManager.GetString("READ_WARNPRESS", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_WARNPRESS_LOWER() As String
        Get
            Return ResourceManager.GetString("READ_WARNPRESS_LOWER", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_WARNPRESS_UPPER() As String
        Get
            Return ResourceManager.GetString("READ_WARNPRESS_UPPER", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_WARNPRESSABS() As String
        Get
            Return ResourceManager.GetString("READ_WARNPRESSABS", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_WARNPRESSDEV() As String
        Get
            Return ResourceManager.GetString("READ_WARNPRESSDEV", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_WARNTEMP() As String
        Get
            Return ResourceManager.GetString("READ_WARNTEMP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_WARNTEMP_LOWER() As String
        Get
            Return ResourceManager.GetString("READ_WARNTEMP_LOWER", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_WARNTEMP_UPPER() As String
        Get
            Return ResourceManager.GetString("READ_WARNTEMP_UPPER", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_WARNTEMPABS() As String
        Get
            Return ResourceManager.GetString("READ_WARNTEMPABS", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_WARNTEMPDEV() As String
        Get
            Return ResourceManager.GetString("READ_WARNTEMPDEV", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_WARNWALLTEMP() As String
        Get
            Return ResourceManager.GetString("READ_WARNWALLTEMP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_WARNWALLTEMP_LOWER() As String
        Get
            Return ResourceManager.GetString("READ_WARNWALLTEMP_LOWER", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_WARNWALLTEMP_UPPER() As String
        Get
            Return ResourceManager.GetString("READ_WARNWALLTEMP_UPPER", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_WARNWALLTEMPABS() As String
        Get
            Return ResourceManager.GetString("READ_WARNWALLTEMPABS", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_WARNWALLTEMPDEV() As String
        Get
            Return ResourceManager.GetString("READ_WARNWALLTEMPDEV", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property READ_WIND() As String
        Get
            Return ResourceManager.GetString("READ_WIND", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property REF() As String
        Get
            Return ResourceManager.GetString("REF", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property REF_AUTO() As String
        Get
            Return ResourceManager.GetString("REF_AUTO", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property REF_MANU() As String
        Get
            Return ResourceManager.GetString("REF_MANU", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property REF_MANUSET() As String
        Get
            Return ResourceManager.GetString("REF_MANUSET", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property REF_SET() As String
        Get
            Return ResourceManager.GetString("REF_SET", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property REF_STOP() As String
        Get
            Return ResourceManager.GetString("REF_STOP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property REF_STOPSET() As String
        Get
            Return ResourceManager.GetString("REF_STOPSET", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property REFCNT() As String
        Get
            Return ResourceManager.GetString("REFCNT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property REPEAT_DES() As String
        Get
            Return ResourceManager.GetString("REPEAT_DES", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property REPEAT_ORI() As String
        Get
            Return ResourceManager.GetString("REPEAT_ORI", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property RESTORE() As String
        Get
            Return ResourceManager.GetString("RESTORE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property SAMPLE() As String
        Get
            Return ResourceManager.GetString("SAMPLE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property SAVEFILE() As String
        Get
            Return ResourceManager.GetString("SAVEFILE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property SEC() As String
        Get
            Return ResourceManager.GetString("SEC", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property SELFILE() As String
        Get
            Return ResourceManager.GetString("SELFILE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property SET_ALL() As String
        Get
            Return ResourceManager.GetString("SET_ALL", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property SET_PROFILE() As String
        Get
            Return ResourceManager.GetString("SET_PROFILE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property SET_TI() As String
        Get
            Return ResourceManager.GetString("SET_TI", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property SLOPES() As String
        Get
            Return ResourceManager.GetString("SLOPES", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property SLOPEUM() As String
        Get
            Return ResourceManager.GetString("SLOPEUM", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property SOAK() As String
        Get
            Return ResourceManager.GetString("SOAK", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STANDBY() As String
        Get
            Return ResourceManager.GetString("STANDBY", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property START_UP_FAIL() As String
        Get
            Return ResourceManager.GetString("START_UP_FAIL", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STEP_N() As String
        Get
            Return ResourceManager.GetString("STEP_N", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STOP_F() As String
        Get
            Return ResourceManager.GetString("STOP_F", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_CHB() As String
        Get
            Return ResourceManager.GetString("STR_CHB", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_NOT() As String
        Get
            Return ResourceManager.GetString("STR_NOT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_SET() As String
        Get
            Return ResourceManager.GetString("STR_SET", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property SUBHU() As String
        Get
            Return ResourceManager.GetString("SUBHU", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property SUM() As String
        Get
            Return ResourceManager.GetString("SUM", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_APP_DUB() As String
        Get
            Return ResourceManager.GetString("T_APP_DUB", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_CHANGE_CHANBER1() As String
        Get
            Return ResourceManager.GetString("T_CHANGE_CHANBER1", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_CHANGE_CHANBER2() As String
        Get
            Return ResourceManager.GetString("T_CHANGE_CHANBER2", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_CHANGE_CHANBER3() As String
        Get
            Return ResourceManager.GetString("T_CHANGE_CHANBER3", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_CHANGE_LOWER() As String
        Get
            Return ResourceManager.GetString("T_CHANGE_LOWER", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_CHANGE_UPPER() As String
        Get
            Return ResourceManager.GetString("T_CHANGE_UPPER", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_COUNT_MAX1() As String
        Get
            Return ResourceManager.GetString("T_COUNT_MAX1", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_COUNT_MAX2() As String
        Get
            Return ResourceManager.GetString("T_COUNT_MAX2", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_COUNT_SUM() As String
        Get
            Return ResourceManager.GetString("T_COUNT_SUM", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_DETAIL_CHG() As String
        Get
            Return ResourceManager.GetString("T_DETAIL_CHG", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_FUNCCHECK() As String
        Get
            Return ResourceManager.GetString("T_FUNCCHECK", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_GRAPH_DEL_Q() As String
        Get
            Return ResourceManager.GetString("T_GRAPH_DEL_Q", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_LANGUAGE_CHG() As String
        Get
            Return ResourceManager.GetString("T_LANGUAGE_CHG", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_MEMO_ERR() As String
        Get
            Return ResourceManager.GetString("T_MEMO_ERR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_NAME_ERR() As String
        Get
            Return ResourceManager.GetString("T_NAME_ERR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_NOT_DEL() As String
        Get
            Return ResourceManager.GetString("T_NOT_DEL", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_ON_CR_TIME() As String
        Get
            Return ResourceManager.GetString("T_ON_CR_TIME", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_RANGE_ERR() As String
        Get
            Return ResourceManager.GetString("T_RANGE_ERR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_READ_ERR_CUSTOM() As String
        Get
            Return ResourceManager.GetString("T_READ_ERR_CUSTOM", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_READ_ERR1() As String
        Get
            Return ResourceManager.GetString("T_READ_ERR1", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_READ_ERR2() As String
        Get
            Return ResourceManager.GetString("T_READ_ERR2", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_READ_ERR3() As String
        Get
            Return ResourceManager.GetString("T_READ_ERR3", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_READ_PATTERN1() As String
        Get
            Return ResourceManager.GetString("T_READ_PATTERN1", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_READ_PATTERN2() As String
        Get
            Return ResourceManager.GetString("T_READ_PATTERN2", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_SET_ERR2() As String
        Get
            Return ResourceManager.GetString("T_SET_ERR2", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_SET_PROFILE() As String
        Get
            Return ResourceManager.GetString("T_SET_PROFILE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_SET_WARNHUMI_ERR() As String
        Get
            Return ResourceManager.GetString("T_SET_WARNHUMI_ERR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_SET_WARNPRESS_ERR() As String
        Get
            Return ResourceManager.GetString("T_SET_WARNPRESS_ERR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_SET_WARNTEMP_ERR() As String
        Get
            Return ResourceManager.GetString("T_SET_WARNTEMP_ERR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_SET_WARNWALLTEMP_ERR() As String
        Get
            Return ResourceManager.GetString("T_SET_WARNWALLTEMP_ERR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_DEVMAX_ERR() As String
        Get
            Return ResourceManager.GetString("T_STEP_DEVMAX_ERR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_DEVMIN_ERR() As String
        Get
            Return ResourceManager.GetString("T_STEP_DEVMIN_ERR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_ERR2_1() As String
        Get
            Return ResourceManager.GetString("T_STEP_ERR2_1", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_ERR2_2() As String
        Get
            Return ResourceManager.GetString("T_STEP_ERR2_2", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_ERR2_3() As String
        Get
            Return ResourceManager.GetString("T_STEP_ERR2_3", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_ERROR_HUM_TEMP_NON() As String
        Get
            Return ResourceManager.GetString("T_STEP_ERROR_HUM_TEMP_NON", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_ERROR_SAMPLE_TEMP_NON() As String
        Get
            Return ResourceManager.GetString("T_STEP_ERROR_SAMPLE_TEMP_NON", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_ERROR_TEMP_NON() As String
        Get
            Return ResourceManager.GetString("T_STEP_ERROR_TEMP_NON", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_ERROR_TEMP_PRESS_NON() As String
        Get
            Return ResourceManager.GetString("T_STEP_ERROR_TEMP_PRESS_NON", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_ERROR_WALL_TEMP_NON() As String
        Get
            Return ResourceManager.GetString("T_STEP_ERROR_WALL_TEMP_NON", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_HUMI_ERR() As String
        Get
            Return ResourceManager.GetString("T_STEP_HUMI_ERR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_HUMI_ERR1() As String
        Get
            Return ResourceManager.GetString("T_STEP_HUMI_ERR1", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_INERTCNT_ERR() As String
        Get
            Return ResourceManager.GetString("T_STEP_INERTCNT_ERR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_INERTMAX_ERR() As String
        Get
            Return ResourceManager.GetString("T_STEP_INERTMAX_ERR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_INERTMIN_ERR() As String
        Get
            Return ResourceManager.GetString("T_STEP_INERTMIN_ERR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_NOT() As String
        Get
            Return ResourceManager.GetString("T_STEP_NOT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_OP_TEMP() As String
        Get
            Return ResourceManager.GetString("T_STEP_OP_TEMP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_OP_TIME() As String
        Get
            Return ResourceManager.GetString("T_STEP_OP_TIME", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_PRESS_ERR() As String
        Get
            Return ResourceManager.GetString("T_STEP_PRESS_ERR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_PRESSCTRL_ERR() As String
        Get
            Return ResourceManager.GetString("T_STEP_PRESSCTRL_ERR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_SAMPLE_ERR() As String
        Get
            Return ResourceManager.GetString("T_STEP_SAMPLE_ERR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_SAMPLE_ERR1() As String
        Get
            Return ResourceManager.GetString("T_STEP_SAMPLE_ERR1", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_SAMPLE_ERR2() As String
        Get
            Return ResourceManager.GetString("T_STEP_SAMPLE_ERR2", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_SOAK_ERR1() As String
        Get
            Return ResourceManager.GetString("T_STEP_SOAK_ERR1", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_SOAK_ERR2() As String
        Get
            Return ResourceManager.GetString("T_STEP_SOAK_ERR2", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_SOAK_ERR3() As String
        Get
            Return ResourceManager.GetString("T_STEP_SOAK_ERR3", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_TEMP_ERR() As String
        Get
            Return ResourceManager.GetString("T_STEP_TEMP_ERR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_TIME_ERR1() As String
        Get
            Return ResourceManager.GetString("T_STEP_TIME_ERR1", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_TIME_ERR2() As String
        Get
            Return ResourceManager.GetString("T_STEP_TIME_ERR2", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_VENT_ERR() As String
        Get
            Return ResourceManager.GetString("T_STEP_VENT_ERR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP_WALLTEMP_ERR() As String
        Get
            Return ResourceManager.GetString("T_STEP_WALLTEMP_ERR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_STEP1_ON_CR() As String
        Get
            Return ResourceManager.GetString("T_STEP1_ON_CR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_TEMP_MISMATCH() As String
        Get
            Return ResourceManager.GetString("T_TEMP_MISMATCH", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_TEMPOFF_ERR() As String
        Get
            Return ResourceManager.GetString("T_TEMPOFF_ERR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_TEMPOFF_ERR1() As String
        Get
            Return ResourceManager.GetString("T_TEMPOFF_ERR1", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_TIME_ERR() As String
        Get
            Return ResourceManager.GetString("T_TIME_ERR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_TIME_ON_CR() As String
        Get
            Return ResourceManager.GetString("T_TIME_ON_CR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_WARN_HUMI_ERR() As String
        Get
            Return ResourceManager.GetString("T_WARN_HUMI_ERR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_WARN_PRESS_ERR() As String
        Get
            Return ResourceManager.GetString("T_WARN_PRESS_ERR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_WARN_TEMP_ERR() As String
        Get
            Return ResourceManager.GetString("T_WARN_TEMP_ERR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_WARN_WALLTEMP_ERR() As String
        Get
            Return ResourceManager.GetString("T_WARN_WALLTEMP_ERR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TAITL() As String
        Get
            Return ResourceManager.GetString("TAITL", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TEMP() As String
        Get
            Return ResourceManager.GetString("TEMP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TEMP_GRID() As String
        Get
            Return ResourceManager.GetString("TEMP_GRID", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TEMP_OFF() As String
        Get
            Return ResourceManager.GetString("TEMP_OFF", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TEMP_RAN() As String
        Get
            Return ResourceManager.GetString("TEMP_RAN", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TEMP_SET() As String
        Get
            Return ResourceManager.GetString("TEMP_SET", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TEMP_SETWARN() As String
        Get
            Return ResourceManager.GetString("TEMP_SETWARN", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TEMPSP() As String
        Get
            Return ResourceManager.GetString("TEMPSP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TIME() As String
        Get
            Return ResourceManager.GetString("TIME", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TIME_GRID() As String
        Get
            Return ResourceManager.GetString("TIME_GRID", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TIMEEDIT() As String
        Get
            Return ResourceManager.GetString("TIMEEDIT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TODO_ERROR() As String
        Get
            Return ResourceManager.GetString("TODO_ERROR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TS() As String
        Get
            Return ResourceManager.GetString("TS", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TSOFF() As String
        Get
            Return ResourceManager.GetString("TSOFF", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TSON() As String
        Get
            Return ResourceManager.GetString("TSON", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TSON_E() As String
        Get
            Return ResourceManager.GetString("TSON_E", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property UPPER() As String
        Get
            Return ResourceManager.GetString("UPPER", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property USUALCTRL() As String
        Get
            Return ResourceManager.GetString("USUALCTRL", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property VACUUMING() As String
        Get
            Return ResourceManager.GetString("VACUUMING", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property VENT() As String
        Get
            Return ResourceManager.GetString("VENT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property VER1() As String
        Get
            Return ResourceManager.GetString("VER1", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property VER2() As String
        Get
            Return ResourceManager.GetString("VER2", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property VER3() As String
        Get
            Return ResourceManager.GetString("VER3", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property WALLTEMP() As String
        Get
            Return ResourceManager.GetString("WALLTEMP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property WALLTEMP_OFF() As String
        Get
            Return ResourceManager.GetString("WALLTEMP_OFF", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property WALLTEMP_SET() As String
        Get
            Return ResourceManager.GetString("WALLTEMP_SET", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property WALLTEMP_SETWARN() As String
        Get
            Return ResourceManager.GetString("WALLTEMP_SETWARN", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property WALLTEMP1() As String
        Get
            Return ResourceManager.GetString("WALLTEMP1", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property WALLTEMP2() As String
        Get
            Return ResourceManager.GetString("WALLTEMP2", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property WALLTEMPSP() As String
        Get
            Return ResourceManager.GetString("WALLTEMPSP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property WARNABS() As String
        Get
            Return ResourceManager.GetString("WARNABS", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property WARNDETECT() As String
        Get
            Return ResourceManager.GetString("WARNDETECT", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property WARNDEV() As String
        Get
            Return ResourceManager.GetString("WARNDEV", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property WIND() As String
        Get
            Return ResourceManager.GetString("WIND", resourceCulture)
        End Get
    End Property
End Class
