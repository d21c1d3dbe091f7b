' Wraps SharpZipLib so a whole folder, a single file or an archive can be zipped or unzipped.
' ZipDir and UnZipFile hand the work to FastZip. ZipFile builds the archive by hand with
' ZipOutputStream, using oFile to split the source path into folder, name and extension for the
' entry name. Failures are reported differently: ZipDir shows a message box and returns "failed",
' while the other two rethrow.
Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core

Public Class Compression


    Public Function ZipDir(ByVal SourceDir As String, ByVal TargetFile As String) As String
        'SourceDir, 要壓縮的目錄(包含子目錄內容及隱藏檔)，TargetFile:壓縮後檔名(*.zip)
        Dim z As New FastZip
        Dim myStr As String
        Try
            ' This throw is caught by the Catch below, so a missing folder also shows the
            ' file-in-use message and returns "failed".
            If My.Computer.FileSystem.DirectoryExists(SourceDir) = False Then Throw New Exception("資料夾不存在!!")
            z.CreateZip(TargetFile, SourceDir, True, "")  'True ,包含子目錄
            myStr = "Success"
        Catch ex As Exception
            MsgBox("檔案正在使用中，加密失敗", MsgBoxStyle.Exclamation)
            myStr = "failed"
        End Try
        Return myStr
    End Function
    Public Function ZipFile(ByVal SourceFile As String, ByVal TargetFile As String) As String
        'SourceFile, 要壓縮的檔案路徑檔名，TargetFile:壓縮後檔名(*.zip)

        Try 'Read the file and convert it to Byte Array
            If Not My.Computer.FileSystem.FileExists(SourceFile) Then Throw New Exception("要壓縮的檔案【" + SourceFile + "】不存在")
            Dim zipFileName As String = TargetFile
            Dim filename As String = SourceFile
            Dim s As New ZipOutputStream(System.IO.File.Create(zipFileName))
            s.SetLevel(9) ' 0 - stor only; 1- fastest; 9-slowest and with highest compress level.
            '压缩文件名
            Dim entryName As String = filename
            Dim FS As New oFile(filename)
            Dim fs1 As FileStream = System.IO.File.OpenRead(entryName)
            ' The buffer is sized from the stream length and filled by one Read call, so the whole
            ' file is held in memory before it is written.
            Dim bytes(fs1.Length - 1) As Byte
            fs1.Read(bytes, 0, bytes.Length)
            ' Only name and extension form the entry name, so the archive holds the file at its
            ' root with no folder path.
            Dim entry As ZipEntry = New ZipEntry(FS.FileName + "." + FS.Exten)
            entry.DateTime = DateTime.Now
            entry.Size = fs1.Length
            fs1.Close()
            s.PutNextEntry(entry)
            s.Write(bytes, 0, bytes.Length)
            s.Finish()
            s.Close()
            Return "Success"
        Catch ex As Exception
            ' Only the message is kept; the original exception type and stack trace are lost.
            Throw New Exception(ex.Message)
        End Try

    End Function

    Public Function UnZipFile(ByVal SourceFile As String, ByVal TargetDir As String) As String
        '解壓縮 zip檔
        Dim z As New FastZip
        Try
            If My.Computer.FileSystem.FileExists(SourceFile) = False Then Throw New Exception("要解壓縮的檔案 " & SourceFile & "不存在，無法執行")
            z.ExtractZip(SourceFile, TargetDir, "")
            Return "Success"
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try


    End Function


End Class

Public Class oFile

    Private m_FileName As String
    Private m_Path As String
    Private m_Exten As String

    Public Property FileName() As String
        Get
            Return m_FileName
        End Get
        Set(ByVal value As String)
            m_FileName = value
        End Set
    End Property

    Public Property Path() As String
        Get
            Return m_Path
        End Get
        Set(ByVal value As String)
            m_Path = value
        End Set
    End Property

    Public Property Exten() As String
        Get
            Return m_Exten
        End Get
        Set(ByVal value As String)
            m_Exten = value
        End Set
    End Property

    ReadOnly Property FullFileName() As String
        Get
            Return m_Path & "\" & m_FileName & "." & m_Exten
        End Get
    End Property

    Sub New()

    End Sub

    ''' <summary>
    ''' Splits on backslashes and dots, e.g. "C:\data\report.txt" gives Path "C:\data", FileName
    ''' "report" and Exten "txt". A name with no dot fails at fb(1) with an index error.
    ''' </summary>
    Sub New(ByVal thisFullFileName As String)
        Dim fn, fa() As String
        fa = Split(thisFullFileName, "\")
        fn = fa(fa.Length - 1)
        Dim fb() As String
        fb = Split(fn, ".")
        m_Exten = fb(1)
        m_FileName = Replace(fn, "." & m_Exten, "")
        m_Path = Replace(thisFullFileName, "\" & fn, "")
    End Sub
End Class
