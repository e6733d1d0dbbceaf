Imports P_Editor
Imports P_Editor.Module1

''' <summary>Program files for the editor's tests, written and opened by the editor's own code.</summary>
Friend Module EditorFiles

    ''' <summary>A path in a scratch folder, with no file there yet.</summary>
    Function Scratch(ByVal name As String) As String
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "PEditorTests")
        IO.Directory.CreateDirectory(folder)
        Dim path As String = IO.Path.Combine(folder, name)
        IO.File.Delete(path)
        Return path
    End Function

    ''' <summary>
    ''' A two-step program of the chamber type (25.0 for 0000:10:00, then 80.0 for 0001:30:00, with humidity
    ''' 50 and 85), saved by SaveProgramV as the editors save it, with a new user's settings of that chamber type.
    ''' </summary>
    Function WriteProgram(ByVal type As enmPGDATA_TYPE, Optional ByVal name As String = Nothing) As String
        Dim pgm As New g_StruPgmData
        PgmClser(pgm)
        ' A new user's settings, as the editor that saves the program has them (other tests change them).
        g_PrgInit.PrgInit = New PRG_Init(New String() {})
        g_PrgInit.PrgInit.lngType = type
        pgm.strPgmNameFull = Scratch(If(name, "type" & CInt(type) & ".pgm"))
        ' Times as the editors show them, the hours padded to the longest time the file allows.
        Dim h As String = "000"
        pgm.str_Data(1, enmPGDATA.Temp) = "25.0" : pgm.str_Data(1, enmPGDATA.Humi) = "50" : pgm.str_Data(1, enmPGDATA.Time) = h & "0:10:00"
        pgm.str_Data(2, enmPGDATA.Temp) = "80.0" : pgm.str_Data(2, enmPGDATA.Humi) = "85" : pgm.str_Data(2, enmPGDATA.Time) = h & "1:30:00"
        Xunit.Assert.True(SaveProgramV(pgm))
        Return pgm.strPgmNameFull
    End Function

    ''' <summary>
    ''' Opens the file through the file navigator, as a user does; the settings dialog that follows each
    ''' open is answered by answer (Cancel when none is given).
    ''' </summary>
    Function OpenProgram(ByVal file As String, Optional ByVal answer As Action(Of FrmInit) = Nothing) As enmPGDATA_TYPE
        Dim result As enmPGDATA_TYPE
        Meeting(Of FrmInit)(If(answer, Sub(f) f.cmd_Cancel.PerformClick()),
                            Sub() result = P_Editor.My.MyProject.Forms.frm_FileNavi.fileOpen(Nothing, EventArgs.Empty, file))
        Return result
    End Function
End Module
