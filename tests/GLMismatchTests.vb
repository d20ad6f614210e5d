''' <summary>
''' Tests opening, refresh, double-click, closing and Enter handling on GLMismatch. Each test starts
''' from OpenForm, which gives it a new parameters folder and empty gltran and gltranlink tables.
''' </summary>
Public Class GLMismatchTests
    <Fact>
    Sub OpeningShowsCaptionAndDates()
        Dim f As GLMismatch = OpenForm()
        Assert.Equal("G/L : Mis-match Transactions @ Test Company (tester) Ver. 1.0.0.0", f.Text)
        ' The new parameters folder holds no saved dates, so the pickers are expected to show
        ' mdatefm and mdateto.
        Assert.Equal(#3/1/2026#, f.datefm.Value.Date)
        Assert.Equal(#3/31/2026#, f.dateto.Value.Date)
        f.Close()
        ' Dates saved in the parameters folder are expected to win over the session dates when a
        ' new form opens.
        IO.File.WriteAllText(IO.Path.Combine(sStartupPath, "parameters", "datefm.txt"), "2026-02-01")
        IO.File.WriteAllText(IO.Path.Combine(sStartupPath, "parameters", "dateto.txt"), "2026-02-28")
        f = New GLMismatch
        f.Show()
        Assert.Equal(#2/1/2026#, f.datefm.Value.Date)
        Assert.Equal(#2/28/2026#, f.dateto.Value.Date)
        f.Close()
    End Sub

    <Fact>
    Sub RefreshListsOnlyUnbalancedVouchers()
        Dim f As GLMismatch = OpenForm()
        ' BAL is balanced across both tables: debit 500 against credit 300 + 200 = 500.
        AddRow("gltran", "BAL", #3/5/2026#, 500, 300)
        AddRow("gltranlink", "BAL", #3/5/2026#, 0, 200)
        AddRow("gltran", "ODD", #3/6/2026#, 400, 100)
        ' For ODD, the cancelled 70 credit is expected to be left out. That leaves debit 400 + 50
        ' = 450 against credit 100, a difference of 350.
        AddRow("gltranlink", "ODD", #3/6/2026#, 50, 0)
        AddRow("gltranlink", "ODD", #3/6/2026#, 0, 70, 1)
        ' CAN has only a cancelled row, and OUT falls after dateto, so neither is expected in the
        ' grid.
        AddRow("gltran", "CAN", #3/7/2026#, 900, 0, 1)
        AddRow("gltran", "OUT", #4/1/2026#, 900, 0)
        f.cmdRefresh.PerformClick()
        ' Refresh is expected to save both dates in the sDtQuery format.
        Assert.Equal("2026-03-01", IO.File.ReadAllText(IO.Path.Combine(sStartupPath, "parameters", "datefm.txt")))
        Assert.Equal("2026-03-31", IO.File.ReadAllText(IO.Path.Combine(sStartupPath, "parameters", "dateto.txt")))
        Dim rows As DataView = f.DataGridView1.DataSource
        Assert.Equal(1, rows.Count)
        Assert.Equal("ODD", rows(0)("vochno"))
        ' Columns 4, 5 and 6 (zero-based) are expected to hold debit, credit and difference.
        Assert.Equal({450D, 100D, 350D}, {rows(0)(4), rows(0)(5), rows(0)(6)})
        Assert.Equal(7, f.DataGridView1.Columns.Count)
        f.Close()
    End Sub

    <Fact>
    Sub DoubleClickShowsVoucherLines()
        Dim f As GLMismatch = OpenForm()
        AddRow("gltran", "ODD", #3/6/2026#, 400, 100)
        AddRow("gltranlink", "ODD", #3/6/2026#, 0, 70)
        f.cmdRefresh.PerformClick()
        ' OnCellDoubleClick is protected, so it is called through reflection to raise
        ' CellDoubleClick on cell (0, 0) without a mouse.
        GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.DataGridView1, {New DataGridViewCellEventArgs(0, 0)})
        Dim doc As Form = Application.OpenForms(Application.OpenForms.Count - 1)
        ' "1 JV" comes from the branch and type that AddRow always inserts.
        Assert.Equal("Voucher : 1 JV ODD", doc.Text)
        Dim lines As DataTable = CType(doc.Controls(0), DataGridView).DataSource
        ' ShowSourceDoc orders by source first, so the gltran line comes before the gltranlink
        ' line.
        Assert.Equal({"gltran", "gltranlink"}, {lines.Rows(0)("source"), lines.Rows(1)("source")})
        Assert.Equal(70D, CDec(lines.Rows(1)("credit")))
        doc.Close()
        f.Close()
    End Sub

    <Fact>
    Sub CloseButtonAndExitMenusCloseTheForm()
        For Each click As Action(Of GLMismatch) In {Sub(f As GLMismatch) f.cmdExt.PerformClick(), Sub(f As GLMismatch) f.ExitToolStripMenuItem2.PerformClick(), Sub(f As GLMismatch) f.ExitToolStripMenuItem.PerformClick()}
            ' Each close path gets its own fresh form, because a closed form cannot be reused.
            Dim frm As GLMismatch = OpenForm()
            click(frm)
            Assert.True(frm.IsDisposed)
        Next
    End Sub

    <Fact>
    Sub EnterMovesToTheNextControl()
        Dim f As GLMismatch = OpenForm()
        Dim focused As Control = Nothing
        ' SendKeys needs a running message loop, which Application.Run provides. The first tick
        ' focuses datefm and sends Enter. The second tick, 300 ms later, records where focus went
        ' and closes the form, which ends Run.
        Dim t As New Timer With {.Interval = 300, .Enabled = True}
        AddHandler t.Tick, Sub()
                               If focused Is Nothing Then
                                   f.datefm.Focus()
                                   focused = f.ActiveControl
                                   SendKeys.Send("{ENTER}")
                               Else
                                   t.Stop()
                                   focused = f.ActiveControl
                                   f.Close()
                               End If
                           End Sub
        Application.Run(f)
        Assert.Same(f.dateto, focused)
    End Sub
End Class
