''' <summary>
''' Tests print preview and printing for two access strings that differ only in their last
''' character. PrintPage handlers count pages, and Answer closes the dialogs.
''' </summary>
Public Class PrintTests
    Function RefreshedForm(ByVal access As String, ByVal vouchers As Integer) As GLMismatch
        Dim f As GLMismatch = OpenForm(access)
        For i As Integer = 1 To vouchers
            ' Voucher PRN-i has debit i and no credit, so every one is unbalanced and listed.
            AddRow("gltran", "PRN-" & i, #3/6/2026#, i, 0)
        Next
        f.cmdRefresh.PerformClick()
        Return f
    End Function

    <Fact>
    Sub PrintPreviewMakesThePages()
        ' Sixty rows are expected to need more than one page.
        Dim f As GLMismatch = RefreshedForm("1111", 60)
        Dim pages As Integer
        AddHandler f.PrintDoc.PrintPage, Sub(s, e) pages += 1
        ' An empty list means Answer closed no message box, only the preview.
        Assert.Empty(Answer(Sub() f.PrintPreviewToolStripMenuItem.PerformClick()))
        Assert.True(pages > 1)
        f.Close()
    End Sub

    <Fact>
    Sub PrintToPrinterLeavesThePdf()
        Dim f As GLMismatch = RefreshedForm("1111", 2)
        ' The test expects the default printer to write a PDF into the PDF folder under HOME.
        Dim folder As String = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        ' Going one second back allows for coarse file time stamps.
        Dim before As Date = Date.Now.AddSeconds(-1)
        f.PrintToPrinterToolStripMenuItem.PerformClick()
        Dim printed As IO.FileInfo = Nothing
        ' Polls every 500 ms, up to 120 times (60 seconds), for a non-empty PDF written since the
        ' click.
        For i As Integer = 1 To 120
            Threading.Thread.Sleep(500)
            If IO.Directory.Exists(folder) Then printed = New IO.DirectoryInfo(folder).GetFiles("*.pdf").FirstOrDefault(Function(p) p.LastWriteTime >= before AndAlso p.Length > 0)
            If printed IsNot Nothing Then Exit For
        Next
        ' The extra second gives the printer time to finish writing the file before it is read. If
        ' no file appeared, printed stays Nothing and the test fails here.
        Threading.Thread.Sleep(1000)
        Dim text As String = ExportTests.PdfText(printed.FullName)
        Assert.Contains("PRN-1", text)
        Assert.Contains("PRN-2", text)
        f.Close()
    End Sub

    <Fact>
    Sub NeitherPrintsWithoutThePrintRight()
        Dim f As GLMismatch = RefreshedForm("1110", 2)
        Dim pages As Integer
        AddHandler f.PrintDoc.PrintPage, Sub(s, e) pages += 1
        ' Both print commands are expected to refuse with the same message and raise no PrintPage.
        Assert.Equal({"You are not allowed to print!"}, Answer(Sub() f.PrintPreviewToolStripMenuItem.PerformClick()))
        Assert.Equal({"You are not allowed to print!"}, Answer(Sub() f.PrintToPrinterToolStripMenuItem.PerformClick()))
        Assert.Equal(0, pages)
        f.Close()
    End Sub
End Class
