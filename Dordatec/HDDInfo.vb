''' <summary>
''' A stable id of this machine's first disk, read without WMI: the disk's id name where the
''' system lists one, else the machine id, else the machine name.
''' </summary>
Public Class HDDInfo
    Public Shared Function GetHDDInfoString() As String
        Const byId As String = "/dev/disk/by-id"
        If System.IO.Directory.Exists(byId) Then
            Dim disks As New List(Of String)
            For Each f As String In System.IO.Directory.GetFileSystemEntries(byId)
                Dim name As String = System.IO.Path.GetFileName(f)
                If Not name.Contains("-part") Then disks.Add(name)
            Next
            disks.Sort(StringComparer.Ordinal)
            If disks.Count > 0 Then Return disks(0)
        End If
        If System.IO.File.Exists("/etc/machine-id") Then Return System.IO.File.ReadAllText("/etc/machine-id").Trim()
        Return Environment.MachineName
    End Function
End Class
