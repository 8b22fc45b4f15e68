''' <summary>
''' Settings and state that all forms of the program share.
''' </summary>
Public Module Vars
    Public ProxyUsername As String = Nothing
    Public ProxyPassword As String = Nothing
    Public ProxyAdresse As String = Nothing
    Public ProxyAnonym As Boolean = False
    Public UseSystemProxy As Boolean = False
    Public AuthCheck As Boolean = False
    Public AuthUsername As String = Nothing
    Public AuthPassword As String = Nothing

    Public PrgName As String = "W2B"
    Public IntAppName As String = "w2b"
    Public IsBeta As Boolean = False
    Public DebugLog As Boolean = False
    Public CurrentAppPath As String = Application.ExecutablePath
    Public AppVersInfo As String = FileVersionInfo.GetVersionInfo(GetType(Vars).Assembly.Location).FileVersion
    Public AppVersTitle As String = "v" & AppVersInfo
    ' Not ApplicationData\W2B: CheckAutoStartAppVers deletes that old folder at every start.
    Public AppDataPath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\W2B"
    Public isAutoStarted As Boolean = False
    Public PcUid As String = Nothing

    ' The program's own server. W2B_SERVER points it at another address, e.g. http://127.0.0.1:8089/
    Private ServerBase As String = If(Environment.GetEnvironmentVariable("W2B_SERVER"), "http://www.webcam-tool.example/")
    ' 0 homepage, 1 download page, 2 collection, 3 app info, 4 update download, 5 ping,
    ' 6 thumbnail folder, 7 feedback, 8 donation, 9 new webcam, 10 error report
    Public GSON_Weblinks As String() = {ServerBase, ServerBase & "download.html", ServerBase & "gson/webcams",
        ServerBase & "gson/app", ServerBase & "gson/update", ServerBase & "gson/ping", ServerBase & "thumbs/",
        ServerBase & "feedback.html", ServerBase & "spenden.html", ServerBase & "gson/newcam", ServerBase & "gson/report"}

    Public WebCamId As String()
    ' Title, description, image URL, homepage, logo, operator site, minimum interval, thumbnail flag
    Public WebCamStrings(7) As String
    Public NetworkAv As Boolean = False
    Public ServerAv As Boolean = False
    Public UseBetrCode As Boolean = False
    Public BetrCode As String = ""
    Public ResetErrOnOk As Boolean = False
    Public UseHtmlUpdateMsg As Boolean = False
    Public PicDestPath As String = Nothing
    Public ChosenCamBefore As String = Nothing
    Public CamInfoShown As Boolean = False
    Public CamSearchShown As Boolean = False
End Module
