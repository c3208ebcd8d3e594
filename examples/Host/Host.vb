Imports System.Configuration
Imports System.IO

''' <summary>
''' Does the host menu program's part: fills the login context, the connection and the web address
''' from App.config, passes the layout (HMREC, HMRECC or another tag) and an optional appointment id
''' and MR number from the command line, and runs the Patient Receipts form.
''' Usage: Host.exe [HMREC|HMRECC|other] [appid] [mrno]
''' </summary>
Module Host
    <STAThread>
    Sub Main(ByVal args As String())
        Application.EnableVisualStyles()
        sUserId = ConfigurationManager.AppSettings("User")
        sAccess = "1111"
        sCompName = ConfigurationManager.AppSettings("Company")
        sMenudesc = "Patient Receipts"
        sComponentPath = Path.GetDirectoryName(GetType(HMUpdtREC).Assembly.Location)
        DBFunctions.dsnCompStr = ConfigurationManager.AppSettings("Connection")
        DBFunctions.sWebAddress = ConfigurationManager.AppSettings("WebAddress")
        sFormpara = If(args.Length > 0, args(0), "HMREC")
        If args.Length > 1 Then sfindappid = Val(args(1))
        If args.Length > 2 Then sFindMRNo = Val(args(2))
        Application.Run(New HMUpdtREC)
    End Sub
End Module
