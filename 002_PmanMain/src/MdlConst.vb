Imports System.IO
Imports System.Reflection
Imports System.Resources

Module MdlConst
    ''' <summary>
    ''' Default language, equal to enmLANG.Japanese; used when the stored value is not numeric.
    ''' </summary>
    Public Const gc_lngLang_Def As Long = 0

    '文字の定数
    Public Const gc_PatternManagerMain As String = "PmanMain.exe"   'メインスレッドアプリケーション名
    Public Const gc_Programmer As String = "P-Editor.exe"           'パターンプログラマー
    Public Const gc_Logviewer As String = "P-Viewer.exe"            'ロギング情報表示プログラム
    Public Const gc_Pman As String = "P-man"                    'パターンプログラマー
    Public Const gc_PatternManager As String = "Pman.exe"           'パターン管理アプリケーション

    ' 起動コマンドの定数
    Public Enum enmCMD As Long
        Program                         'パターンプログラム実行（0）
        Log                             'ログ表示（1）
    End Enum

    '言語の定数
    Public Enum enmLANG As Long
        Japanese                        '日本語（0）
        English                         '英語（1）
        Other                           'その他（2）
    End Enum

    Public asm As Object = Assembly.GetExecutingAssembly
    ''' <summary>
    ''' Declared As Object, so getString is bound at run time and a misspelled key or member fails
    ''' only when reached. For an assembly named PmanMain the base name is "PmanMain.PmanMain".
    ''' </summary>
    Public rm As Object = New ResourceManager(asm.GetName.Name + "." & asm.GetName.Name.ToString, asm)
    Public g_Title As String

    ''' <summary>
    ''' Each settings file sits in INIT under the startup folder, e.g. PmanMain.exe gives
    ''' INIT\PmanMain.ini.
    ''' </summary>
    Public g_PrgInit As New InitFile(Application.StartupPath & "\INIT\" & gc_PatternManagerMain.Replace(".exe", ".ini")) 'パターンマネージャー
    Public g_PrgInitEditor As New InitFile(Application.StartupPath & "\INIT\" & gc_Programmer.Replace(".exe", ".ini"))                   'パターンプログラマー
    Public g_PrgInitViewer As New InitFile(Application.StartupPath & "\INIT\" & gc_Logviewer.Replace(".exe", ".ini"))                            'ロギング情報表示プログラム

    'アプリケーションが起動されたフォルダ取得
    Public g_AppPath As String = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
    Public gc_Path As String = Application.StartupPath

    ''' <summary>
    ''' The running processes of a program, by its name without ".exe". Under Mono a managed program
    ''' runs as mono (or mono-sgen), so such a process is matched by the program file it runs.
    ''' </summary>
    Public Function GetProcessesByName(ByVal name As String) As Process()
        Dim found As New List(Of Process)
        For Each p As Process In Process.GetProcesses()
            Try
                Dim args As String() = {p.ProcessName}
                If p.ProcessName.StartsWith("mono") Then args = IO.File.ReadAllText("/proc/" & p.Id & "/cmdline").Replace("\", "/").Split(ChrW(0))
                If args.Any(Function(a) String.Equals(IO.Path.GetFileNameWithoutExtension(a), name, StringComparison.OrdinalIgnoreCase)) Then found.Add(p)
            Catch ex As Exception
                ' The process ended while it was looked at.
            End Try
        Next
        Return found.ToArray()
    End Function

End Module
