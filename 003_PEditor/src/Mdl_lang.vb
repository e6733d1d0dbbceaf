Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Globalization
Imports System.Threading

Module mdl_Lang
    Public ENGcultures As CultureInfo
    Public JPNcultures As CultureInfo

    ''' <summary>
    ''' Scans every installed culture and keeps the ones whose LCID reads "9" and "17";
    ''' SetCurrentUICulture reads these fields, so this must run first or they stay Nothing.
    ''' </summary>
    Public Sub GetCultureInfo()
        Dim cultures As CultureInfo() = CultureInfo.GetCultures(CultureTypes.AllCultures)

        For Each _culture As CultureInfo In cultures
            If _culture.LCID.ToString() = "9" Then
                ENGcultures = _culture

            ElseIf _culture.LCID.ToString() = "17" Then
                JPNcultures = _culture
            End If
        Next
    End Sub

    ''' <summary>
    ''' Maps 0 to JPNcultures and 1 to ENGcultures on the calling thread only, and any other value
    ''' changes nothing yet returns True. If the assignment throws, JPNcultures is set and False is
    ''' returned.
    ''' </summary>
    Public Function SetCurrentUICulture(ByVal pLang As Integer) As Boolean

        Try

            Select Case pLang

                Case 0
                    Thread.CurrentThread.CurrentUICulture = JPNcultures

                Case 1
                    Thread.CurrentThread.CurrentUICulture = ENGcultures

            End Select

            Return True

        Catch ex As Exception

            Thread.CurrentThread.CurrentUICulture = JPNcultures

            SetCurrentUICulture = False

            Exit Function

        End Try

    End Function
End Module
