''' <summary>
''' Application exception that carries only a caller-supplied message.
''' </summary>
Public Class CryptoHelpException : Inherits ApplicationException
    Public Sub New(ByVal msg As String)
        MyBase.New(msg)
    End Sub

End Class
