''' <summary>
''' Sorts folders newest first by creation time. Equal times return 0.
''' </summary>
Public Class FolderComparer

    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

        Dim xd As DateTime = New IO.DirectoryInfo(x.ToString()).CreationTime
        Dim yd As DateTime = New IO.DirectoryInfo(y.ToString()).CreationTime
        If DateTime.Compare(xd, yd) <> 0 Then
            If xd.Subtract(yd).TotalSeconds > 0.0 Then
                Return -1
            Else
                Return 1
            End If
        Else
            Return 0
        End If

    End Function
End Class

Public Class DataGridComparer

    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        ' A numeric pair compares by value after rounding to a whole number, so "2.1" and "2.4" compare as
        ' equal. Any other pair compares as strings.
        If IsNumeric(x) And IsNumeric(y) Then
            Return Math.Round(CDbl(x)).CompareTo(Math.Round(CDbl(y)))
        Else
            Return String.Compare(x.ToString(), y.ToString())
        End If
    End Function
End Class
