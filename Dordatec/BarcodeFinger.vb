''' <summary>
''' BarDigit holds the candidate integer values for one position. BarcodeGroup collects positions
''' through Push. GetCollections clears the result array and starts the recursive GetCombination,
''' which appends one value per depth and stores each finished string, so every
''' pick-one-per-position combination is listed with position 0 varying slowest.
''' </summary>
Class BarDigit

    '儲存位元資料
    Private Val() As Integer

    '位元長度
    Private Len As Integer

    Sub New(ByVal v() As Integer)
        Val = v
        Len = Val.Length
    End Sub

    Public Function GetVal(ByVal i As Integer) As Integer
        Return Val(i)
    End Function

    Public Function GetLen() As Integer
        Return Len
    End Function

End Class

Class BarcodeGroup

    '位元集合
    Private dig(6) As BarDigit

    '位元集合能索引
    Private digIndex As Integer = 0

    '完整位元組合
    Private Com(127) As String

    '位元組合索引
    Private comIndex As Integer = 0

    '新增完整位元組合至字串陣列中
    Public Sub ComPush(ByVal s As String)
        Com(comIndex) = s
        comIndex = comIndex + 1
    End Sub

    '新增位元
    Public Sub Push(ByVal d As BarDigit)
        dig(digIndex) = d
        digIndex = digIndex + 1
    End Sub

    Public Function GetDigLen() As Integer
        Return digIndex
    End Function

    '取得組合，init 為組合的初值
    Public Function GetCollections(Optional ByVal init As String = "") As String()
        ' Only 64 slots exist, so the product of the six value counts must not exceed 64. Two
        ' values per position fill exactly 64, and fewer leave trailing Nothing entries.
        ReDim Com(63) '每個手指不應超過 64 種可能
        comIndex = 0
        GetCombination(init, 0)
        Return Com
    End Function

    'CurStr 為當前組合累積的字串，StartIndex 為當前要組合的字串集合中的那一個
    Public Function GetCombination(ByVal CurStr As String, ByVal StartIndex As Integer) As Boolean
        ' Depth 6 ends the recursion, so six digits must be pushed first; a seventh pushed digit
        ' is never read.
        If StartIndex = 6 Then
            '一個完整的組合完成，加入 Com
            ComPush(CurStr)
        Else
            '從當前的字串取完全可能
            Dim i As Integer

            For i = 0 To dig(StartIndex).GetLen() - 1

                '把目前選定的字串加入至完整組合
                GetCombination(CurStr & dig(StartIndex).GetVal(i), StartIndex + 1)
            Next
        End If
    End Function

End Class
