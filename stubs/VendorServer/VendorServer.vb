' Stands in for the vendor's web services, which can't be had here: the licence activation
' (smartshoot.activationcode) and the trial login (smartshoot.userlogin) at
' www.vendor.example and www.license-server.example, and the update service that the updater asks
' (smartshoot.update). The programs reach it through http_proxy=http://127.0.0.1:<port>, so
' requests come with the absolute URI in the request line. It refuses every licence request
' (Code 0 and a message) and answers the updater from a folder of available versions: one file per
' version, named <version>.txt, holding that version's message.
'
' Start: mono VendorServer.exe <port> <versions folder>

Module VendorServer

    Sub Main(ByVal args() As String)
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Console.WriteLine("Vendor server on 127.0.0.1:" & args(0) & ", versions in " & args(1))
        Do
            Using client As TcpClient = listener.AcceptTcpClient()
                client.ReceiveTimeout = 10000
                Try
                    Serve(client.GetStream(), args(1))
                Catch ex As Exception
                    Console.WriteLine(ex.Message)
                End Try
            End Using
        Loop
    End Sub

    ''' <summary>
    ''' Reads one HTTP request and writes its answer: POSTs to …/api.asp get XML, anything else 404.
    ''' </summary>
    Private Sub Serve(ByVal stream As NetworkStream, ByVal versions As String)
        Dim head As New StringBuilder
        Do Until head.ToString().EndsWith(vbCrLf & vbCrLf)
            Dim b As Integer = stream.ReadByte()
            If b < 0 Then Return
            head.Append(ChrW(b))
        Loop
        Dim lines() As String = Split(head.ToString(), vbCrLf)
        Dim request() As String = Split(lines(0), " ")
        Dim length As Integer = 0
        For Each line As String In lines
            Dim i As Integer = line.IndexOf(":")
            If i < 0 Then Continue For
            Select Case line.Substring(0, i).Trim().ToLower()
                Case "content-length"
                    length = CInt(line.Substring(i + 1))
                Case "expect"
                    Send(stream, "HTTP/1.1 100 Continue" & vbCrLf & vbCrLf)
            End Select
        Next
        Dim body(length - 1) As Byte
        Dim got As Integer = 0
        Do While got < length
            Dim n As Integer = stream.Read(body, got, length - got)
            If n = 0 Then Exit Do
            got += n
        Loop

        ' The request target is absolute in proxy form, a path otherwise.
        Dim target As New Uri(New Uri("http://localhost"), request(1))
        Dim status As String = "200 OK"
        Dim reply As String = ""
        If request(0) = "POST" AndAlso target.AbsolutePath.ToLower().EndsWith("/api.asp") Then
            reply = Answer(Encoding.UTF8.GetString(body, 0, got), versions)
        Else
            status = "404 Not Found"
        End If
        Console.WriteLine(lines(0) & " -> " & reply)
        Dim data() As Byte = Encoding.UTF8.GetBytes(reply)
        Send(stream, "HTTP/1.1 " & status & vbCrLf & "Content-Type: text/xml; charset=utf-8" & vbCrLf & "Content-Length: " & data.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
        stream.Write(data, 0, data.Length)
    End Sub

    Private Sub Send(ByVal stream As NetworkStream, ByVal text As String)
        Dim data() As Byte = Encoding.ASCII.GetBytes(text)
        stream.Write(data, 0, data.Length)
    End Sub

    Private Function Answer(ByVal request As String, ByVal versions As String) As String
        Dim doc As New XmlDocument
        doc.LoadXml(request)
        Dim method As String = doc.SelectSingleNode("//Requests/Method").InnerText
        Select Case method
            Case "smartshoot.activationcode"
                Return Reply("0", "This licence key cannot be activated: the licence server refuses every activation.")
            Case "smartshoot.userlogin"
                Return Reply("0", "This trial account cannot sign in: the licence server refuses every login.")
            Case "smartshoot.update"
                Return Newest(doc.SelectSingleNode("//Requests/Version").InnerText, versions)
            Case Else
                Return Reply("0", "Unknown method: " & method)
        End Select
    End Function

    ''' <summary>
    ''' Offers the newest version in the folder when it is newer than the posted one (or the posted
    ''' one is not a version): Code is that version and Msg its file's text. Otherwise Code is 0.
    ''' </summary>
    Private Function Newest(ByVal posted As String, ByVal versions As String) As String
        Dim best As Version = Nothing
        Dim bestFile As String = Nothing
        For Each f As String In Directory.GetFiles(versions, "*.txt")
            Dim v As Version = Nothing
            If Version.TryParse(Path.GetFileNameWithoutExtension(f), v) AndAlso (best Is Nothing OrElse v > best) Then
                best = v
                bestFile = f
            End If
        Next
        Dim current As Version = Nothing
        If best Is Nothing OrElse (Version.TryParse(posted, current) AndAlso best <= current) Then
            Return Reply("0", "No newer version.")
        End If
        Return Reply(best.ToString(), File.ReadAllText(bestFile))
    End Function

    Private Function Reply(ByVal code As String, ByVal msg As String) As String
        Return New XElement("Responses", New XElement("Code", code), New XElement("Msg", msg)).ToString()
    End Function
End Module
