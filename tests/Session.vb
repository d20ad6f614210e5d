<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Sets the session going as example/ does, over the stand-in database, with rows of each test's own.
Module Session
    ''' <summary>
    ''' Sets every session value as Program.Main does, but with fixed test values. A new GUID folder
    ''' under the temp path keeps saved dates from leaking between tests, and both tables are
    ''' emptied before the form is shown.
    ''' </summary>
    Function OpenForm(Optional ByVal access As String = "1111") As GLMismatch
        sCompName = "Test Company"
        sUserId = "tester"
        sAccess = access
        sMenudesc = "G/L : Mis-match Transactions"
        dsnCompType = "System.Data.Odbc"
        dsnCompStr = "Driver={PostgreSQL Unicode};Server=127.0.0.1;Port=54329;Database=company;Uid=postgres"
        ' An empty year tag makes the queries use the plain gltran and gltranlink tables.
        sYearTag = ""
        sDtQuery = "yyyy-MM-dd"
        mdatefm = #3/1/2026#
        mdateto = #3/31/2026#
        sComponentPath = IO.Path.GetDirectoryName(GetType(GLMismatch).Assembly.Location)
        sStartupPath = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString())
        IO.Directory.CreateDirectory(IO.Path.Combine(sStartupPath, "parameters"))
        ' The statement returns no rows, so Fill only runs the deletes.
        getdata(dsnCompType, dsnCompStr, "delete from gltran; delete from gltranlink")
        Dim f As New GLMismatch
        f.Show()
        ' Handles pending window messages so the form is fully shown before the test clicks.
        Application.DoEvents()
        Return f
    End Function

    Sub AddRow(ByVal table As String, ByVal vochno As String, ByVal vochdate As Date, ByVal debit As Decimal, ByVal credit As Decimal, Optional ByVal iscancel As Integer = 0)
        ' The values are positional: branch 1, date, type 'JV', voucher number, debit, credit and
        ' cancel flag. This relies on both tables having that column order.
        getdata(dsnCompType, dsnCompStr, "insert into " + table + " values (1,?,'JV',?,?,?,?)", vochdate, vochno, debit, credit, iscancel)
    End Sub
End Module

' Answers, from a timer, the dialogs that click opens: a file dialog is given sFile and saved, any
' other dialog is closed. Returns the texts of the message boxes that it closed.
Module Dialogs
    ''' <summary>
    ''' The timer keeps ticking inside a modal dialog's message loop, which is how it reaches
    ''' dialogs that click opens. A modal form with a ComboBox is treated as a file dialog: its last
    ''' ComboBox gets sFile and its Save button is clicked. Any other modal form is closed, and its
    ''' private msgbox_text field is recorded when present.
    ''' </summary>
    Function Answer(ByVal click As Action, Optional ByVal sFile As String = "") As List(Of String)
        Dim messages As New List(Of String)
        Dim t As New Timer With {.Interval = 200, .Enabled = True}
        AddHandler t.Tick, Sub()
                               ' The list is copied first because closing a form changes
                               ' Application.OpenForms during the loop.
                               For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If Not frm.Modal Then Continue For
                                   Dim ctls As List(Of Control) = AllControls(frm)
                                   Dim fileName As Control = ctls.FindLast(Function(c) c.GetType() Is GetType(ComboBox))
                                   If fileName IsNot Nothing Then
                                       fileName.Text = sFile
                                       CType(ctls.Find(Function(c) c.Text = "Save"), Button).PerformClick()
                                   Else
                                       Dim box As Reflection.FieldInfo = frm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                       If box IsNot Nothing Then messages.Add(box.GetValue(frm))
                                       frm.Close()
                                   End If
                               Next
                           End Sub
        click()
        ' Stopping the timer once click returns keeps it from answering dialogs opened later.
        t.Stop()
        Return messages
    End Function

    ''' <summary>
    ''' Walks depth-first, adding each control before its children.
    ''' </summary>
    Function AllControls(ByVal parent As Control) As List(Of Control)
        Dim all As New List(Of Control)
        For Each c As Control In parent.Controls
            all.Add(c)
            all.AddRange(AllControls(c))
        Next
        Return all
    End Function
End Module
