Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' The updater's three answers, from the vendor stand-in server run in-process on loopback with
''' versions 1.7.0 and 1.9.0 on offer.
''' </summary>
Public Class UpdaterTests

    Private Shared ReadOnly ServerPort As Integer = StartServer()

    Private Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Return port
    End Function

    Private Shared Function StartServer() As Integer
        Dim versions As String = Path.Combine(Path.GetTempPath(), "versions-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(versions)
        File.WriteAllText(Path.Combine(versions, "1.7.0.txt"), "Old.")
        File.WriteAllText(Path.Combine(versions, "1.9.0.txt"), "Faster reading.")
        Dim port As Integer = FreePort()
        Dim t As New Thread(Sub() VendorServer.VendorServer.Main({port.ToString(), versions}))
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

    Private Shared Function Ask(ByVal port As Integer, ByVal ver As String) As Updater.Updater
        Updater.Updater.RemotePath = "http://127.0.0.1:" & port
        Dim f As New Updater.Updater()
        f.CheckUpdate(ver, "")
        Return f
    End Function

    <Fact>
    Public Sub NewerVersionIsShownWithItsMessage()
        Using f As Updater.Updater = Ask(ServerPort, "1.8.0")
            Assert.Contains("1.9.0", Updater.Updater.globalstat.Text)
            Assert.Equal("Faster reading.", f.notes.Text)
        End Using
    End Sub

    <Fact>
    Public Sub NewestInstalledIsUpToDate()
        Using f As Updater.Updater = Ask(ServerPort, "1.9.0")
            Assert.Equal("Smartshoot 1.9.0 is up to date.", Updater.Updater.globalstat.Text)
            Assert.Equal("", f.notes.Text)
        End Using
    End Sub

    <Fact>
    Public Sub NoServerShowsTheError()
        Using f As Updater.Updater = Ask(FreePort(), "1.8.0")
            Assert.Contains("refused", Updater.Updater.globalstat.Text)
        End Using
    End Sub
End Class
