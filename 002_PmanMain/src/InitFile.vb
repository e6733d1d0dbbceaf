' Keeps the program's settings object, loads its language number from an INI-style file through
' the inherited Win32 profile calls, writes that number back, turns it into the shared resource
' manager and brings a form to the front. The constructor remembers the file path so
' SaveInit_LanguageInf can reuse it when called without one. SetLanguage reads only lngLang, so it
' must run after that field is set.
Partial Public Class InitFile
    Inherits Win32Api
    ''' <summary>
    ''' Holds the settings in use; the constructor overwrites the language (and, where a part
    ''' loads them, its other settings) and leaves the rest as built here.
    ''' </summary>
    Private objPRGinit As New PRG_Init(New String(25) {})
    Private strFileName As String

    ''' <summary>
    ''' An empty path skips all reading, leaves the language as built, and makes a later save
    ''' without a path return False.
    ''' </summary>
    Public Sub New(Optional ByVal strFile As String = "")
        strFileName = strFile
        If strFile <> "" Then
            Dim work As New System.Text.StringBuilder
            work.Capacity = 256
            ' "0" comes back when the section or key is absent; a non-numeric value falls back to
            ' 0 below.
            GetPrivateProfileString("LanguageInf", "Language", CLng(0).ToString, work, work.Capacity, strFile)
            If IsNumeric(work.ToString) Then
                objPRGinit.lngLang = CType(work.ToString, Integer)
            Else
                objPRGinit.lngLang = CLng(0)
            End If
            ' A partial method with no body in another part compiles away, so this call then does
            ' nothing.
            LoadSettings(strFile)
        End If
    End Sub

    ''' <summary>Reads the rest of the settings where the part holds them (the editor's values).</summary>
    Partial Private Sub LoadSettings(ByVal strFile As String)
    End Sub

    Public Property PrgInit() As PRG_Init
        Get
            Return (objPRGinit)
        End Get
        Set(ByVal value As PRG_Init)
            objPRGinit = value
        End Set
    End Property
    ''' <summary>
    ''' ByRef means an empty argument is filled with the constructor's path and the caller sees it.
    ''' The result is True only when the Win32 write returns nonzero.
    ''' </summary>
    Public Function SaveInit_LanguageInf(Optional ByRef strFile As String = "") As Boolean
        SaveInit_LanguageInf = False
        If strFile = "" Then
            If strFileName <> "" Then
                strFile = strFileName
            Else
                Exit Function
            End If
        End If

        Dim strSection As String = "LanguageInf"
        Dim strWork As String = objPRGinit.lngLang.ToString
        If WritePrivateProfileString(strSection, "Language", strWork, strFile) <> 0 Then
            SaveInit_LanguageInf = True
        End If

    End Function

    Public Sub SetLanguage()
        Dim LangDst As String
        ' 1 selects the "_en" resource set; 0 and every other number use the base set.
        Select Case objPRGinit.lngLang
            Case 0
                LangDst = "." & MdlConst.asm.GetName.Name.ToString 'siryo
            Case 1
                LangDst = "." & MdlConst.asm.GetName.Name.ToString & "_en"
            Case Else
                LangDst = "." & MdlConst.asm.GetName.Name.ToString 'siryo
        End Select
        ' Example: assembly "A-B" with language 1 gives base name "A_B.A-B_en", because only the
        ' first copy has dashes replaced. The shared MdlConst.rm is replaced.
        MdlConst.rm = New Resources.ResourceManager(MdlConst.asm.GetName.Name.Replace("-", "_") + LangDst, _
                                      MdlConst.asm)
    End Sub

#Region "add @ 07-02-21(2.5.17).latest version "
    Public Sub ActivateForm(Optional ByVal frm As Form = Nothing)
        If frm Is Nothing Then frm = FrmPatternManager
        Dim hwnd As IntPtr
        Dim PidA, PidB As Integer
        ' The return value is the foreground window's thread id; PidB only receives its process
        ' id.
        hwnd = GetForegroundWindow()

        PidB = IntPtr.Zero.ToInt32
        PidA = GetWindowThreadProcessId(hwnd, PidB)

        hwnd = frm.Handle
        PidB = 0
        Dim frmPid As Integer = GetWindowThreadProcessId(hwnd, PidB)

        ' Joining the form's thread input to the foreground thread lets Activate take focus from
        ' another program's window; the link is dropped straight after.
        AttachThreadInput(frmPid, PidA, True)
        frm.Activate()
        AttachThreadInput(frmPid, PidA, False)
    End Sub
#End Region
End Class
