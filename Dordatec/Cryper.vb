Imports System.IO
Imports System.Security.Cryptography

''' <summary>
''' EncryptFile and DecryptFile derive a 32-byte AES key and a separate 32-byte check value from the
''' password and a random 16-byte salt, then pass the file through a CryptoStream with Copy. Copy
''' reports progress as 0 to 100 through the optional callback. The optional end callback runs only
''' after every stream is closed. The header order is salt, IV, check, and both methods must keep it
''' in step.
''' </summary>
Public Delegate Sub CryptoProgressCallBack(ByVal min As Integer, ByVal max As Integer, ByVal value As Integer)
Public Delegate Sub CryptoEndCallBack()

''' <summary>
''' Password-based file encryption (AES, key from Rfc2898). An encrypted file holds the salt, the
''' IV, a check value of the key and the cipher text; a wrong password throws CryptoHelpException.
''' </summary>
Public Class Cryper
    Private Const BufferSize As Integer = 65536

    ''' <summary>
    ''' The key and the check are the first and second 32 bytes of one derivation stream, so
    ''' swapping the two GetBytes calls changes both and makes existing encrypted files fail the
    ''' check.
    ''' </summary>
    Private Shared Sub DeriveKey(ByVal pwd As String, ByVal salt() As Byte, ByRef key() As Byte, ByRef check() As Byte)
        Using kdf As New Rfc2898DeriveBytes(pwd, salt, 10000)
            key = kdf.GetBytes(32)
            check = kdf.GetBytes(32)
        End Using
    End Sub

    Public Shared Sub EncryptFile(ByVal inFile As String, ByVal outFile As String, ByVal pwd As String, ByVal progress As CryptoProgressCallBack, ByVal done As CryptoEndCallBack)
        Dim salt(15) As Byte
        Dim key() As Byte = Nothing
        Dim check() As Byte = Nothing
        Using rng As New RNGCryptoServiceProvider
            rng.GetBytes(salt)
        End Using
        DeriveKey(pwd, salt, key, check)
        Using aes As New RijndaelManaged, fin As New FileStream(inFile, FileMode.Open, FileAccess.Read), fout As New FileStream(outFile, FileMode.Create, FileAccess.Write)
            aes.Key = key
            aes.GenerateIV()
            ' The header is 64 bytes: 16 salt, 16 IV (the default AES block size), and 32 check.
            ' DecryptFile reads back exactly these lengths.
            fout.Write(salt, 0, salt.Length)
            fout.Write(aes.IV, 0, aes.IV.Length)
            fout.Write(check, 0, check.Length)
            ' Disposing the CryptoStream writes the final padded block and closes fout with it.
            Using cs As New CryptoStream(fout, aes.CreateEncryptor(), CryptoStreamMode.Write)
                Copy(fin, cs, progress)
            End Using
        End Using
        If done IsNot Nothing Then done()
    End Sub

    Public Shared Sub DecryptFile(ByVal inFile As String, ByVal outFile As String, ByVal pwd As String, ByVal progress As CryptoProgressCallBack, ByVal done As CryptoEndCallBack)
        Using fin As New FileStream(inFile, FileMode.Open, FileAccess.Read)
            Dim salt(15) As Byte, iv(15) As Byte, stored(31) As Byte
            If fin.Read(salt, 0, 16) <> 16 OrElse fin.Read(iv, 0, 16) <> 16 OrElse fin.Read(stored, 0, 32) <> 32 Then
                Throw New CryptoHelpException("Not an encrypted file.")
            End If
            Dim key() As Byte = Nothing
            Dim check() As Byte = Nothing
            DeriveKey(pwd, salt, key, check)
            ' All 32 bytes must match, so a wrong password fails here before the output file is
            ' created.
            For i As Integer = 0 To 31
                If check(i) <> stored(i) Then Throw New CryptoHelpException("Wrong password.")
            Next
            Using aes As New RijndaelManaged, fout As New FileStream(outFile, FileMode.Create, FileAccess.Write)
                aes.Key = key
                aes.IV = iv
                Using cs As New CryptoStream(fin, aes.CreateDecryptor(), CryptoStreamMode.Read)
                    Copy(cs, fout, progress, fin.Length)
                End Using
            End Using
        End Using
        If done IsNot Nothing Then done()
    End Sub

    Private Shared Sub Copy(ByVal source As Stream, ByVal target As Stream, ByVal progress As CryptoProgressCallBack, Optional ByVal total As Long = -1)
        ' Without a given total, the source length is used, which for EncryptFile is the plain
        ' input file.
        If total < 0 Then total = source.Length
        Dim buffer(BufferSize - 1) As Byte
        Dim copied As Long = 0
        Dim n As Integer = source.Read(buffer, 0, BufferSize)
        Do While n > 0
            target.Write(buffer, 0, n)
            copied += n
            ' The percentage uses integer division and is capped at 100. Math.Max keeps an empty
            ' source from dividing by zero. For example, 65536 of 262144 bytes gives 25.
            If progress IsNot Nothing Then progress(0, 100, CInt(Math.Min(100, copied * 100 \ Math.Max(total, 1))))
            n = source.Read(buffer, 0, BufferSize)
        Loop
    End Sub
End Class
