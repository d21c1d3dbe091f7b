' Checks a registration key against a value derived from this machine and the user name.
' CheckIfTrue takes a fingerprint string from EnumNetworkAdapters, hashes it repeatedly with
' MD5Encode, and mixes slices of that hash, the user-name hash and a fixed seed hash into four
' groups. Each group goes through MultiEncode, and the resulting five-character groups are
' compared with the dash-separated parts of the key. Every slice offset relies on MD5Encode
' returning 32 lowercase hex characters.
Imports System.Text
Imports System.Security.Cryptography
Imports System.Management
Imports System.Net.NetworkInformation

Public Class Register
    Private User As String
    Private Par() As String
    Private InP() As String
    Private MyOwnCode As String
    Public Sub New(ByVal useri As String)
        User = useri
    End Sub
    Public Function CheckIfTrue(ByVal Key As String) As Boolean

        Dim Mystr As String = EnumNetworkAdapters()
        Dim Ty As String = ""
        ReDim Par(3)
        ReDim InP(3)
        MyOwnCode = MD5Encode("WBCsSSOMR2008")

        Dim forabs As Integer
        InP = Split(Key, "-")
        ' Runs 87 rounds (0 to 86), each hashing the previous digest with the round number
        ' appended.
        For forabs = 0 To 86
            Mystr = MD5Encode(Mystr & forabs)
        Next
        ' Each group joins two seed-hash characters with four characters from the fingerprint hash
        ' and four from the user-name hash; spaces are removed and case is lowered first, so "A B"
        ' and "ab" give the same value. The last group takes the remaining characters.
        Dim Part0 As String = MD5Encode(MyOwnCode.Substring(0, 2) & MD5Encode(Replace(Mystr, " ", "").ToLower()).Substring(0, 4) & MD5Encode(Replace(User, " ", "").ToLower()).Substring(0, 4)).Substring(5, 5).ToUpper()
        Dim Part1 As String = MD5Encode(MyOwnCode.Substring(2, 2) & MD5Encode(Replace(Mystr, " ", "").ToLower()).Substring(4, 4) & MD5Encode(Replace(User, " ", "").ToLower()).Substring(4, 4)).Substring(6, 5).ToUpper()
        Dim Part2 As String = MD5Encode(MyOwnCode.Substring(4, 2) & MD5Encode(Replace(Mystr, " ", "").ToLower()).Substring(8, 4) & MD5Encode(Replace(User, " ", "").ToLower()).Substring(8, 4)).Substring(7, 5).ToUpper()
        Dim Part3 As String = MD5Encode(MyOwnCode.Substring(6) & MD5Encode(Replace(Mystr, " ", "").ToLower()).Substring(12) & MD5Encode(Replace(User, " ", "").ToLower()).Substring(12)).Substring(8, 5).ToUpper()
        ' MultiEncode with 5 hashes six times; the first five hex characters, uppercased, form
        ' each expected key group.
        Par(0) = MultiEncode(Part0, 5).Substring(0, 5).ToUpper()
        Par(1) = MultiEncode(Part1, 5).Substring(0, 5).ToUpper()
        Par(2) = MultiEncode(Part2, 5).Substring(0, 5).ToUpper()
        Par(3) = MultiEncode(Part3, 5).Substring(0, 5).ToUpper()
        CheckIfTrue = False
        Dim Count As Integer = 0
        Ty = ""

        Dim I As Integer
        ' Returns False on the first mismatching group; groups after the fourth are ignored, and a
        ' key with fewer than four groups indexes past the end of InP and throws.
        For I = 0 To 3
            If Par(I) <> InP(I) Then
                CheckIfTrue = False
                Exit Function
            Else
                Ty = Ty & "t"
                Count = Count + 1
            End If
        Next

        ' Reached only after all four groups matched.
        If Count = 4 And Ty = "tttt" Then
            CheckIfTrue = True
        End If


    End Function
    Public Function MultiEncode(ByVal str As String, ByVal times As Integer) As String
        Dim i As Integer
        ' The loop runs times + 1 rounds, so times = 5 hashes six times.
        For i = 0 To times
            str = MD5Encode(str)
        Next
        Return str
    End Function
    Public Function MD5Encode(ByVal InputString As String) As String
        Dim EncodedStr As String
        Dim ReString As String = ""
        Dim bytes As [Byte]()
        EncodedStr = InputString
        ' ASCIIEncoding turns non-ASCII characters into '?', so such characters hash the same as
        ' each other.
        Dim code As New ASCIIEncoding

        bytes = code.GetBytes(EncodedStr)


        Dim md5 As HashAlgorithm = CryptoConfig.CreateFromName("MD5")
        bytes = md5.ComputeHash(bytes)


        Dim i As Integer
        For i = 0 To 15

            ' Hex gives one digit for values below 16, so the digit is padded: byte 10 becomes
            ' "a", then "0a".
            Dim onestr As String = Hex(bytes(i)).ToLower
            If onestr.Length = 1 Then
                onestr = "0" + onestr
            End If
            ReString += onestr

        Next

        MD5Encode = ReString
    End Function
    Public Function EnumNetworkAdapters() As String
        Dim GuidMoedle As String = ""
        Dim ConnectOS As Boolean = False 'For WWW
        ' With ConnectOS False, the fingerprint comes from HDDInfo.GetHDDInfoString. Any exception
        ' shows a message box and returns what was gathered so far, which may be empty.
        Try
            If ConnectOS Then
                Dim Query As New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_NetworkAdapterConfiguration")
                Dim queryCollection As ManagementObjectCollection = Query.Get()
                Dim o As New ManagementObject
                Dim strMac As String = ""

                For Each o In queryCollection
                    If (Not (o("IPAddress") Is Nothing)) Then
                        strMac = o("IPAddress").ToString
                        If (Not (o("macaddress") Is Nothing) And strMac <> "") Then
                            If o("macaddress").ToString <> "" Then
                                GuidMoedle = o("macaddress").ToString.ToUpper
                            End If
                        End If
                    End If
                Next
            Else
                GuidMoedle = HDDInfo.GetHDDInfoString()
            End If
        Catch ex As Exception
            MsgBox("ERROR!")
        End Try

        Return GuidMoedle
    End Function
    ''' <summary>
    ''' Drops the computed groups and the seed hash; CheckIfTrue rebuilds all of them on its next
    ''' call.
    ''' </summary>
    Public Sub clear()
        ReDim Par(3)
        ReDim InP(3)
        MyOwnCode = ""
    End Sub

End Class
