Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Threading
Imports Microsoft.Win32

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helpers: every test body runs on one UI thread (the programs' default forms and settings are
''' shared), message boxes are answered as a user would, and settings files sit in the startup folder.
''' </summary>
Public Module Ui
    Private ReadOnly work As New BlockingCollection(Of Action)
    Private uiThread As Thread

    ''' <summary>Runs body on the UI thread and rethrows what it throws.</summary>
    Public Sub Run(ByVal body As Action)
        If uiThread Is Nothing Then
            uiThread = New Thread(Sub()
                                      For Each a As Action In work.GetConsumingEnumerable()
                                          a()
                                      Next
                                  End Sub) With {.IsBackground = True}
            uiThread.SetApartmentState(ApartmentState.STA)
            uiThread.Start()
        End If
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim()
            work.Add(Sub()
                         Try
                             body()
                         Catch ex As Exception
                             failure = ex
                         Finally
                             done.Set()
                         End Try
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Runs action; each message box it opens is answered with result. Returns the texts shown.</summary>
    Public Function Answering(ByVal result As DialogResult, ByVal action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim seen As New HashSet(Of Form)
        Dim t As New Windows.Forms.Timer With {.Interval = 20}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   If f.GetType().Name = "MessageBoxForm" AndAlso seen.Add(f) Then
                                       texts.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                                       f.DialogResult = result
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return texts
    End Function

    ''' <summary>Runs action; when a form of type T shows (a dialog it opens), look is called on it once and must close it.</summary>
    Public Sub Meeting(Of T As Form)(ByVal look As Action(Of T), ByVal action As Action)
        Dim tm As New Windows.Forms.Timer With {.Interval = 20}
        AddHandler tm.Tick, Sub()
                                Dim f As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible)
                                If f IsNot Nothing Then
                                    tm.Stop()
                                    look(f)
                                End If
                            End Sub
        tm.Start()
        Try
            action()
        Finally
            tm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs action; each file dialog it opens is given the next of fileNames and confirmed, as a user
    ''' types a name and clicks Open or Save (through Mono's dialog's own handler).
    ''' </summary>
    Public Sub Choosing(ByVal fileNames As String(), ByVal action As Action)
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim names As New Queue(Of String)(fileNames)
        Dim seen As New HashSet(Of Form)
        Dim t As New Windows.Forms.Timer With {.Interval = 20}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   If f.GetType().Name = "DialogForm" AndAlso f.Visible AndAlso seen.Add(f) Then
                                       Dim dlg As Object = f.GetType().GetField("owner", flags).GetValue(f)
                                       CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dlg), ComboBox).Text = names.Dequeue()
                                       GetType(FileDialog).GetMethod("OnClickOpenSaveButton", flags).Invoke(dlg, {Nothing, EventArgs.Empty})
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Xunit.Assert.Empty(names)
    End Sub

    Private registrySaved As Date

    ''' <summary>
    ''' Sets a value under HKCU (an Integer is a DWORD). Mono saves a written key 3 s later on a System.Threading.Timer that nothing can
    ''' stop, and one that fires while the runner unloads the test domain can hang the unload; so the unload
    ''' first waits until the last of those saves has run.
    ''' </summary>
    Public Sub SetRegistryValue(ByVal key As String, ByVal name As String, ByVal value As Object)
        Using k As RegistryKey = Registry.CurrentUser.CreateSubKey(key)
            k.SetValue(name, value)
        End Using
        If registrySaved = Date.MinValue Then
            AddHandler AppDomain.CurrentDomain.DomainUnload, Sub()
                                                                 Dim left As TimeSpan = registrySaved - Now
                                                                 If left > TimeSpan.Zero Then Thread.Sleep(left)
                                                             End Sub
        End If
        registrySaved = Now.AddSeconds(4)
    End Sub

    ''' <summary>Lets queued window messages and timers run for the given time.</summary>
    Public Sub Pump(ByVal milliseconds As Integer)
        Dim until As Date = Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While Now < until
    End Sub

    ''' <summary>The INIT folder beside the programs, as their Startup creates it.</summary>
    Public Function InitFolder() As String
        Dim folder As String = IO.Path.Combine(Application.StartupPath, "INIT")
        IO.Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>
    ''' Raises the document's PrintPage for each page on an A4 landscape bitmap at 100 dpi, as a print
    ''' controller would: Mono prints only to an installed printer, and there is none here.
    ''' </summary>
    Public Function PrintPages(ByVal doc As Printing.PrintDocument) As List(Of Bitmap)
        Dim pages As New List(Of Bitmap)
        Dim e As Printing.PrintPageEventArgs
        Do
            pages.Add(New Bitmap(1169, 827))
            Dim g As Graphics = Graphics.FromImage(pages(pages.Count - 1))
            g.Clear(Color.White)
            e = New Printing.PrintPageEventArgs(g, New Rectangle(25, 25, 1119, 777), New Rectangle(0, 0, 1169, 827), Nothing)
            CallPrivate(doc, "OnPrintPage", e)
        Loop While e.HasMorePages AndAlso pages.Count < 20
        Return pages
    End Function

    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function
End Module
