<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Sets the session going as example/ does, over the stand-in database, with rows of each test's own.
Module Session
    Function OpenForm(Optional ByVal access As String = "1111") As GLMismatch
        sCompName = "Test Company"
        sUserId = "tester"
        sAccess = access
        sMenudesc = "G/L : Mis-match Transactions"
        dsnCompType = "System.Data.Odbc"
        dsnCompStr = "Driver={PostgreSQL Unicode};Server=127.0.0.1;Port=54329;Database=company;Uid=postgres"
        sYearTag = ""
        sDtQuery = "yyyy-MM-dd"
        mdatefm = #3/1/2026#
        mdateto = #3/31/2026#
        sComponentPath = IO.Path.GetDirectoryName(GetType(GLMismatch).Assembly.Location)
        sStartupPath = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString())
        IO.Directory.CreateDirectory(IO.Path.Combine(sStartupPath, "parameters"))
        getdata(dsnCompType, dsnCompStr, "delete from gltran; delete from gltranlink")
        Dim f As New GLMismatch
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Sub AddRow(ByVal table As String, ByVal vochno As String, ByVal vochdate As Date, ByVal debit As Decimal, ByVal credit As Decimal, Optional ByVal iscancel As Integer = 0)
        getdata(dsnCompType, dsnCompStr, "insert into " + table + " values (1,?,'JV',?,?,?,?)", vochdate, vochno, debit, credit, iscancel)
    End Sub
End Module
