Option Strict On
Option Explicit On


Namespace My.Resources

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("PmanMain.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property ERC200M() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ERC200M"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property P_Editor() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("P_Editor"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property P_Monitor() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("P_Monitor"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property P_Setting() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("P_Setting"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property P_Viewer() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("P_Viewer"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
