''' <summary>
''' Tests the export menu items of GLMismatch. RefreshedForm loads two unbalanced vouchers and
''' refreshes the grid. Each export click then runs inside Answer, which types the target path into
''' the save dialog. The written file is read back, with ClosedXML for the workbook and with
''' pdftotext for the PDF.
''' </summary>
Public Class ExportTests
    Function RefreshedForm() As GLMismatch
        Dim f As GLMismatch = OpenForm()
        ' ODD-1 is 400 debit against 100 credit, so the test expects a difference of 300; ODD-2
        ' has no debit, so it expects -250.
        AddRow("gltran", "ODD-1", #3/6/2026#, 400, 100)
        AddRow("gltran", "ODD-2", #3/7/2026#, 0, 250)
        f.cmdRefresh.PerformClick()
        Return f
    End Function

    <Fact>
    Sub ExportToExcelWritesTheRows()
        Dim f As GLMismatch = RefreshedForm()
        Dim sFile As String = IO.Path.Combine(sStartupPath, "report.xlsx")
        Dim messages As List(Of String) = Answer(Sub() f.ExportToExcelToolStripMenuItem.PerformClick(), sFile)
        Assert.Equal({"Exported to " + sFile}, messages)
        Using wb As New ClosedXML.Excel.XLWorkbook(sFile)
            Dim ws As ClosedXML.Excel.IXLWorksheet = wb.Worksheet(1)
            Assert.Equal("vochno", ws.Cell(1, 4).GetString())
            ' The empty fourth row shows that only the two refreshed vouchers follow the header
            ' row.
            Assert.Equal({"ODD-1", "ODD-2", ""}, {ws.Cell(2, 4).GetString(), ws.Cell(3, 4).GetString(), ws.Cell(4, 4).GetString()})
            ' Column 7 holds the difference: 400 - 100 = 300.
            Assert.Equal(300D, ws.Cell(2, 7).GetValue(Of Decimal)())
        End Using
        f.Close()
    End Sub

    <Fact>
    Sub ExportToPdfWritesTheRows()
        Dim f As GLMismatch = RefreshedForm()
        Dim sFile As String = IO.Path.Combine(sStartupPath, "report.pdf")
        Answer(Sub() f.ExportToPDFToolStripMenuItem.PerformClick(), sFile)
        Dim text As String = PdfText(sFile)
        Assert.Contains("Test Company", text)
        ' The [\s\S]* parts let the match cross line breaks in the layout text while still fixing
        ' the order of the vouchers.
        Assert.Matches("ODD-1[\s\S]*300.00[\s\S]*ODD-2[\s\S]*-250.00", text)
        f.Close()
    End Sub

    <Fact>
    Sub ExportOfAnEmptyGridSaysSo()
        ' The form is not refreshed here, so the grid holds no rows when export is clicked.
        Dim f As GLMismatch = OpenForm()
        Assert.Equal({"No Data Exist to Export!"}, Answer(Sub() f.ExportToExcelToolStripMenuItem.PerformClick()))
        f.Close()
    End Sub

    Shared Function PdfText(ByVal sFile As String) As String
        ' The "-" output argument makes pdftotext write to standard output, which is redirected
        ' here. Redirection needs UseShellExecute off.
        Dim p As Process = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ + sFile + """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' The output is read to its end before waiting, so a full pipe cannot block the child
        ' process while this thread waits on it.
        Dim text As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return text
    End Function
End Class
