' Session values that the program's shell sets before it shows a form, and the shell's shared
' routines that the form calls.
Public Module modGlobal
    Public sComponentPath, sStartupPath, sMenudesc, sCompName, sUserId, sAccess As String
    Public sDtQuery, sYearTag, dsnCompType, dsnCompStr As String
    Public mdatefm, mdateto As Date

    ' Runs sQuery on the database that dsnCompType (an ADO.NET provider's invariant name) and
    ' dsnCompStr name; aParams fill the query's ? placeholders in order, Nothing as NULL.
    Public Function getdata(ByVal dsnType As String, ByVal dsnStr As String, ByVal sQuery As String, ByVal ParamArray aParams() As Object) As DataTable
        Dim factory As Common.DbProviderFactory = Common.DbProviderFactories.GetFactory(dsnType)
        Dim dt As New DataTable
        Using con As Common.DbConnection = factory.CreateConnection()
            con.ConnectionString = dsnStr
            Dim cmd As Common.DbCommand = con.CreateCommand()
            cmd.CommandText = sQuery
            For Each v As Object In aParams
                Dim p As Common.DbParameter = cmd.CreateParameter()
                p.Value = If(v, DBNull.Value)
                cmd.Parameters.Add(p)
            Next
            Dim da As Common.DbDataAdapter = factory.CreateDataAdapter()
            da.SelectCommand = cmd
            da.Fill(dt)
        End Using
        Return dt
    End Function

    ' Shows a window with the lines of one voucher from gltran and gltranlink.
    Public Sub ShowSourceDoc(ByVal mBrancode As Integer, ByVal mvoc_type As String, ByVal mvoc_no As String)
        Dim sWhere As String = " where brancode=? and vochtype=? and vochno=? "
        Dim sQuery As String = "select 'gltran' as source,vochdate,dramount as debit,cramount as credit from gltran" + sYearTag + sWhere
        sQuery += "union all select 'gltranlink',vochdate,dramount,cramount from gltranlink" + sYearTag + sWhere + "order by 1,2"
        Dim frm As New Form
        Dim grid As New DataGridView
        frm.Text = "Voucher : " + CStr(mBrancode) + " " + mvoc_type + " " + mvoc_no
        grid.Dock = DockStyle.Fill
        grid.ReadOnly = True
        grid.DataSource = getdata(dsnCompType, dsnCompStr, sQuery, mBrancode, mvoc_type, mvoc_no, mBrancode, mvoc_type, mvoc_no)
        frm.Controls.Add(grid)
        frm.Show()
    End Sub
End Module
