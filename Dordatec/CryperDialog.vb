' A dialog that either encrypts a folder or decrypts a ".enc" file, chosen by the path passed to
' the constructor. To encrypt, the folder is zipped to a ".dat" file beside it, then Cryper
' encrypts that file using this form's progress and end callbacks. To decrypt, Cryper decrypts the
' ".enc" file back to a ".dat" file. The end callback then unzips it and deletes both files. The
' form stays disabled from the start of the work until an end callback re-enables and closes it.
Imports System.IO
Public Class CryperDialog

    Public PaperPath As String = ""
    Private IsDecrypt As Boolean = False
    Private Filename As String

    Sub New(ByVal path As String)

        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        PaperPath = path
        ' Paths of four characters or fewer leave IsDecrypt False and the group boxes as the
        ' designer set them. Example: "C:\x\work.enc" gives PaperPath "C:\x" and Filename "work".
        If path.Length > 4 Then
            If path.Substring(path.Length - 4) = ".enc" Then
                Dim file As New FileInfo(path)
                PaperPath = file.DirectoryName
                Filename = file.Name.Substring(0, file.Name.Length - 4)
                IsDecrypt = True
                GroupBox1.Visible = False
                GroupBox2.Visible = True
            Else
                GroupBox1.Visible = True
                GroupBox2.Visible = False
            End If
        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles okbt.Click

        ' Encryption needs a non-empty password typed twice. A mismatch clears only the
        ' confirmation box.
        If IsDecrypt = False Then

            If psw1.Text = "" Then
                psw1.Focus()
                Exit Sub
            End If
            If psw1.Text <> psw2.Text Then
                psw2.Text = ""
                Exit Sub
            End If

            ' If the folder does not exist, nothing happens and the dialog stays open.
            If System.IO.Directory.Exists(PaperPath) = True Then
                Me.Enabled = False
                globalProgress.Visible = True

                Dim zip As New Compression
                ' Intermediate files sit beside the folder: C:\x\work is zipped to C:\x\work.dat,
                ' then encrypted to C:\x\work.enc.
                ' A failed zip leaves the source folder and nothing is encrypted.
                If zip.ZipDir(PaperPath, PaperPath & ".dat") = "failed" Then
                    Me.Enabled = True
                    globalProgress.Visible = False
                    Exit Sub
                End If
                Dim ev As New CryptoProgressCallBack(AddressOf ProgressCallBackEncrypt)
                Dim ec As New CryptoEndCallBack(AddressOf EndEncrypCallBackEncrypt)
                Cryper.EncryptFile(PaperPath & ".dat", PaperPath & ".enc", psw1.Text, ev, ec)
            End If
        Else
            If decpsw.Text = "" Then
                decpsw.Focus()
                Exit Sub
            End If
            Me.Enabled = False
            globalProgress.Visible = True
            Dim ev As New CryptoProgressCallBack(AddressOf ProgressCallBackEncrypt)
            Dim ec As New CryptoEndCallBack(AddressOf EndDecrypCallBackEncrypt)
            ' An exception from DecryptFile re-enables the form and shows the text kept in the OK
            ' button's Tag.
            Try
                Cryper.DecryptFile(PaperPath & "\" & Filename & ".enc", PaperPath & "\" & Filename & ".dat", decpsw.Text, ev, ec)
            Catch ex As Exception
                Me.Enabled = True
                globalProgress.Visible = False
                MsgBox(okbt.Tag.ToString, MsgBoxStyle.Exclamation)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Maximum and Minimum are reset on every report before Value is set. Application.DoEvents lets
    ''' the form repaint between reports.
    ''' </summary>
    Public Sub ProgressCallBackEncrypt(ByVal min As Integer, ByVal max As Integer, ByVal value As Integer)
        globalProgress.Maximum = max
        globalProgress.Minimum = min
        globalProgress.Value = value
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Deletes the intermediate zip, then the source folder. If either delete fails, the user is
    ''' told, but the list is still reloaded and the dialog closes.
    ''' </summary>
    Public Sub EndEncrypCallBackEncrypt()
        globalProgress.Visible = False
        Try
            File.Delete(PaperPath & ".dat")
            MainForm.DeleteDirectory(PaperPath)
        Catch ex As Exception
            MsgBox("刪除源數據失敗，因為： " & ex.Message & vbNewLine & "您可手動刪除他.", MsgBoxStyle.Exclamation)
        End Try

        MainForm.loadquelist("")
        ' Mono closes no disabled form.
        Me.Enabled = True
        Me.Close()
    End Sub
    ''' <summary>
    ''' Unzips into a folder named after the file without its extension, e.g. "C:\x\work", then
    ''' removes the ".dat" and ".enc" files.
    ''' </summary>
    Public Sub EndDecrypCallBackEncrypt()
        globalProgress.Visible = False

        Dim zip As New Compression
        zip.UnZipFile(PaperPath & "\" & Filename & ".dat", PaperPath & "\" & Filename)
        File.Delete(PaperPath & "\" & Filename & ".dat")
        File.Delete(PaperPath & "\" & Filename & ".enc")

        MainForm.loadquelist("")
        Me.Enabled = True
        Me.Close()
    End Sub


    Private Sub CryperDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Sets the Cancel result and closes without touching any files.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the feedback page through explorer in a minimized window.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Shell("explorer http://www.vendor-site.example/feedback.asp", AppWinStyle.MinimizedFocus)
    End Sub

End Class
