''' <summary>
''' The updater's window: asks the vendor's update server whether a newer version of the
''' installed program exists and shows the answer.
''' </summary>
Public Class Updater

    ''' <summary>
    ''' The vendor's base address (Xmlhttp posts to RemotePath/api.asp); on this machine it is
    ''' reached through the http_proxy setting.
    ''' </summary>
    Public Shared RemotePath As String = "http://www.vendor.example"

    Private listener As TcpListener

    Private Sub Updater_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Announce()
        Dim ver As String
        Try
            ' The installed program's version, from Dordatec.exe beside the updater.
            ver = AssemblyName.GetAssemblyName(Path.Combine(Application.StartupPath, "Dordatec.exe")).Version.ToString(3)
        Catch ex As Exception
            globalstat.Text = ex.Message
            Return
        End Try
        CheckUpdate(ver, InstalledCode())
    End Sub

    ''' <summary>
    ''' Posts the version and unique code to the update server and shows its answer. The reply's
    ''' Code is "0" when nothing newer exists; otherwise it is the newer version, and Msg its message.
    ''' </summary>
    Public Sub CheckUpdate(ByVal ver As String, ByVal code As String)
        globalstat.Text = "Checking for updates..."
        notes.Text = ""
        Dim http As New Xmlhttp(ver, code)
        http.Method = "smartshoot.update"
        http.loadXML()
        ' An empty reply means Xmlhttp has already put its error in globalstat.
        If http.responseXml = "" Then Return
        Try
            Dim doc As New XmlDocument
            doc.LoadXml(http.responseXml)
            Dim newer As String = doc.SelectSingleNode("//Responses/Code").InnerText
            If newer = "0" Then
                globalstat.Text = "Smartshoot " & ver & " is up to date."
            Else
                globalstat.Text = "Version " & newer & " is available (installed: " & ver & ")."
                notes.Text = doc.SelectSingleNode("//Responses/Msg").InnerText
            End If
        Catch ex As Exception
            globalstat.Text = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' The unique code that the main program's trial login appends to info.ini as its third line;
    ''' "" when there is none.
    ''' </summary>
    Private Shared Function InstalledCode() As String
        Dim ini As String = Path.Combine(Application.StartupPath, "info.ini")
        If Not File.Exists(ini) Then Return ""
        Dim lines() As String = Split(File.ReadAllText(ini), vbCrLf)
        If lines.Length < 3 Then Return ""
        Return lines(2)
    End Function

    ''' <summary>
    ''' Stands in for the window lookup of user32: the port of a loopback listener is written to
    ''' the temp folder as "&lt;title&gt;.window", where the main program's FindWindow looks, and
    ''' message 6 (WM_ACTIVATE) sent there by MyMsg.Messaging.PostMessage activates this window.
    ''' </summary>
    Private Sub Announce()
        listener = New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        File.WriteAllText(WindowFile(), CType(listener.LocalEndpoint, IPEndPoint).Port.ToString())
        Dim t As New Thread(AddressOf Listen)
        t.IsBackground = True
        t.Start()
    End Sub

    Private Function WindowFile() As String
        Return Path.Combine(Path.GetTempPath(), Me.Text & ".window")
    End Function

    Private Sub Listen()
        Try
            Do
                Using client As TcpClient = listener.AcceptTcpClient(), reader As New StreamReader(client.GetStream())
                    Dim line As String = reader.ReadLine()
                    If line IsNot Nothing AndAlso Split(line, " ")(0) = "6" Then
                        Me.BeginInvoke(New MethodInvoker(AddressOf Me.Activate))
                    End If
                End Using
            Loop
        Catch ex As Exception
            ' The listener was stopped: the window is closing.
        End Try
    End Sub

    Private Sub Updater_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        If listener IsNot Nothing Then
            listener.Stop()
            File.Delete(WindowFile())
        End If
    End Sub
End Class
