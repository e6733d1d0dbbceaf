Imports Xunit
Imports PmanMain

''' <summary>The launcher, PmanMain: its window, settings and jobs.</summary>
Public Class PmanMainTests

    Private Shared Function IniPath(ByVal name As String) As String
        Return IO.Path.Combine(InitFolder(), name & ".ini")
    End Function

    ''' <summary>Starts the language as the program does: settings file, then the resource set.</summary>
    Private Shared Sub StartWithLanguage(ByVal lang As Integer)
        IO.File.WriteAllText(IniPath("PmanMain"), "[LanguageInf]" & vbLf & "Language=" & lang & vbLf)
        MdlConst.g_PrgInit = New InitFile(IniPath("PmanMain"))
        MdlConst.g_PrgInit.SetLanguage()
        MdlConst.g_Title = "TITLE_L"
    End Sub

    <Fact>
    Public Sub Window_ShowsJapaneseCaptions_AndEnglishWithLanguage1()
        Run(Sub()
                For Each c In {New With {.Lang = 0, .Pgm = "エディタ", .Menu = "ファイル(&F)"}, New With {.Lang = 1, .Pgm = "Editor", .Menu = "File(&F)"}}
                    StartWithLanguage(c.Lang)
                    Using frm As New FrmPatternManager()
                        frm.Show()
                        Assert.Equal(c.Pgm, frm.cmdPgm.Text)
                        Assert.Equal(c.Menu, frm.tsmFile.Text)
                        Assert.Equal(c.Lang = 0, Not frm.tsmLanguage_J.Enabled)
                    End Using
                Next
                StartWithLanguage(0)
            End Sub)
    End Sub
End Class
