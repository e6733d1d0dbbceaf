Imports System.ComponentModel

Imports System.Globalization
Imports System.Reflection
Imports System.Resources


<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class PmanMain
    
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
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("PmanMain.PmanMain", GetType(PmanMain).Assembly)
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
    
    Friend Shared ReadOnly Property CANCEL() As String
        Get
            Return ResourceManager.GetString("CANCEL", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property FONT_DEF() As String
        Get
            Return ResourceManager.GetString("FONT_DEF", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property FUNC() As String
        Get
            Return ResourceManager.GetString("FUNC", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property LOG() As String
        Get
            Return ResourceManager.GetString("LOG", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property M_CONV() As String
        Get
            Return ResourceManager.GetString("M_CONV", resourceCulture)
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
    
    Friend Shared ReadOnly Property M_FUNC() As String
        Get
            Return ResourceManager.GetString("M_FUNC", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property M_HELP() As String
        Get
            Return ResourceManager.GetString("M_HELP", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property M_LANG_E() As String
        Get
            Return ResourceManager.GetString("M_LANG_E", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property M_LANG_J() As String
        Get
            Return ResourceManager.GetString("M_LANG_J", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property M_LANGUAGE() As String
        Get
            Return ResourceManager.GetString("M_LANGUAGE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property M_LOG() As String
        Get
            Return ResourceManager.GetString("M_LOG", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property M_MONITOR() As String
        Get
            Return ResourceManager.GetString("M_MONITOR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property M_PROGRAM() As String
        Get
            Return ResourceManager.GetString("M_PROGRAM", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property M_TOOL() As String
        Get
            Return ResourceManager.GetString("M_TOOL", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property M_VER() As String
        Get
            Return ResourceManager.GetString("M_VER", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MONITOR() As String
        Get
            Return ResourceManager.GetString("MONITOR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property OK_F() As String
        Get
            Return ResourceManager.GetString("OK_F", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property PROGRAM() As String
        Get
            Return ResourceManager.GetString("PROGRAM", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_LANGUAGE_CHG() As String
        Get
            Return ResourceManager.GetString("T_LANGUAGE_CHG", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_START_L_ERR() As String
        Get
            Return ResourceManager.GetString("T_START_L_ERR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property T_START_P_ERR() As String
        Get
            Return ResourceManager.GetString("T_START_P_ERR", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TITLE() As String
        Get
            Return ResourceManager.GetString("TITLE", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TITLE_L() As String
        Get
            Return ResourceManager.GetString("TITLE_L", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_EDITOR_1() As String
        Get
            Return ResourceManager.GetString("TT_EDITOR_1", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_FUNCTION_1() As String
        Get
            Return ResourceManager.GetString("TT_FUNCTION_1", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_FUNCTION_2() As String
        Get
            Return ResourceManager.GetString("TT_FUNCTION_2", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_LOG_1() As String
        Get
            Return ResourceManager.GetString("TT_LOG_1", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_MONITOR_1() As String
        Get
            Return ResourceManager.GetString("TT_MONITOR_1", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_MONITOR_2() As String
        Get
            Return ResourceManager.GetString("TT_MONITOR_2", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TT_MONITOR_3() As String
        Get
            Return ResourceManager.GetString("TT_MONITOR_3", resourceCulture)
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
End Class
