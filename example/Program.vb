' The program's shell, cut down to its part for this form: it sets the session values from
' App.config and runs the form.
Module Program
    Sub Main()
        Dim cfg As Collections.Specialized.NameValueCollection = Configuration.ConfigurationManager.AppSettings
        sCompName = cfg("CompName")
        sUserId = cfg("UserId")
        sAccess = cfg("Access")
        sMenudesc = cfg("Menudesc")
        dsnCompType = cfg("dsnCompType")
        dsnCompStr = cfg("dsnCompStr")
        sYearTag = cfg("YearTag")
        sDtQuery = cfg("DtQuery")
        mdatefm = CDate(cfg("DateFrom"))
        mdateto = CDate(cfg("DateTo"))
        sStartupPath = Application.StartupPath
        sComponentPath = Application.StartupPath
        IO.Directory.CreateDirectory(sStartupPath + "\parameters")
        Application.Run(New GLMismatch)
    End Sub
End Module
