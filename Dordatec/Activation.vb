Imports System.Net
Imports System.Xml
Imports System.IO
Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports System.Text
Imports Microsoft.Win32
Imports System.Management
Public Class Activation

    ''' <summary>
    ''' An empty key only refocuses the box. Otherwise the form is disabled and the key is passed to
    ''' a background worker, so the network call does not freeze the UI.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click


        If Me.licensekeyip.Text = "" Then
            Me.licensekeyip.Focus()
        Else
            Dim BackWorker As New System.ComponentModel.BackgroundWorker
            AddHandler BackWorker.DoWork, AddressOf dowork
            AddHandler BackWorker.RunWorkerCompleted, AddressOf workcomplete
            Me.Enabled = False
            BackWorker.RunWorkerAsync(Me.licensekeyip.Text)

        End If


    End Sub

    Sub workcomplete(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)

        ' The string "0" is the success marker set by dowork and closes the dialog with OK. Any
        ' other result is an error text shown to the user. The form is re-enabled in both cases.
        If e.Result.ToString() = "0" Then
            Me.DialogResult = DialogResult.OK
        Else
            MsgBox(e.Result.ToString())
        End If
        Me.Enabled = True
    End Sub

    Sub dowork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

        Dim licensekey As String = e.Argument.ToString()
        Dim code As String
        Dim req As Register = New Register("")
        ' The adapter string from Register is hashed 87 times (i runs from 0 through 86). Each
        ' pass MD5-encodes the previous result with the counter appended, and the result is then
        ' uppercased to form the code that is sent and stored.
        code = req.EnumNetworkAdapters()
        Dim i As Integer = 0
        Do
            code = req.MD5Encode(code & CStr(i))
            i = i + 1
        Loop While i <= 86
        code = code.ToUpper()
        Dim procm As String = "<?xml version=""1.0"" encoding=""UTF-8""?>" + vbCrLf + "<Requests>" + vbCrLf + "<Method>smartshoot.activationcode</Method>" + vbCrLf + "<Version></Version>" + vbCrLf + "<LicenseKey>" + CStr(licensekey) + "</LicenseKey>" + vbCrLf + "<UniqueCode>" + CStr(code) + "</UniqueCode>" + vbCrLf + "</Requests>"
        Dim myWebClient As New WebClient()
        Dim myXMLDocument As New XmlDocument()
        ' Clearing XmlResolver stops external references in the response from being resolved.
        myXMLDocument.XmlResolver = Nothing
        myWebClient.Encoding = System.Text.Encoding.UTF8
        myWebClient.Headers(HttpRequestHeader.ContentType) = "text/xml"

        Try

            ' Appending the current time makes each URL distinct, so a cached reply is not reused.
            Dim Result As String = myWebClient.UploadString(New Uri("http://www.vendor.example/api.asp?" & Now.ToString()), procm)
            myXMLDocument.LoadXml(Result)
            ' A server Code other than "0" means success: Company becomes the user and the Code
            ' value itself becomes the key. A "0" Code returns the Msg text. Any exception,
            ' including a missing node, returns its message.
            If Not myXMLDocument.SelectSingleNode("//Responses/Code").InnerText.ToString() = "0" Then

                Dim user As String = myXMLDocument.SelectSingleNode("//Responses/Company").InnerText.ToString()
                Dim key As String = myXMLDocument.SelectSingleNode("//Responses/Code").InnerText.ToString()
                If SaveRegCode(user, key, code) Then

                    e.Result() = "0"
                Else
                    e.Result() = "Failed to save the registration key"
                End If
            Else
                e.Result() = (myXMLDocument.SelectSingleNode("//Responses/Msg").InnerText.ToString())
            End If

            myWebClient.Dispose()
        Catch ex As Exception
            e.Result() = (ex.Message())
        End Try
    End Sub

    ''' <summary>
    ''' Replaces all rows of SS_Register with a single row. Returns True only after both commands
    ''' run; a missing file or an error shows a message box and returns False.
    ''' </summary>
    Private Function SaveRegCode(ByVal user As String, ByVal key As String, ByVal code As String) As Boolean

        If IO.File.Exists(Application.StartupPath + "/template/system.mdb") Then
            Dim cmd As New OleDb.OleDbCommand
            Dim con As New OleDb.OleDbConnection
            Try
                con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath + "/template/system.mdb" + ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD;"
                con.Open()
                cmd.Connection = con
                cmd.CommandText = "delete from [SS_Register]"
                cmd.ExecuteNonQuery()
                ' OleDb binds the ? placeholders by position, so parameters must be added in
                ' column order.
                cmd.CommandText = "insert into [SS_Register] ([user],[key],[code])values(?,?,?)"
                cmd.Parameters.AddWithValue("@user", user)
                cmd.Parameters.AddWithValue("@key", key)
                cmd.Parameters.AddWithValue("@code", code)
                cmd.ExecuteNonQuery()
                con.Close()
                Return True
            Catch ex As Exception
                MsgBox("Error:failed to write the registration info")
            End Try
        Else
            MsgBox("Error:DB not found", MsgBoxStyle.Information)
        End If
        Return False
    End Function

    Private Sub Activation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.TopMost = True
        Me.licensekeyip.Focus()
    End Sub


End Class
