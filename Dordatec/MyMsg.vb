Imports System.Net.Sockets

Namespace MyMsg

    ''' <summary>
    ''' Stands in for user32's PostMessage, which Mono lacks. A window found by MainForm.FindWindow
    ''' is a loopback port where the running updater listens; the message is sent there as one line
    ''' "msg wParam lParam".
    ''' </summary>
    Public Class Messaging

        ''' <summary>
        ''' Sends msg to the window hWnd and returns without waiting for it to be handled; False when
        ''' the window can't be reached.
        ''' </summary>
        Public Shared Function PostMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Boolean
            Try
                Using client As New TcpClient("127.0.0.1", hWnd.ToInt32()), writer As New IO.StreamWriter(client.GetStream())
                    writer.WriteLine(msg & " " & wParam.ToString() & " " & lParam.ToString())
                End Using
                Return True
            Catch ex As SocketException
                Return False
            End Try
        End Function
    End Class
End Namespace
