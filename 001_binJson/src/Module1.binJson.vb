''' <summary>
''' The converter's part of Module1, as fbinJson calls it: the program being converted, the
''' language, the chamber table, and the editor's .pgm reader and writer and clsJson's conversion
''' in the converter's forms.
''' </summary>
Partial Public Module Module1
    ''' <summary>The program being converted, read from a .pgm or filled from a JSON.</summary>
    Public g_PgmData As g_StruPgmData
    ''' <summary>End-mode names by mode number, set by fbinJson_Load.</summary>
    Public g_EndMode() As String
    ''' <summary>The language of the captions: 0 Japanese, 1 English.</summary>
    Public CurrentLangID As Integer
    ''' <summary>mkChamberTable's settings, by chamber type (ThermoHygro, Oven, Cold).</summary>
    Public g_ChamberTable(enmPGDATA_TYPE.Cold) As PRG_Init

    ''' <summary>
    ''' Points rm at binJson.binJson (0, and any other value) or binJson.binJson_en (1), through
    ''' InitFile.SetLanguage.
    ''' </summary>
    Public Sub SetLanguage(ByVal lngLang As Integer)
        CurrentLangID = lngLang
        g_PrgInit.PrgInit.lngLang = lngLang
        g_PrgInit.SetLanguage()
    End Sub

    ''' <summary>
    ''' The settings SaveProgramV writes a converted program with, one for each chamber type a JSON
    ''' style stands for (clsJson: STD thermo-hygrostat, VAC oven, TSA cold chamber): the settings
    ''' file's, as a user program with every time signal, with the chamber's type, humidity for the
    ''' thermo-hygrostat and pressure for the oven.
    ''' </summary>
    Public Sub mkChamberTable()
        For lngType As Long = enmPGDATA_TYPE.ThermoHygro To enmPGDATA_TYPE.Cold
            g_ChamberTable(lngType) = g_PrgInit.PrgInit.Clone
            With g_ChamberTable(lngType)
                .lngType = lngType
                .lngPrgDataType = 0
                .strTS = TSIntToStr(gc_lngTS_All, True, gc_lngTS_All)
                .lngHumi = If(lngType = enmPGDATA_TYPE.ThermoHygro, 1, 0)
                .lngPress = If(lngType = enmPGDATA_TYPE.Oven, 1, 0)
            End With
        Next
    End Sub

    ''' <summary>
    ''' Load_Binnay_PRG as a temporary load (flgTmp): there is no editor form to clear, and the
    ''' program is only read.
    ''' </summary>
    Public Function Load_Binnay_PRG(ByVal strFileName As String, ByRef PgmData As g_StruPgmData) As enmPGREAD
        Return Load_Binnay_PRG(Nothing, strFileName, PgmData, True)
    End Function

    ''' <summary>
    ''' SaveProgramV; flgTmp (as in Load_Binnay_PRG) True saves outside the editor, whose start alone
    ''' makes the g_Json that writes a .json name, so it is made here when missing.
    ''' </summary>
    Public Function SaveProgramV(ByRef PgmData As g_StruPgmData, ByVal flgTmp As Boolean) As Boolean
        If flgTmp AndAlso g_Json Is Nothing Then g_Json = New clsJson
        Return SaveProgramV(PgmData)
    End Function

    ''' <summary>
    ''' Converts the program with clsJson's own routines (those Write_Json_PRG uses), laid out for
    ''' JsonPxxAccessor's writer: steps from index 0 (the routines fill them from 1), and v_steps the
    ''' same steps, where that writer reads the members of VAC and of every style but STD. False for
    ''' a chamber type that is not STD, VAC or TSA.
    ''' </summary>
    Public Function BtoJ(ByRef PgmData As g_StruPgmData, ByRef jsonData As JsonPxx) As Boolean
        jsonData = New JsonPxx
        If Not New clsJson().Dataset_BtoJ(PgmData, jsonData) Then Return False
        jsonData.steps = If(jsonData.steps, New JsonPxxStep() {Nothing}).Skip(1).ToArray
        jsonData.v_steps = jsonData.steps
        Return True
    End Function

    ''' <summary>
    ''' The inverse of BtoJ (clsJson.Dataset_JtoB), from a JSON as JsonPxxAccessor reads it. False
    ''' when the JSON could not be read (JsonPxxFromFile leaves Nothing) or is not one of the three
    ''' styles.
    ''' </summary>
    Public Function JtoB(ByRef jsonData As JsonPxx, ByRef PgmData As g_StruPgmData) As Boolean
        Return New clsJson().Dataset_JtoB(jsonData, PgmData)
    End Function
End Module
