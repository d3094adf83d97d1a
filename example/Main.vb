''' <summary>
''' The start: does the menu program's part, setting the session from App.config and loading the
''' branches, then runs the Item Price Structure screen.
''' </summary>
Module Main
    Sub Main()
        Dim cfg As Specialized.NameValueCollection = ConfigurationManager.AppSettings
        sCompName = cfg("CompName")
        scompnameprint = cfg("CompName")
        sUserId = cfg("UserId")
        sAccess = cfg("Access")
        sBranCode = cfg("BranCode")
        sYearTag = cfg("YearTag")
        sMenudesc = cfg("MenuDesc")
        dsnCompType = cfg("ProviderName")
        dsnCompStr = cfg("ConnectionString")
        sComponentPath = Application.StartupPath
        dtbranches = getdataseq(dsnCompType, dsnCompStr, "select brancode,brandesc from adbranches order by brancode")
        snoofbranches = dtbranches.Rows.Count
        Application.Run(New ICVIEWPSTRU.ICViewPStru)
    End Sub
End Module
