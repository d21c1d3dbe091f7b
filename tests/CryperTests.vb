Imports Dordatec

Public Class CryperTests
    <Fact>
    Public Sub WrongPasswordThrowsAndRightOneRestoresTheFile()
        Dim dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(dir)
        ' Declares 200001 bytes, because a VB array bound is the last index, and Random seeded
        ' with 1 fills them identically on every run.
        Dim data(200000) As Byte
        Dim rnd As New Random(1)
        rnd.NextBytes(data)
        File.WriteAllBytes(dir & "/a.dat", data)
        Dim ends As Integer = 0
        Dim lastProgress As Integer = -1
        Dim progress As New CryptoProgressCallBack(Sub(min, max, value) lastProgress = value)
        Dim done As New CryptoEndCallBack(Sub() ends += 1)

        Cryper.EncryptFile(dir & "/a.dat", dir & "/a.enc", "secret", progress, done)
        Assert.Equal(1, ends)
        Assert.Equal(100, lastProgress)
        ' Skips the first 64 bytes of the encrypted file and compares the next data.Length bytes
        ' with the plain data, so the test fails if the body was written unchanged.
        Assert.NotEqual(data, File.ReadAllBytes(dir & "/a.enc").Skip(64).Take(data.Length).ToArray())

        Assert.Throws(Of CryptoHelpException)(Sub() Cryper.DecryptFile(dir & "/a.enc", dir & "/b.dat", "wrong", progress, done))
        ' The failed decryption must not raise the end callback, so the count stays at 1.
        Assert.Equal(1, ends)

        Cryper.DecryptFile(dir & "/a.enc", dir & "/b.dat", "secret", progress, done)
        Assert.Equal(2, ends)
        Assert.Equal(data, File.ReadAllBytes(dir & "/b.dat"))
    End Sub
End Class
