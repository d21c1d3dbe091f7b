''' <summary>
''' Tests the scan path. Pages draws count sheets as PNG files in a new temporary folder, and the
''' SCANNER_PAGES variable points the scan button at that folder. The first-run wizard must write
''' isfirsttime false to config.xml. Three pages must each become a row with the same answers, and
''' no pages must leave the form disabled only until the scan ends, with one grid row.
''' </summary>
Public Class ScanTests
    Private Shared Function Pages(ByVal count As Integer) As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "scanner-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        For i = 1 To count
            Sheets.Sheet(True, 3 * i, 2 * i).Save(Path.Combine(dir, "page" & i & ".png"))
        Next
        Return dir
    End Function

    <Fact>
    Public Sub TheFirstRunWizardEndsTheFirstRun()
        Ui.Fresh()
        ' Clicked after the answering tick, as Accuracy opens modally from the click.
        Ui.WhenShown(Of Scanner)(Sub(f) f.BeginInvoke(New MethodInvoker(AddressOf f.nextbt.PerformClick)))
        Ui.WhenShown(Of Accuracy)(Sub(f) f.finishbt.PerformClick())
        Ui.Run(Sub(mf) Dordatec.My.MyProject.Forms.Scanner.ShowDialog())
        Assert.Contains("<isfirsttime>false</isfirsttime>", File.ReadAllText(Path.Combine(Ui.Startup, "config.xml")))
    End Sub

    <Fact>
    Public Sub TheScanButtonReadsEachScannedPageIntoARow()
        Ui.Fresh()
        Environment.SetEnvironmentVariable("SCANNER_PAGES", Pages(3))
        Ui.Run(Sub(mf)
                   RecognitionTests.Open(mf)
                   mf.scanbutton_big.PerformClick()
                   For row = 0 To 2
                       Assert.Equal({"C", "A,C", "32", "12", "42"}, RecognitionTests.Answers(mf, 3, row))
                   Next
                   Assert.True(mf.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub AScanWithNoPagesEndsAndEnablesTheForm()
        Ui.Fresh()
        Environment.SetEnvironmentVariable("SCANNER_PAGES", Pages(0))
        Ui.Run(Sub(mf)
                   RecognitionTests.Open(mf)
                   mf.scanbutton_big.PerformClick()
                   ' The form is disabled while the scan runs and must be enabled again even when
                   ' the folder holds no page.
                   Assert.False(mf.Enabled)
                   Assert.True(Ui.WaitFor(Function() mf.Enabled))
                   Assert.Equal(1, mf.mydatagrid.RowCount)
               End Sub)
    End Sub
End Class
