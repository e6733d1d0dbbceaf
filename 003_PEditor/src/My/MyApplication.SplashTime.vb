' Before the base initialization runs, this sets a four-second minimum display time for the
' application's splash screen, then returns the base result.
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.Win32
Imports System
Imports P_Editor.Module1

Namespace My

    Partial Class MyApplication
        Protected Overrides Function OnInitialize(ByVal commandLineArgs As System.Collections.ObjectModel.ReadOnlyCollection(Of String)) As Boolean
            ' The value is in milliseconds. It is set before the base call so that it is in effect
            ' when the framework shows the splash screen during initialization.
            Me.MinimumSplashScreenDisplayTime = 4000

            Return MyBase.OnInitialize(commandLineArgs)
        End Function
    End Class

End Namespace
