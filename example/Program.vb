' Example host. It stands in for the product's menu program, which is not in this repo: that
' program loads this module after login, sets the session globals and opens a screen. This one
' does the same with the settings of App.config, and nothing more.
Module Program
    Sub Main()
        Dim mSettings = ConfigurationManager.AppSettings
        sMenudesc = mSettings("Menudesc")
        sCompName = mSettings("CompName")
        sUserId = mSettings("UserId")
        sAccess = mSettings("Access")
        dsnCompType = mSettings("CompType")
        dsnCompStr = mSettings("CompStr")
        sComponentPath = Path.GetDirectoryName(GetType(HMConsultants).Assembly.Location)
        Application.Run(New HMConsultants)
    End Sub
End Module
