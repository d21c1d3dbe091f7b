Imports System.Net
Imports System.Text
Imports System.Xml
Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' Posts an XML request built from Method, version and uniquecode to the remote api and keeps the
''' reply text in responseXml.
''' </summary>
Class Xmlhttp

    Public Method As String
    Public responseXml As String

    Public addData As String

    ''' <summary>
    ''' Shared, so each new instance overwrites the version and code that every instance sends.
    ''' </summary>
    Public Shared version As String
    Public Shared uniquecode As String

    Sub New(ByVal ver As String, ByVal code As String)
        Method = ""
        addData = ""
        responseXml = ""

        version = ver
        uniquecode = code
    End Sub

    Shared ReadOnly Property url()
        Get
            Randomize()
            ' Appending a random number gives each call a different query string.
            Return Updater.RemotePath & "/api.asp?" & Rnd()
        End Get
    End Property

    Public Sub loadXML()


        ' Reset before starting the worker so the loop below waits for this run only.
        threadDone = False
        t = New System.Threading.Thread(AddressOf NewXmlHttp)
        t.Start()

        ' Polls every 100 ms while pumping UI messages, so the form stays responsive while loadXML
        ' blocks.
        Do While threadDone = False
            delay(100)
        Loop


    End Sub

    'Sleep for note4
    Public Sub delay(ByRef Interval As Double)
        'paramenters: interval (in ms)

        Dim NowTime As Date = Date.Now
        ' A tick is 100 ns, so 100 ms becomes 1,000,000 ticks.
        Dim intTime As Double = Interval * 10000

        Do While Date.Now.Ticks - NowTime.Ticks < intTime
            Application.DoEvents()
        Loop

    End Sub

    'Thread stuff
    Public t As System.Threading.Thread
    Public threadDone As Boolean = False
    Sub NewXmlHttp()
        Try
            Dim xmlRequest As String = "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbCrLf & "<Requests>" & vbCrLf & "<Method>" & Method & "</Method>" & vbCrLf & "<Version>" & version & "</Version>" & vbCrLf & "<UniqueCode>" & uniquecode & "</UniqueCode>" & vbCrLf & "</Requests>"

            Using webClient As New WebClient()
                webClient.Encoding = System.Text.Encoding.UTF8
                webClient.Headers(HttpRequestHeader.ContentType) = "text/xml"
                responseXml = webClient.UploadString(New Uri(url), xmlRequest)
            End Using


        Catch Ex As Exception
            ' On any failure the message is shown in the status control and responseXml stays
            ' empty.
            Updater.globalstat.Text = Ex.Message
            responseXml = ""
        End Try
        ' Set on success and failure alike, so loadXML's wait loop ends.
        threadDone = True
    End Sub

End Class
