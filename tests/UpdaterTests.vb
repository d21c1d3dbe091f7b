''' <summary>
''' The updater's three answers, from the vendor stand-in server run in-process on loopback with
''' versions 1.7.0 and 1.9.0 on offer.
''' </summary>
Public Class UpdaterTests

    ''' <summary>
    ''' The shared field starts the server once for the class, so every test asks the same loopback
    ''' port. StartVendorServer writes one notes file per version and probes the port before it
    ''' returns.
    ''' </summary>
    Private Shared ReadOnly ServerPort As Integer = Ui.StartVendorServer("1.7.0", "1.9.0")

    Private Shared Function Ask(ByVal port As Integer, ByVal ver As String) As Updater.Updater
        ' RemotePath is shared, so each call sets it before building an updater. The tests run one
        ' at a time, as the assembly disables test parallelisation.
        Updater.Updater.RemotePath = "http://127.0.0.1:" & port
        Dim f As New Updater.Updater()
        f.CheckUpdate(ver, "")
        Return f
    End Function

    <Fact>
    Public Sub NewerVersionIsShownWithItsMessage()
        Using f As Updater.Updater = Ask(ServerPort, "1.8.0")
            Assert.Contains("1.9.0", Updater.Updater.globalstat.Text)
            Assert.Equal("Version 1.9.0.", f.notes.Text)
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
        ' FreePort's listener has stopped by the time it returns, so nothing listens on that port
        ' and the connection is refused.
        Using f As Updater.Updater = Ask(Ui.FreePort(), "1.8.0")
            Assert.Contains("refused", Updater.Updater.globalstat.Text)
        End Using
    End Sub
End Class
