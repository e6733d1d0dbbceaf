''' <summary>
''' The editor's part of InitFile: every one of PRG_Init's 40 positional values is read from the
''' settings file (INIT\P-Editor.ini) and written back to it, each under its own section and under
''' its field name; PrgInitOrign keeps the settings as last loaded or saved.
''' </summary>
Partial Public Class InitFile
    Private objPRGinitOrign As PRG_Init

    ''' <summary>Field names in PRG_Init's positional order (the index of its constructor's array).</summary>
    Private Shared ReadOnly InitKeys As String() = {
        "lngTempMin", "lngTempMax", "lngHumiMin", "lngHumiMax", "lngHumi", "lngRef", "lngRefCnt", "strTS",
        "lngSample", "sngWarnTempMin", "sngWarnTempMax", "lngWarnHumiMin", "lngWarnHumiMax", "lngWind",
        "lngHeater", "lngDehu", "lngSubHu", "lngAutoDrain", "lngPrgDataType", "lngDspTempMin", "lngDspTempMax",
        "lngDspHumiMin", "lngDspHumiMax", "lngGridTemp", "lngGridHumi", "intGridTime", "lngCurInfPos_X",
        "lngCurInfPos_Y", "strFileDialogDir", "lngLang", "lngPressMin", "lngPressMax", "lngWarnPressMin",
        "lngWarnPressMax", "lngPress", "lngDspPressMin", "lngDspPressMax", "intGridPress", "lngCompact", "lngCngRate"}

    ''' <summary>The section each value is kept in: graph display, file dialog, language, or the settings.</summary>
    Private Shared Function InitSection(ByVal i As Integer) As String
        Select Case i
            Case 19 To 27, 35 To 37
                Return "GraphInf"
            Case 28
                Return "FileDialogInf"
            Case 29
                Return "LanguageInf"
            Case Else
                Return "InitInf"
        End Select
    End Function

    Public Property PrgInitOrign() As PRG_Init
        Get
            Return (objPRGinitOrign)
        End Get
        Set(ByVal value As PRG_Init)
            objPRGinitOrign = value
        End Set
    End Property

    ''' <summary>Reads every value; a missing file, section or key leaves that value at PRG_Init's default.</summary>
    Private Sub LoadSettings(ByVal strFile As String)
        Dim values(InitKeys.Length - 1) As String
        Dim work As New System.Text.StringBuilder(256)
        For i As Integer = 0 To InitKeys.Length - 1
            Dim key As String = If(i = 29, "Language", InitKeys(i))
            GetPrivateProfileString(InitSection(i), key, "", work, work.Capacity, strFile)
            values(i) = work.ToString
        Next
        objPRGinit = New PRG_Init(values)
        objPRGinitOrign = objPRGinit.Clone
    End Sub

    ''' <summary>Writes the values of one section; an empty file name uses the constructor's file.</summary>
    Private Function SaveSection(ByVal strSection As String, ByRef strFile As String) As Boolean
        If strFile = "" Then strFile = strFileName
        If strFile = "" Then Return False
        SaveSection = True
        For i As Integer = 0 To InitKeys.Length - 1
            If InitSection(i) = strSection Then
                Dim value As Object = GetType(PRG_Init).GetField(InitKeys(i)).GetValue(objPRGinit)
                If WritePrivateProfileString(strSection, InitKeys(i), If(value, "").ToString, strFile) = 0 Then SaveSection = False
            End If
        Next
    End Function

    Public Function SaveInit(Optional ByRef strFile As String = "") As Boolean
        Return SaveSection("InitInf", strFile)
    End Function

    Public Function SaveInit_GraphInf(Optional ByRef strFile As String = "") As Boolean
        Return SaveSection("GraphInf", strFile)
    End Function

    Public Function SaveInit_FileDialogInf(Optional ByRef strFile As String = "") As Boolean
        Return SaveSection("FileDialogInf", strFile)
    End Function
End Class
