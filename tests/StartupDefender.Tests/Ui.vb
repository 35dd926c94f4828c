Imports System.Reflection
Imports System.Threading
Imports Startup_Defender

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's main window on one thread with a message loop, as the program does, and
''' lets the tests act on it from their own thread. The registry is Mono's files in the folders
''' that the README's test command gives HOME and MONO_REGISTRY_PATH.
''' </summary>
Friend NotInheritable Class Ui
    Public Const RunKey As String = "Software\Microsoft\Windows\CurrentVersion\Run"
    Public Shared ReadOnly Temp As String = Path.Combine(Path.GetTempPath(), "sd-tests-" & Guid.NewGuid.ToString("N"))
    Public Shared ReadOnly StartupFolder As String = Path.Combine(Temp, "Start Menu/Programs/Startup")
    Private Shared Invoker As Control
    Private Shared Failure As Exception

    Shared Sub New()
        If Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH") Is Nothing Then
            Throw New InvalidOperationException("Run the tests with the README's command: it keeps the registry in a temporary folder.")
        End If
        File.Delete(Path.Combine(Application.StartupPath, "BanPrc.dat"))
        Directory.CreateDirectory(StartupFolder)
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders")
            key.SetValue("Common Start Menu", Path.Combine(Temp, "Start Menu"))
        End Using
    End Sub

    'Starts the window's thread; outside the type's initializer, which the thread would wait for.
    Private Shared Sub StartWindowThread()
        Dim ready As New ManualResetEvent(False)
        Dim loopThread As New Thread(Sub()
                                         Invoker = New Control
                                         Dim handle As IntPtr = Invoker.Handle
                                         ready.Set()
                                         Application.Run(Main)
                                     End Sub)
        loopThread.IsBackground = True
        loopThread.SetApartmentState(ApartmentState.STA)
        loopThread.Start()
        ready.WaitOne()
        'The thread ends before the runner unloads the tests, whose unload would cut off its painting.
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub()
                                                             Invoker.Invoke(New MethodInvoker(AddressOf Application.ExitThread))
                                                             loopThread.Join()
                                                         End Sub
    End Sub

    'The main window: the program's default instance of Form1. Only for use on the window's thread.
    Public Shared ReadOnly Property Main As Form1
        Get
            Return Startup_Defender.My.MyProject.Forms.Form1
        End Get
    End Property

    'Runs work on the window's thread and returns its result; a window that work leaves open fails it.
    Public Shared Function [Get](Of T)(ByVal work As Func(Of T)) As T
        If Invoker Is Nothing Then StartWindowThread()
        Dim call_ As IAsyncResult = Invoker.BeginInvoke(work)
        If Not call_.AsyncWaitHandle.WaitOne(20000) Then Throw New TimeoutException("The window's thread is held, by a dialog perhaps.")
        Dim result As T = CType(Invoker.EndInvoke(call_), T)
        If Failure IsNot Nothing Then
            Dim failed As Exception = Failure
            Failure = Nothing
            Throw New InvalidOperationException("Work started earlier failed.", failed)
        End If
        Return result
    End Function

    Public Shared Sub Run(ByVal work As Action)
        [Get](Function()
                  work()
                  Return True
              End Function)
    End Sub

    'Starts work that opens a modal window, and does not wait for it; the next call reports its failure.
    Public Shared Sub Start(ByVal work As Action)
        If Invoker Is Nothing Then StartWindowThread()
        Invoker.BeginInvoke(Sub()
                                Try
                                    work()
                                Catch ex As Exception
                                    Failure = ex
                                End Try
                            End Sub)
    End Sub

    Public Shared Sub WaitUntil(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 15)
        Dim limit As DateTime = DateTime.Now.AddSeconds(seconds)
        Do Until [Get](condition)
            If DateTime.Now > limit Then Throw New TimeoutException("Waited " & seconds & " s in vain.")
            Thread.Sleep(100)
        Loop
    End Sub

    'Waits for an open window of type T and returns it.
    Public Shared Function OpenForm(Of T As Form)() As T
        Dim found As T = Nothing
        WaitUntil(Function()
                      found = Application.OpenForms.OfType(Of T).FirstOrDefault()
                      Return found IsNot Nothing
                  End Function)
        Return found
    End Function

    Public Shared Function IsOpen(Of T As Form)() As Boolean
        Return [Get](Function() Application.OpenForms.OfType(Of T).Any())
    End Function

    'Waits for a message box, closes it and returns its message.
    Public Shared Function CloseMessage() As String
        Dim box As Form = Nothing
        WaitUntil(Function()
                      box = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType.Name = "MessageBoxForm")
                      Return box IsNot Nothing
                  End Function)
        Return [Get](Function()
                         box.Close()
                         Return CStr(box.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                     End Function)
    End Function

    'A list's rows as "name|command|location|type".
    Public Shared Function Rows(ByVal list As Func(Of ListView)) As String()
        Return [Get](Function() list().Items.Cast(Of ListViewItem).Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))).ToArray())
    End Function

    Public Shared Sub SetValue(ByVal hive As RegistryKey, ByVal key As String, ByVal name As String, ByVal data As String)
        Using opened As RegistryKey = hive.CreateSubKey(key)
            opened.SetValue(name, data)
        End Using
    End Sub

    Public Shared Function HasValue(ByVal hive As RegistryKey, ByVal key As String, ByVal name As String) As Boolean
        Using opened As RegistryKey = hive.OpenSubKey(key)
            Return opened IsNot Nothing AndAlso opened.GetValue(name) IsNot Nothing
        End Using
    End Function

    'Empties the startup places, stops the monitor and shows the Startup tab, so that each test
    'starts from nothing.
    Public Shared Sub Reset()
        For Each place As String In {RunKey, RunKey & "Once"}
            Registry.LocalMachine.DeleteSubKeyTree(place, False)
            Registry.CurrentUser.DeleteSubKeyTree(place, False)
        Next
        Registry.Users.DeleteSubKeyTree(".DEFAULT\" & RunKey, False)
        For Each item As String In Directory.GetFiles(StartupFolder)
            File.Delete(item)
        Next
        Run(Sub()
                Main.TabControl1.SelectedIndex = 0
                Main.ToolStripButton7.PerformClick()
                Main.ListBox1.Items.Clear()
                For Each extra As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot Main).ToArray()
                    extra.Close()
                Next
                Main.ToolStripButton1.PerformClick()
            End Sub)
    End Sub

    'Selects a row of a list as a click does.
    Public Shared Sub SelectRow(ByVal list As Func(Of ListView), ByVal text As String)
        Run(Sub() list().Items.Cast(Of ListViewItem).First(Function(i) i.Text = text).Selected = True)
    End Sub
End Class
