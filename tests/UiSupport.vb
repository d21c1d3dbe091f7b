Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading
Imports Dordatec

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's code as the program runs it: its shipped files beside the executable that
''' hosts the tests (Application.StartupPath), the default forms on one STA thread with a message
''' loop, and the dialogs it opens answered as the test says.
''' </summary>
Public Class Ui
    Public Shared ReadOnly Startup As String = Application.StartupPath
    Private Shared ReadOnly Shipped As String = Path.GetDirectoryName(GetType(MainForm).Assembly.Location)
    Private Shared ReadOnly Handlers As New List(Of KeyValuePair(Of Type, Action(Of Form)))
    Private Shared ReadOnly Seen As New HashSet(Of Form)
    ''' <summary>The text of each message box shown, in order.</summary>
    Public Shared ReadOnly Messages As New List(Of String)
    ''' <summary>Answers for the next message boxes; when empty, a box gets its first button.</summary>
    Public Shared ReadOnly MessageAnswers As New Queue(Of DialogResult)

    ''' <summary>The shipped files as they ship, no papers, no trial account, no handlers.</summary>
    Public Shared Sub Fresh()
        For Each name As String In {"config.xml", "genxml.dll", "sim.dll", "viewer.dll"}
            File.Copy(Path.Combine(Shipped, name), Path.Combine(Startup, name), True)
        Next
        For Each dir As String In {"template", "plugins", "Tesseract"}
            For Each f As String In Directory.GetFiles(Path.Combine(Shipped, dir), "*", SearchOption.AllDirectories)
                Dim target As String = Path.Combine(Startup, f.Substring(Shipped.Length + 1))
                Directory.CreateDirectory(Path.GetDirectoryName(target))
                File.Copy(f, target, True)
            Next
        Next
        If Directory.Exists(Path.Combine(Startup, "questionaire")) Then Directory.Delete(Path.Combine(Startup, "questionaire"), True)
        File.Delete(Path.Combine(Startup, "info.ini"))
        Environment.CurrentDirectory = Startup
        Handlers.Clear()
        Seen.Clear()
        Messages.Clear()
        MessageAnswers.Clear()
    End Sub

    ''' <summary>When a form of type T shows, action runs on it once.</summary>
    Public Shared Sub WhenShown(Of T As Form)(ByVal action As Action(Of T))
        Handlers.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) action(CType(f, T))))
    End Sub

    ''' <summary>
    ''' Runs body with the thread's default MainForm (built, not loaded: the licence check in Load
    ''' is not run) on a new STA thread, and rethrows what it throws.
    ''' </summary>
    Public Shared Sub Run(ByVal body As Action(Of MainForm))
        Dim err As Exception = Nothing
        Dim t As New Thread(Sub()
                                ' Mono posts every WindowsFormsSynchronizationContext callback (the
                                ' BackgroundWorker completions) to one static control, made on the
                                ' first UI thread: make it on this one.
                                Dim invoker As New Control()
                                invoker.CreateControl()
                                GetType(WindowsFormsSynchronizationContext).GetField("invoke_control", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, invoker)
                                Dim timer As New Windows.Forms.Timer With {.Interval = 50}
                                AddHandler timer.Tick, AddressOf Answer
                                timer.Start()
                                Try
                                    body(Dordatec.My.MyProject.Forms.MainForm)
                                Catch ex As Exception
                                    err = ex
                                Finally
                                    timer.Dispose()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        f.Dispose()
                                    Next
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        If Not t.Join(300000) Then Throw New TimeoutException("The UI thread did not finish.")
        If err IsNot Nothing Then Throw New Exception(err.Message, err)
    End Sub

    ''' <summary>
    ''' What MainForm_Load does once the licence check has passed (the login form aside): the
    ''' blank and duplicate words, the language, the paper tree and its info, the settings panel.
    ''' </summary>
    Public Shared Sub BehindLicence(ByVal mf As MainForm)
        mf.dupString = Dordatec.My.Resources.Resources.DupString
        mf.blankString = Dordatec.My.Resources.Resources.BlankString
        mf.GetLanguage()
        mf.loadquelist()
        mf.ShowPaperInfo("")
        mf.SettingToggle()
        mf.Enabled = True
    End Sub

    ''' <summary>Shows the main window without its Load handler, where the licence check stays in force.</summary>
    Public Shared Sub Show(ByVal mf As MainForm)
        Dim load As MethodInfo = GetType(MainForm).GetMethod("MainForm_Load", BindingFlags.NonPublic Or BindingFlags.Instance)
        GetType(Form).GetEvent("Load").RemoveEventHandler(mf, [Delegate].CreateDelegate(GetType(EventHandler), mf, load))
        mf.Show()
    End Sub

    ''' <summary>Pumps the message loop until done is true or the time runs out.</summary>
    Public Shared Function WaitFor(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 60) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        Do Until done() OrElse Now > until
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return done()
    End Function

    Private Shared Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Visible Then
                Seen.Remove(f)
                Continue For
            End If
            If Seen.Contains(f) OrElse TypeOf f Is MainForm Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                Mark(f)
                Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
                Messages.Add(CStr(f.GetType().GetField("msgbox_text", flags).GetValue(f)))
                If MessageAnswers.Count > 0 Then
                    f.DialogResult = MessageAnswers.Dequeue()
                Else
                    Select Case CType(f.GetType().GetField("msgbox_buttons", flags).GetValue(f), MessageBoxButtons)
                        Case MessageBoxButtons.YesNo, MessageBoxButtons.YesNoCancel
                            f.DialogResult = DialogResult.Yes
                        Case Else
                            f.DialogResult = DialogResult.OK
                    End Select
                End If
                Continue For
            End If
            For Each h As KeyValuePair(Of Type, Action(Of Form)) In Handlers.ToList()
                If h.Key.IsInstanceOfType(f) Then
                    Mark(f)
                    h.Value.Invoke(f)
                    Exit For
                End If
            Next
        Next
    End Sub

    ''' <summary>Marks f answered until it hides, so a form shown again is answered again.</summary>
    Private Shared Sub Mark(ByVal f As Form)
        Seen.Add(f)
        Dim unmark As EventHandler = Nothing
        unmark = Sub(s, a)
                     If f.Visible Then Return
                     Seen.Remove(f)
                     RemoveHandler f.VisibleChanged, unmark
                 End Sub
        AddHandler f.VisibleChanged, unmark
    End Sub

    Public Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Return port
    End Function

    ''' <summary>Starts the vendor stand-in server on loopback with the given versions on offer.</summary>
    Public Shared Function StartVendorServer(ParamArray ByVal versions() As String) As Integer
        Dim folder As String = Path.Combine(Path.GetTempPath(), "versions-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        For Each v As String In versions
            File.WriteAllText(Path.Combine(folder, v & ".txt"), "Version " & v & ".")
        Next
        Dim port As Integer = FreePort()
        Dim t As New Thread(Sub() VendorServer.VendorServer.Main({port.ToString(), folder}))
        t.IsBackground = True
        t.Start()
        For i As Integer = 1 To 50
            Try
                Using probe As New TcpClient("127.0.0.1", port)
                End Using
                Exit For
            Catch ex As SocketException
                Thread.Sleep(100)
            End Try
        Next
        Return port
    End Function
End Class
