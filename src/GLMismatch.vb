' Finds vouchers in a chosen date range whose debit total differs from their credit total, shows
' them in a grid, and lets the user open, export or print them. Loading restores the last date
' range from text files under the startup path and sets four rights flags from the access string.
' Refresh writes the range back, runs one aggregate query over gltran and gltranlink for the year
' tag, and binds the result to the grid. Excel, PDF and printed output all read the grid's rows
' through VoucherRows, and PDF and print share ReportHeading. Printing keeps its place across
' pages in PrintRow, which BeginPrint resets.
Imports System.Drawing.Printing
Imports System.Drawing
Public Class GLMismatch
    ''' <summary>
    ''' Result of the last refresh; the grid is bound to its DefaultView, so the grid columns follow
    ''' the query's column order.
    ''' </summary>
    Dim Dt As DataTable
    Dim mQuery As String
    ''' <summary>
    ''' Rights flags taken from the first four characters of sAccess at load; a position counts as
    ''' granted only when it holds "1".
    ''' </summary>
    Dim AlowAdd As Boolean
    Dim AlowEdt As Boolean
    Dim AlowDel As Boolean
    Dim AlowPrnt As Boolean
    ''' <summary>
    ''' Declared WithEvents so the BeginPrint and PrintPage handlers below fire; preview and direct
    ''' print share this one document.
    ''' </summary>
    Friend WithEvents PrintDoc As New PrintDocument
    ''' <summary>
    ''' Index into VoucherRows of the next row to draw; it outlives each PrintPage call so every
    ''' page continues where the previous one stopped.
    ''' </summary>
    Dim PrintRow As Integer

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, _
               ByVal keyData As System.Windows.Forms.Keys) As Boolean
        'allows us to automatically move to the next control when pressing enter, the same 
        'way as when pressing the tab key
        Dim keyPressed As Keys = CType(msg.WParam.ToInt32(), Keys)
        Dim IsHandled As Boolean
        Select Case keyPressed
            Case Keys.Enter
                ' The match is on the exact class name, upper-cased, so "Checkbox" still matches
                ' CheckBox, but a control of a derived class with another name falls to Case Else.
                Select Case ActiveControl.GetType().Name.ToUpper
                    Case "NumericUpDown".ToUpper
                        System.Windows.Forms.SendKeys.Send("{tab}")
                        IsHandled = True
                    Case "TextBox".ToUpper
                        System.Windows.Forms.SendKeys.Send("{tab}")
                        IsHandled = True
                    Case "RadioButton".ToUpper
                        System.Windows.Forms.SendKeys.Send("{tab}")
                        IsHandled = True
                    Case "DateTimePicker".ToUpper
                        System.Windows.Forms.SendKeys.Send("{tab}")
                        IsHandled = True
                    Case "ComboBox".ToUpper
                        System.Windows.Forms.SendKeys.Send("{tab}")
                        IsHandled = True
                    Case "Checkbox".ToUpper
                        System.Windows.Forms.SendKeys.Send("{tab}")
                        IsHandled = True
                    Case "TabControl".ToUpper
                        System.Windows.Forms.SendKeys.Send("{tab}")
                        IsHandled = True
                    Case "Splitcontainer".ToUpper
                        ' Leaves IsHandled False, so Enter on a SplitContainer is neither turned
                        ' into Tab nor passed to the base handler.
                        Exit Select
                    Case Else
                        IsHandled = MyBase.ProcessCmdKey(msg, keyData)
                End Select
            Case Else
                IsHandled = MyBase.ProcessCmdKey(msg, keyData)
        End Select
        Return IsHandled
    End Function

    Private Sub GLMismatch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim RepCaption As String = ""
        ' The version shown in the caption comes from a dll named after this assembly in
        ' sComponentPath; if that file is absent the caption ends in "Ver. " with nothing after
        ' it.
        Dim sFile As String = Me.GetType.Assembly.GetName.Name
        sFile = sFile + ".dll"
        If IO.File.Exists(sComponentPath + "\" + sFile) Then
            RepCaption = FileVersionInfo.GetVersionInfo(sComponentPath + "\" + sFile).FileVersion
        End If
        Me.Text = sMenudesc + " @ " + sCompName + " (" + sUserId + ") Ver. " + RepCaption
        ' Mid is 1-based and returns "" past the end, so a short access string leaves the missing
        ' rights False; "1101" grants add, edit and print but not delete.
        AlowAdd = Mid(sAccess, 1, 1) = "1"
        AlowEdt = Mid(sAccess, 2, 1) = "1"
        AlowDel = Mid(sAccess, 3, 1) = "1"
        AlowPrnt = Mid(sAccess, 4, 1) = "1"

        ' Any read error is ignored, so mdatefm and mdateto keep whatever they held before and the
        ' pickers are set from that.
        On Error Resume Next
        If IO.File.Exists(sStartupPath + "\parameters\" + "datefm.txt") Then
            mdatefm = IO.File.ReadAllText(sStartupPath + "\parameters\" + "datefm.txt")
        End If
        If IO.File.Exists(sStartupPath + "\parameters\" + "dateto.txt") Then
            mdateto = IO.File.ReadAllText(sStartupPath + "\parameters\" + "dateto.txt")
        End If
        On Error GoTo 0
        datefm.Value = mdatefm
        dateto.Value = mdateto
    End Sub

    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click
        mdatefm = datefm.Value
        mdateto = dateto.Value
        On Error Resume Next
        ' The same sDtQuery format is used for these files and for the dates in the SQL below.
        IO.File.WriteAllText(sStartupPath + "\parameters\" + "datefm.txt", Format(mdatefm, sDtQuery))
        IO.File.WriteAllText(sStartupPath + "\parameters\" + "dateto.txt", Format(mdateto, sDtQuery))
        On Error GoTo 0

        ' The inner union gives one row per voucher from gltran with its debit and credit sums,
        ' plus gltranlink debits and gltranlink credits as separate rows with 0 in the other
        ' column. Their names come from the first branch, so the outer query sums them per voucher
        ' and keeps only unbalanced ones. Example: gltran debit 500, credit 300, link credit 200
        ' gives 500 against 500 and is dropped; a link credit of 150 leaves Balance 50 and is
        ' shown.
        mQuery = "select dt.brancode,dt.vochdate,dt.vochtype,dt.vochno,sum(dt.debit) as Debit,sum(dt.credit) as Credit,"
        mQuery += "(sum(dt.debit)-sum(dt.credit)) as Balance "
        mQuery += "from ("
        mQuery += "Select a.brancode,a.vochdate,a.vochtype,a.vochno,"
        mQuery += "sum(isnull(a.dramount,0)) As Debit,sum(isnull(a.cramount,0)) As Credit "
        mQuery += "from gltran" + sYearTag + " a "
        ' Rows whose iscancel is null or not above zero are counted; the same filter is repeated
        ' in every branch.
        mQuery += "where (a.iscancel Is null Or a.iscancel<=0) "
        mQuery += "and a.vochdate between '" + Format(mdatefm, sDtQuery) + "' and '" + Format(mdateto, sDtQuery) + "' "
        mQuery += "group by a.brancode,a.vochdate,a.vochtype,a.vochno "
        mQuery += "union all "

        mQuery += "select a.brancode,a.vochdate,a.vochtype,a.vochno,"
        mQuery += "sum(isnull(a.dramount,0)),0 "
        mQuery += "from gltranlink" + sYearTag + " a "
        mQuery += "where (a.iscancel is null or a.iscancel<=0) "
        mQuery += "and a.vochdate between '" + Format(mdatefm, sDtQuery) + "' and '" + Format(mdateto, sDtQuery) + "' "
        mQuery += "group by a.brancode,a.vochdate,a.vochtype,a.vochno "
        mQuery += "union all "

        mQuery += "select a.brancode,a.vochdate,a.vochtype,a.vochno,"
        mQuery += "0,sum(isnull(a.cramount,0)) "
        mQuery += "from gltranlink" + sYearTag + " a "
        mQuery += "where (a.iscancel is null or a.iscancel<=0) "
        mQuery += "and a.vochdate between '" + Format(mdatefm, sDtQuery) + "' and '" + Format(mdateto, sDtQuery) + "' "
        mQuery += "group by a.brancode,a.vochdate,a.vochtype,a.vochno "
        mQuery += ") dt "
        mQuery += "group by dt.brancode,dt.vochdate,dt.vochtype,dt.vochno "
        mQuery += "having sum(Debit)<>sum(Credit)  "
        mQuery += "order by dt.brancode,dt.vochdate,dt.vochtype,dt.vochno  "
        Dt = getdata(dsnCompType, dsnCompStr, mQuery)
        DataGridView1.DataSource = Dt.DefaultView
        ' Runs after binding because the columns only exist then; it sets widths by position for
        ' the seven query columns.
        SetupGridView()
    End Sub
    ''' <summary>
    ''' Styles the grid and widths columns 0 to 6 in query order: brancode, vochdate, vochtype,
    ''' vochno, Debit, Credit, Balance.
    ''' </summary>
    Sub SetupGridView()
        With DataGridView1.ColumnHeadersDefaultCellStyle
            .BackColor = Color.Navy
            .ForeColor = Color.White
            .Font = New Font(DataGridView1.Font, FontStyle.Bold)
            .Alignment = DataGridViewContentAlignment.MiddleCenter
        End With
        With DataGridView1
            .ReadOnly = True
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .GridColor = Color.Black
            .RowHeadersVisible = True
            .Columns(0).Width = 100
            .Columns(1).Width = 100
            .Columns(2).Width = 100
            .Columns(3).Width = 100
            .Columns(4).Width = 120
            .Columns(5).Width = 120
            .Columns(6).Width = 120
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .MultiSelect = True
        End With
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' RowIndex is -1 for a header double-click, which this test skips.
        If DataGridView1.RowCount > 0 And e.RowIndex >= 0 Then
            ' If a cell value fails to convert, the variable keeps its default (0 or Nothing) and
            ' ShowSourceDoc is still called with it.
            On Error Resume Next
            Dim mvoc_type, mvoc_no As String
            Dim mBrancode As Integer
            With DataGridView1
                mBrancode = .Rows(e.RowIndex).Cells("brancode").Value
                mvoc_type = .Rows(e.RowIndex).Cells("vochtype").Value
                mvoc_no = .Rows(e.RowIndex).Cells("vochno").Value
            End With
            On Error GoTo 0
            ShowSourceDoc(mBrancode, mvoc_type, mvoc_no)
        End If
    End Sub

    Private Sub cmdExt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExt.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns True after telling the user when the grid has no rows; the exports and CanPrint stop
    ''' on it.
    ''' </summary>
    Private Function NoData() As Boolean
        If DataGridView1.Rows.Count <= 0 Then
            MsgBox("No Data Exist to Export!")
            Return True
        End If
        Return False
    End Function

    ' Asks where to write the report; "" when the user cancels.
    Private Function AskFile(ByVal sFilter As String, ByVal sName As String) As String
        Dim dlg As New SaveFileDialog
        dlg.Filter = sFilter
        dlg.FileName = sName
        If dlg.ShowDialog() <> DialogResult.OK Then Return ""
        Return dlg.FileName
    End Function

    ' The grid's voucher rows, without its empty new row.
    Private Function VoucherRows() As List(Of DataGridViewRow)
        Return DataGridView1.Rows.Cast(Of DataGridViewRow).Where(Function(row) Not row.IsNewRow).ToList()
    End Function

    ''' <summary>
    ''' Three lines: company name, menu description and the date range, formatted with each picker's
    ''' CustomFormat.
    ''' </summary>
    Private Function ReportHeading() As String
        Return sCompName + vbCrLf + sMenudesc + vbCrLf + "From " + Format(mdatefm, datefm.CustomFormat) + " To " + Format(mdateto, dateto.CustomFormat)
    End Function

    Private Sub ExportToExcelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToExcelToolStripMenuItem.Click
        If NoData() Then Exit Sub
        Dim sFile As String = AskFile("Excel files (*.xlsx)|*.xlsx", "GLMismatch.xlsx")
        If sFile = "" Then Exit Sub
        Using wb As New ClosedXML.Excel.XLWorkbook
            Dim ws As ClosedXML.Excel.IXLWorksheet = wb.Worksheets.Add("GLMismatch")
            Dim rows As List(Of DataGridViewRow) = VoucherRows()
            ' Row 1 holds the headers; grid row n goes to sheet row n + 2, so grid row 0 lands in
            ' row 2. Unlike PDF and print, no report heading is written.
            For c As Integer = 0 To DataGridView1.Columns.Count - 1
                ws.Cell(1, c + 1).Value = DataGridView1.Columns(c).HeaderText
                For Each row As DataGridViewRow In rows
                    ws.Cell(row.Index + 2, c + 1).Value = row.Cells(c).Value
                Next
            Next
            wb.SaveAs(sFile)
        End Using
        MsgBox("Exported to " + sFile)
    End Sub

    Private Sub ExportToPDFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToPDFToolStripMenuItem.Click
        If NoData() Then Exit Sub
        Dim sFile As String = AskFile("PDF files (*.pdf)|*.pdf", "GLMismatch.pdf")
        If sFile = "" Then Exit Sub
        ' A4 rotated gives a landscape page.
        Dim doc As New iTextSharp.text.Document(iTextSharp.text.PageSize.A4.Rotate())
        iTextSharp.text.pdf.PdfWriter.GetInstance(doc, New IO.FileStream(sFile, IO.FileMode.Create))
        doc.Open()
        doc.Add(New iTextSharp.text.Paragraph(ReportHeading()))
        ' The table has one column per grid column and each row adds exactly that many cells, so
        ' cells wrap into aligned rows in grid order.
        Dim tbl As New iTextSharp.text.pdf.PdfPTable(DataGridView1.Columns.Count)
        tbl.SpacingBefore = 10
        For Each col As DataGridViewColumn In DataGridView1.Columns
            tbl.AddCell(col.HeaderText)
        Next
        For Each row As DataGridViewRow In VoucherRows()
            For Each cell As DataGridViewCell In row.Cells
                ' FormattedValue puts the text as the grid displays it into the PDF.
                tbl.AddCell(CStr(cell.FormattedValue))
            Next
        Next
        doc.Add(tbl)
        doc.Close()
        MsgBox("Exported to " + sFile)
    End Sub

    ''' <summary>
    ''' When access is denied it shows its own message; when there are no rows, NoData has already
    ''' shown one.
    ''' </summary>
    Private Function CanPrint() As Boolean
        If NoData() Then Return False
        If Not AlowPrnt Then MsgBox("You are not allowed to print!")
        Return AlowPrnt
    End Function

    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        If Not CanPrint() Then Exit Sub
        ' The preview dialog runs the print events to render its pages, so BeginPrint resets
        ' PrintRow for each preview as well.
        Dim dlg As New PrintPreviewDialog
        dlg.Document = PrintDoc
        dlg.ShowDialog()
    End Sub

    Private Sub PrintToPrinterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToPrinterToolStripMenuItem.Click
        If CanPrint() Then PrintDoc.Print()
    End Sub

    Private Sub PrintDoc_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles PrintDoc.BeginPrint
        ' Without this reset a second print would start past the last row and produce only
        ' headings.
        PrintRow = 0
        PrintDoc.DefaultPageSettings.Landscape = True
    End Sub

    ' Draws the heading and the column headers, then as many voucher rows as fit on the page.
    Private Sub PrintDoc_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles PrintDoc.PrintPage
        Dim rows As List(Of DataGridViewRow) = VoucherRows()
        Dim fnt As Font = DataGridView1.Font
        Dim bold As New Font(fnt, FontStyle.Bold)
        Dim h As Single = bold.GetHeight(e.Graphics)
        Dim x As Single = e.MarginBounds.Left
        Dim y As Single = e.MarginBounds.Top
        e.Graphics.DrawString(ReportHeading(), bold, Brushes.Black, x, y)
        ' The heading has three lines, so four line heights leave one blank line before the column
        ' headers.
        y += 4 * h
        For Each col As DataGridViewColumn In DataGridView1.Columns
            e.Graphics.DrawString(col.HeaderText, bold, Brushes.Black, x, y)
            ' Grid pixel widths are used as page units, hundredths of an inch by default, so a
            ' 100-wide column takes one inch.
            x += col.Width
        Next
        y += h
        ' Rows are drawn while the next one still fits above the bottom margin; each new page
        ' redraws heading and headers, then resumes at PrintRow.
        Do While PrintRow < rows.Count AndAlso y + h <= e.MarginBounds.Bottom
            x = e.MarginBounds.Left
            For Each cell As DataGridViewCell In rows(PrintRow).Cells
                e.Graphics.DrawString(CStr(cell.FormattedValue), fnt, Brushes.Black, x, y)
                x += cell.OwningColumn.Width
            Next
            y += h
            PrintRow += 1
        Loop
        ' Setting this True makes the print engine call PrintPage again for another page.
        e.HasMorePages = PrintRow < rows.Count
    End Sub

    Private Sub ExitToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem2.Click
        Me.Close()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub


    Private Sub DataGridView1_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit

    End Sub
End Class
