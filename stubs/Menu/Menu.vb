' A plain stand-in for the ERP's menu program, which is not part of this component. It sets the
' session that the menu hands over (DLLModule, DBFunctions) from App.config and opens the
' Inter-Location Transfer form; an optional argument is a voucher number to open it on.
Imports System.Configuration

Module Menu
    Sub Main(ByVal args() As String)
        Dim cfg = ConfigurationManager.AppSettings
        DBFunctions.dsnCompStr = cfg("ConnectionString")
        DLLModule.sUserId = cfg("UserId")
        DLLModule.sUserType = cfg("UserType")
        DLLModule.sAccess = cfg("Access")
        DLLModule.sBranCode = cfg("BranCode")
        DLLModule.sFormpara = cfg("VochType")
        DLLModule.sMenudesc = cfg("MenuText")
        DLLModule.sCompName = cfg("CompName")
        DLLModule.scompnameprint = cfg("CompName")
        DLLModule.sCompaddr = cfg("CompAddr")
        DLLModule.sComptelno = cfg("CompTel")
        DLLModule.dYearStart = Date.Parse(cfg("YearStart"))
        DLLModule.dYearEnd = Date.Parse(cfg("YearEnd"))
        DLLModule.stopfindnumbers = cfg("TopFindNumbers")
        DLLModule.sFindAutoRefr = True
        DLLModule.sComponentPath = IO.Path.GetDirectoryName(GetType(ICUpdtINT).Assembly.Location)
        If args.Length > 0 Then DLLModule.sLinkDoc = args(0)
        Application.EnableVisualStyles()
        Application.Run(New ICUpdtINT)
    End Sub
End Module
