' Replacement for Tesseract\tesseract.exe, the OCR program that the recognition runs from the
' program's folder: it hands the same arguments (image, output base) on to the system's tesseract
' (Debian's tesseract-ocr), in the same working folder, and returns its exit code.
Module Program
    Function Main(ByVal args As String()) As Integer
        Dim quoted As New List(Of String)
        For Each a As String In args
            quoted.Add("""" & a & """")
        Next
        Dim info As New ProcessStartInfo("tesseract", String.Join(" ", quoted)) With {.UseShellExecute = False}
        Using p As Process = Process.Start(info)
            p.WaitForExit()
            Return p.ExitCode
        End Using
    End Function
End Module
