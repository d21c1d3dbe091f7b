' Stand-in for a TWAIN scanner (Dordatec.TwainLib), a device that cannot be had here. It feeds,
' in name order, the image files of the folder named by the environment variable SCANNER_PAGES
' as scanned pages, one page per TransferPictures call.
Imports System.IO

Namespace Dordatec.TwainLib

    Public Enum TwSS
        TwSS_A4 = 1
    End Enum

    Public Enum TwainCommand
        [Not] = -1
        Null = 0
        TransferReady = 1
        CloseRequest = 2
        CloseOk = 3
        DeviceEvent = 4
        Failure = 5
        CloseCancel = 6
        XferDone = 7
    End Enum

    Public Delegate Sub TransferPicturesCallback(ByRef image As Bitmap, ByVal hasNext As Boolean)

    Public Class Twain
        Private hwnd As IntPtr
        Private pages As New Queue(Of String)
        Private pending As TwainCommand = TwainCommand.Not
        Private transferring As Boolean

        Public Sub Init(ByVal hwndp As IntPtr)
            hwnd = hwndp
        End Sub

        ''' <summary>Picks the stand-in scanner; there is no other source to choose.</summary>
        Public Sub [Select](ByVal name As String)
        End Sub

        ''' <summary>Queues the image files of SCANNER_PAGES and signals that a transfer is ready.</summary>
        Public Sub Acquire(ByVal size As TwSS, ByVal count As Integer)
            pages.Clear()
            Dim folder As String = Environment.GetEnvironmentVariable("SCANNER_PAGES")
            If folder <> "" AndAlso Directory.Exists(folder) Then
                Dim files As New List(Of String)(Directory.GetFiles(folder))
                files.Sort(StringComparer.Ordinal)
                For Each f As String In files
                    pages.Enqueue(f)
                Next
            End If
            pending = TwainCommand.TransferReady
        End Sub

        ''' <summary>Answers the one command armed by Acquire or CloseSrc, then Not.</summary>
        Public Function PassMessage(ByRef m As Message) As TwainCommand
            If transferring Then Return TwainCommand.Not
            Dim cmd As TwainCommand = pending
            pending = TwainCommand.Not
            Return cmd
        End Function

        ''' <summary>Hands the next page to callback; False when no page is left.</summary>
        Public Function TransferPictures(ByVal callback As TransferPicturesCallback) As Boolean
            If pages.Count = 0 Then Return False
            Dim bmp As Bitmap
            Using fs As New FileStream(pages.Dequeue(), FileMode.Open, FileAccess.Read)
                bmp = New Bitmap(fs)
            End Using
            transferring = True
            Try
                callback(bmp, pages.Count > 0)
            Finally
                transferring = False
            End Try
            Return True
        End Function

        Public Sub TransferPicturesEnd()
            pages.Clear()
        End Sub

        ''' <summary>Inside a transfer, arms XferDone so the scan ends; idle, does nothing.</summary>
        Public Sub CloseSrc()
            If transferring Then pending = TwainCommand.XferDone
        End Sub
    End Class
End Namespace
