Imports System.IO
Imports System.Management
Imports Microsoft.VisualBasic.Devices
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    '##############################
    '### Speicherfunktion 1.4.0 ###
    '##############################
    Private Sub SaveConfig()
        ' SaveCrypt and ProxyCrypt are the key inputs for the two stored passwords. Each is first
        ' passed through AddIn.GetPcUID, and it is used directly as the key only when that call
        ' throws.
        Dim SaveCrypt As String = "dk8(83ol123!-ad+*DEc"
        Dim ProxyCrypt As String = "5Hf43368Kg5f3C3dF9-7dD9!"

        ' Every setting is held as a string because each one ends up as the value part of a
        ' "key=value" line in config.ini.
        Dim CSet_URL As String = Nothing
        Dim CSet_Reihe As String = Nothing
        Dim CSet_Auth As String = Nothing
        Dim CSet_AuthName As String = Nothing
        Dim CSet_AuthPw As String = Nothing
        Dim CSet_Error As String = Nothing
        Dim CSet_Proxy As String = Nothing
        Dim CSet_ProxyAnonym As String = Nothing
        Dim CSet_ProxyUser As String = Nothing
        Dim CSet_ProxyPW As String = Nothing
        Dim CSet_ProxyAddr As String = Nothing
        Dim CSet_Position_X As String = Nothing
        Dim CSet_Position_Y As String = Nothing
        Dim CSetStr As String = Nothing
        Dim CSet_ClosQuest As String = Nothing
        Dim CSet_ReiheAx As String = Nothing
        Dim CSet_ReiheZufall As String = Nothing
        Dim CSet_ServerAv As String = Nothing
        Dim CSet_NewCamAlert As String = Nothing
        Dim CSet_EnableBetrCode As String = Nothing
        Dim CSet_BetrCode As String = Nothing
        Dim CSet_DefDwlDir As String = Nothing
        Dim CSet_ServerErr As String = Nothing

        CSet_URL = Turl.Text

        CSet_Reihe = Tsek.Text

        ' Check boxes are stored as the lowercase literals "true" and "false", not as
        ' Boolean.ToString output, which would give "True" and "False".
        If Cauth.Checked = True Then CSet_Auth = "true" Else CSet_Auth = "false"

        CSet_AuthName = Tname.Text

        CSet_AuthPw = Tpw.Text

        CSet_Error = ErrorTolleranz.Text

        If ProxySystem.Checked = True Then CSet_Proxy = "true" Else CSet_Proxy = "false"
        If AnonymProxy.Checked = True Then CSet_ProxyAnonym = "true" Else CSet_ProxyAnonym = "false"
        CSet_ProxyUser = ProxyUserText.Text
        CSet_ProxyPW = ProxyPwText.Text
        CSet_ProxyAddr = ProxyAdresseText.Text

        ' The integer coordinates are converted to strings implicitly on assignment. A form at
        ' (120, 80) writes "x=120" and "y=80".
        CSet_Position_X = Me.Location.X
        CSet_Position_Y = Me.Location.Y

        If ClosQuest.Checked = True Then CSet_ClosQuest = "true" Else CSet_ClosQuest = "false"
        If ReiheCheckBox.Checked = True Then CSet_ReiheAx = "true" Else CSet_ReiheAx = "false"
        If WbCmReiheZufall.Checked = True Then CSet_ReiheZufall = "true" Else CSet_ReiheZufall = "false"
        If ServerAVcheck.Checked = True Then CSet_ServerAv = "true" Else CSet_ServerAv = "false"
        ' UseBetrCode and BetrCode are fields, not controls. GetSetEnabledFeatures can force
        ' UseBetrCode to False and empty the code box before this save runs.
        If UseBetrCode = True Then CSet_EnableBetrCode = "true" Else CSet_EnableBetrCode = "false"
        CSet_BetrCode = BetrCode
        CSet_DefDwlDir = TxtDwlFolder.Text
        If ResetErrOnOk = True Then CSet_ServerErr = "true" Else CSet_ServerErr = "false"

        Try
            ' The key is GetPcUID(SaveCrypt), falling back to the raw SaveCrypt if that call
            ' throws. Every "=" in the result is then replaced by "!!<>!!", so the first "=" on
            ' the line stays the key/value separator. For example, "ab=c" is stored as
            ' "ab!!<>!!c".
            CSet_AuthPw = AddIn.EncryptString(AddIn.GetPcUID(SaveCrypt), CSet_AuthPw).Replace("=", "!!<>!!")
        Catch ex As Exception
            CSet_AuthPw = AddIn.EncryptString(SaveCrypt, CSet_AuthPw).Replace("=", "!!<>!!")
        End Try
        Try
            ' The proxy password goes through the same derive-or-fallback step with its own key,
            ' so the two password fields never share a key.
            CSet_ProxyPW = AddIn.EncryptString(AddIn.GetPcUID(ProxyCrypt), CSet_ProxyPW).Replace("=", "!!<>!!")
        Catch ex As Exception
            CSet_ProxyPW = AddIn.EncryptString(ProxyCrypt, CSet_ProxyPW).Replace("=", "!!<>!!")
        End Try

        ' One line per setting, joined with vbNewLine, with no line break after the last entry.
        ' url, authuser, proxyanon, proxyaddr and proxyuser are escaped here, the two passwords
        ' were escaped above, and the remaining values are written as they are.
        CSetStr = _
            "appvers=" & AppVersInfo & vbNewLine & _
            "x=" & CSet_Position_X & vbNewLine & _
            "y=" & CSet_Position_Y & vbNewLine & _
            "url=" & CSet_URL.Replace("=", "!!<>!!") & vbNewLine & _
            "intv=" & CSet_Reihe & vbNewLine & _
            "auth=" & CSet_Auth & vbNewLine & _
            "authuser=" & CSet_AuthName.Replace("=", "!!<>!!") & vbNewLine & _
            "authpw=" & CSet_AuthPw & vbNewLine & _
            "err=" & CSet_Error & vbNewLine & _
            "proxy=" & CSet_Proxy & vbNewLine & _
            "proxyanon=" & CSet_ProxyAnonym.Replace("=", "!!<>!!") & vbNewLine & _
            "proxyaddr=" & CSet_ProxyAddr.Replace("=", "!!<>!!") & vbNewLine & _
            "proxyuser=" & CSet_ProxyUser.Replace("=", "!!<>!!") & vbNewLine & _
            "proxypw=" & CSet_ProxyPW & vbNewLine & _
            "closequest=" & CSet_ClosQuest & vbNewLine & _
            "camseries=" & CSet_ReiheAx & vbNewLine & _
            "random=" & CSet_ReiheZufall & vbNewLine & _
            "serverav=" & CSet_ServerAv & vbNewLine & _
            "newwebcamalert=" & CSet_NewCamAlert & vbNewLine & _
            "usecode=" & CSet_EnableBetrCode & vbNewLine & _
            "code=" & CSet_BetrCode & vbNewLine & _
            "dwlfolder=" & CSet_DefDwlDir & vbNewLine & _
            "reseterronok=" & CSet_ServerErr

        ' The whole file is overwritten on each save. There is no Try here, so a missing
        ' AppDataPath folder or a write error propagates to the caller.
        Dim CSetFile As String = AppDataPath & "\config.ini"

        File.WriteAllText(CSetFile, CSetStr)

        ' Every config save also rewrites the series list next to config.ini.
        SaveW2Bseries(AppDataPath & "\series.w2b")
    End Sub

    '########################################
    '### Speicherfunktion Reihe ab Vers. 2 ##
    '########################################
    Private Sub SaveW2Bseries(ByVal FilePath As String)
        ' SeriesCache starts as Nothing. Concatenating Nothing with a string just yields that
        ' string, so the first item needs no special case.
        Dim SeriesCache As String = Nothing

        ' WbCaReihe auslesen:
        For Each SerienElement In WbCaReihe.Items
            ' IndexOf returns the first match. If the last item duplicates an earlier one, this
            ' test fails for it and a trailing line break is written. The loader then drops the
            ' empty piece that results.
            If WbCaReihe.Items.IndexOf(SerienElement) = WbCaReihe.Items.Count - 1 Then
                SeriesCache = SeriesCache & SerienElement
            Else
                SeriesCache = SeriesCache & SerienElement.ToString & vbNewLine
            End If
        Next

        ' WbCaReihe eintragen:
        If SeriesCache = Nothing Then SeriesCache = " "

        ' vbNewLine is CR+LF, and removing every LF leaves bare CR separators, matching the Cr
        ' split in LoadW2Bseries. Items "a" and "b" become "a" CR "b".
        File.WriteAllText(FilePath, SeriesCache.Replace(vbLf, ""))

    End Sub

    '##########################################################
    '### Reihencode und Parameter aus Klartext zuweisen V.3 ###
    '##########################################################
    Private Sub LoadW2Bseries(ByVal FilePath As String)
        ' If the file is missing, nothing happens, and the items already in WbCaReihe are kept.
        If File.Exists(FilePath) Then
            Dim FileContent As String = File.ReadAllText(FilePath)
            ' The text is split on CR only. Files written by SaveW2Bseries contain no LF, but a
            ' CR+LF file would leave an LF at the start of each later piece.
            Dim FSplit() As String = FileContent.Split(ControlChars.Cr)

            ' The list is cleared only after the file is known to exist, so a failed load never
            ' empties it.
            WbCaReihe.Items.Clear()

            For Each Zeile As String In FSplit
                ' In VB, a string compare against Nothing treats "" as equal. Empty pieces, the
                ' single-space marker and pieces that are exactly a line break are all skipped.
                If Not Zeile = vbNewLine And Not Zeile = vbLf And Not Zeile = Nothing And Not Zeile = " " Then WbCaReihe.Items.Add(Zeile)
            Next
        End If
    End Sub


    '##########################
    '### webcamtoday-Abruf  ###
    '### (Update der Liste) ###
    '###     Version 1.1.0  ###
    '##########################
    Private Sub GetList()
        ' The reply is a ";"-separated list of "name#id" entries, and the last piece after the
        ' closing ";" is ignored. "A#1;B#2;" splits into three pieces, so WebCamId gets two slots
        ' and Cams two names with matching indexes.
        Dim CamlistRaw As String = NetWeb.HTTPStringGet(GSON_Weblinks(2), "v=" & AppVersInfo, ProxyUsername, ProxyPassword, ProxyAdresse, ProxyAnonym, UseSystemProxy, True)
        ' An empty reply splits into one piece, so WebCamId becomes an empty array and the loop
        ' runs zero times.
        Dim CamlistString() As String = CamlistRaw.Split(";"c)
        ReDim WebCamId(CamlistString.Length - 2)
        Dim CamlistSingleItem() As String
        Cams.Items.Clear()
        For I As Integer = 0 To CamlistString.Length - 2
            CamlistSingleItem = CamlistString(I).Split("#"c)
            Cams.Items.Add(CamlistSingleItem(0))
            WebCamId(I) = CamlistSingleItem(1)
        Next
    End Sub

    '##########################################################
    '### Mindestintervall in der Datenbank Online abfragen  ###
    '### (Prüfen ob die angegebene URL in der DB vorhanden ###
    '###  ist.                                             ###
    '###  Eingabe: URL, Ausgabe: SekundenInterwall         ###
    '###                          "1" für nicht in DB      ###
    '###                          "0" für kein Intervall   ###
    '###                     Version 1.0.1                 ###
    '##########################################################
    Private Function CheckURLInDB(ByVal CheckUrl As String)
        ' The URL is form-encoded before being added to the POST body. The reply string is
        ' returned unchanged, and callers treat it as a number of seconds.
        Dim DBPostRequest As String = "v=" & AppVersInfo & "&url=" & NetWeb.URLEncode(CheckUrl)
        If UseBetrCode = True Then
            DBPostRequest = DBPostRequest & "&hash=" & BetrCode
        End If
        Return NetWeb.HTTPStringPost(GSON_Weblinks(2), DBPostRequest, ProxyUsername, ProxyPassword, ProxyAdresse, ProxyAnonym, UseSystemProxy, True)
    End Function

    '##########################################################
    '### Überprüfen ob die URL größer als das Mindestzeit-  ###
    '### intervall (ServerSeitig) ist. Falls nein einstellen.
    '### Version 1.0.1
    '##########################################################
    Private Sub CheckMinIntervall(ByVal NoOnlineCheck As Boolean)
        ' With an empty URL, nothing is checked and the timer interval keeps its previous value.
        If Not Turl.Text = Nothing Then
            Try
                ' When NoOnlineCheck is True, the last value stored in WebCamStrings(6) is reused
                ' instead of asking the server.
                If NoOnlineCheck = False Then
                    WebCamStrings(6) = CheckURLInDB(Turl.Text)
                End If
                ' An empty reply or "0" means no server minimum, so only the 5-second floor
                ' applies. Tsek "3" becomes "5". Tsek "3" with a server value of "10" becomes
                ' "10", giving an interval of 10000 ms.
                If WebCamStrings(6) = Nothing Then WebCamStrings(6) = "0"
                If WebCamStrings(6) = "0" Then
                    If Integer.Parse(Tsek.Text) < 5 Then Tsek.Text = "5"
                ElseIf CDbl(Tsek.Text) < Integer.Parse(WebCamStrings(6)) Then
                    Tsek.Text = WebCamStrings(6)
                End If
                AktTimer.Interval = Integer.Parse(Tsek.Text) * 1000
            Catch ex As Exception
                MsgBox(ex.Message & vbNewLine & vbNewLine & "Fehlercode 2", MsgBoxStyle.Critical, PrgName)
                If IsBeta = True Then MsgBox(ex.ToString, MsgBoxStyle.Information, "W2B - Fehlercode 2 - DEGUB")
            End Try
        End If
    End Sub

    '##########################################################
    '### zusammen mit GetLowestIntervall dient zur überprüfung
    '### ob der variable webcamstrings(6) als mis. zeitintervall
    '### genommen oder das von webcamstrings(6) ist
    '### Ausgabe: Name des Seriencodes mit dem niedrigsten Wert
    '### Version: 1.1.0
    '##########################################################
    Private Sub CheckMinIntvReihe()
        Try
            ' ServerAv is maintained by CheckInetAV. When offline, only the 5-second floor is
            ' enforced, and a green, non-static status message is shown.
            If ServerAv = False Then
                If Integer.Parse(Tsek.Text) < 5 Then Tsek.Text = "5"
                ChangeStatusText("Server nicht erreichbar! Bitte Netzwerk prüfen!", True, False)
                Exit Sub
            End If

            ' VglWbCmReihe holds the series URLs whose minimums were last fetched. The server is
            ' asked again only when the list contains a URL missing from that set. Removing items
            ' therefore triggers no new query, and an empty list counts as complete.
            Dim VglListComplete As Boolean = True
            For Each VglSerie In WbCaReihe.Items
                If Not VglWbCmReihe.Contains(CStr(VglSerie)) Then VglListComplete = False
            Next

            If Not VglListComplete = True Then
                Dim LowestIntval As Integer = 0
                Dim TempIntVal As Integer = 0

                ' The set is rebuilt for the whole current list, so each URL is queried again, not
                ' only the new ones.
                ReDim VglWbCmReihe(0 To (WbCaReihe.Items.Count) - 1)

                For I As Integer = 0 To VglWbCmReihe.Length - 1
                    ' The reply is converted to Integer implicitly, and non-numeric text throws
                    ' into the Catch below. Despite its name, LowestIntval keeps the largest
                    ' reply.
                    TempIntVal = CheckURLInDB(WbCaReihe.Items.Item(I))
                    VglWbCmReihe(I) = WbCaReihe.Items.Item(I)
                    If TempIntVal > LowestIntval Then LowestIntval = TempIntVal
                Next

                WebCamStrings(6) = Math.Ceiling(LowestIntval / WbCaReihe.Items.Count)

                If Integer.Parse(WebCamStrings(6)) < 5 Then WebCamStrings(6) = "5"
            End If

            ' From here on, the same rules as in CheckMinIntervall apply. When the list was
            ' complete, the previously stored WebCamStrings(6) is used.
            If WebCamStrings(6) = "0" Or WebCamStrings(6) = Nothing Then
                If Integer.Parse(Tsek.Text) < 5 Then Tsek.Text = "5"
            ElseIf CDbl(Tsek.Text) < Integer.Parse(WebCamStrings(6)) Then
                Tsek.Text = WebCamStrings(6)
            End If
            AktTimer.Interval = Integer.Parse(Tsek.Text) * 1000

        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & vbNewLine & "Fehlercode 3", MsgBoxStyle.Critical, PrgName)
            If IsBeta = True Then MsgBox(ex.ToString, MsgBoxStyle.Information, "W2B - Fehlercode 3 - DEGUB")
        End Try
    End Sub

    '##########################################################
    '### Setzen des Statustextes
    '### Version 1.0.0
    '##########################################################
    Private Sub ChangeStatusText(ByVal StatTxt As String, ByVal Hinweis As Boolean, ByVal Statisch As Boolean)
        ' Hinweis chooses a green hint over normal black text. Unless Statisch is True,
        ' StatTxtTimer is started for the message.
        If Hinweis = True Then
            StatusText.ForeColor = Color.Green
        Else
            StatusText.ForeColor = Color.Black
        End If
        StatusText.Text = StatTxt
        If Statisch = False Then StatTxtTimer.Enabled = True
    End Sub

    Private Sub ClearStatusText()
        ' This restores the default black color and empty text that ChangeStatusText overrides.
        StatusText.ForeColor = Color.Black
        StatusText.Text = Nothing
    End Sub

    '##########################################################
    '### Update - Check
    '### Version 1.1.0
    '##########################################################
    Private Sub DoUpdate()
        Try
            '### Check ###
            If UpdateAv = True Then

                ' The message text is shown as HTML in UpdateDialog when GetSetEnabledFeatures
                ' turned on UseHtmlUpdateMsg. Otherwise it appears in a plain Yes/No box.
                Dim UpdateRawInfoMsg As String = NetWeb.HTTPStringGet(GSON_Weblinks(3), "a=" & IntAppName & "&v=msg", ProxyUsername, ProxyPassword, ProxyAdresse, ProxyAnonym, UseSystemProxy, True)
                '### WINDOW DIALOG ###
                Dim UpdateAvAnsw As Boolean = False
                If UseHtmlUpdateMsg = True Then
                    Dim UpdateFrm As New UpdateDialog(UpdateRawInfoMsg)
                    If UpdateFrm.ShowDialog() = DialogResult.Yes Then UpdateAvAnsw = True
                ElseIf MsgBox("Eine neue Version ist verfügbar!" & vbNewLine & vbNewLine & UpdateRawInfoMsg & vbNewLine & vbNewLine & "Jetzt automatisch herunterladen?", MsgBoxStyle.YesNo, PrgName & " - Update verfügbar") = MsgBoxResult.Yes Then
                    UpdateAvAnsw = True
                End If

                '### Download ###
                If UpdateAvAnsw = True Then
                    Dim DwlUrl As String = NetWeb.HTTPStringGet(GSON_Weblinks(4), "a=" & IntAppName & "&v=dwl", ProxyUsername, ProxyPassword, ProxyAdresse, ProxyAnonym, UseSystemProxy, False)
                    Dim DwlCSum As String = NetWeb.HTTPStringGet(GSON_Weblinks(4), "a=" & IntAppName & "&v=id", ProxyUsername, ProxyPassword, ProxyAdresse, ProxyAnonym, UseSystemProxy, True)
                    '##########################################################################
                    '### Suche nach gültigem Dateipfad und Namen für den   Updatedownload   ###
                    '##########################################################################
                    Dim VerifCch As String = Nothing
                    ' The dialog repeats while the chosen path equals the running executable's
                    ' path, ignoring case, so the download can never overwrite the running
                    ' program. Cancelling ends the update, clears UpdateAv and shows UpdateLnk.
                    Do
                        If FileSaveDialog.ShowDialog = DialogResult.Cancel Then
                            UpdateAv = False
                            UpdateLnk.Visible = True
                            Exit Sub
                        End If
                        NewVersUpdatePath = FileSaveDialog.FileName
                        ' Off Windows there is no System folder: GetFolderPath gives "", which Replace refuses.
                        If System.Environment.GetFolderPath(Environment.SpecialFolder.System) <> "" AndAlso NewVersUpdatePath.Contains(System.Environment.GetFolderPath(Environment.SpecialFolder.System)) Then NewVersUpdatePath = NewVersUpdatePath.Replace(System.Environment.GetFolderPath(Environment.SpecialFolder.System), System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
                    Loop While Not System.Windows.Forms.Application.ExecutablePath.ToLower <> NewVersUpdatePath.ToLower

                    ' ".exe" is appended only when neither ".exe" nor ".EXE" appears anywhere in
                    ' the path. "C:\dl\w2b" becomes "C:\dl\w2b.exe", while "w2b.Exe" still gains a
                    ' second suffix.
                    If NewVersUpdatePath.Contains(".exe") = False And NewVersUpdatePath.Contains(".EXE") = False Then
                        NewVersUpdatePath = NewVersUpdatePath & ".exe"
                    End If

                    ' The download shows a progress UI, uses no credentials and a 1000 ms
                    ' connection timeout, and overwrites any existing file.
                    My.Computer.Network.DownloadFile(DwlUrl, NewVersUpdatePath, "", "", True, 1000, True)
                    '##########################################################################
                    '### Verifizieren der Datei
                    '##########################################################################
                    VerifCch = AddIn.ComputeHashofFile(NewVersUpdatePath, 3)
                    ' The file hash is salted with a fixed suffix and rehashed three times, using
                    ' modes 2, 0 and 4. Changing any salt, mode or the order makes every download
                    ' fail the comparison below.
                    VerifCch = AddIn.ComputeHashofText(VerifCch & ")U0f9§jFDJÖl2", 2)
                    VerifCch = AddIn.ComputeHashofText(VerifCch & "(DFoklöD98/78JL§!!°kl", 0)
                    VerifCch = AddIn.ComputeHashofText(VerifCch & "lkajsedf98/)=(/Z )uih3lkklksd", 4)
                    ' The comparison is an exact string match. On a mismatch, the file is removed
                    ' and UpdateAv is cleared, so FormClosing will not launch it.
                    If Not DwlCSum = VerifCch Then
                        File.Delete(NewVersUpdatePath)
                        MsgBox("Das heruntergeladene Update konnte nicht verifiziert werden! Der Updatevorgang ist fehlgeschlagen!", MsgBoxStyle.Critical, PrgName)
                        UpdateAv = False
                        NewVersUpdatePath = Nothing
                        Exit Sub
                    End If

                    MsgBox("Der Download wurde erfolgreich abgeschlossen!" & vbNewLine & "W2B wird nun neu gestartet um das Update abzuschließen." & vbNewLine & vbNewLine & "Sollte der Neustart nicht durchgeführt werden, bitte das heruntergeladene Update nochmals ausführen.", MsgBoxStyle.Information, PrgName)
                    ' ExitNoMsg suppresses the close question. Me.Close then runs
                    ' Main_FormClosing, which saves the config and starts NewVersUpdatePath
                    ' because UpdateAv is still True.
                    ExitNoMsg = True
                    Me.Close()
                Else
                    UpdateAv = False
                    UpdateLnk.Visible = True
                End If
            End If
        Catch ex As Exception
            ' Any network, dialog or download error ends here with code 4. Beta builds also show
            ' the full exception.
            MsgBox(ex.Message & vbNewLine & vbNewLine & "Fehlercode 4", MsgBoxStyle.Critical, PrgName)
            If IsBeta = True Then MsgBox(ex.ToString, MsgBoxStyle.Information, "W2B - Fehlercode 4 - DEGUB")
        End Try

    End Sub

    '###########################
    '### Starte Hintergrund- ###
    '### downloadworker      ###
    '### Version 1.0.0       ###
    '###########################
    Private Sub RunChBgWorker()
        ' BackgroundWorker.RunWorkerAsync throws if the worker is busy. The worker is started only
        ' while DwlWorkerRunning is False.
        If DwlWorkerRunning = False Then ChBg.RunWorkerAsync()
    End Sub

    '###########################
    '### Starte Prüfworker   ###
    '### Version 1.1.0       ###
    '###########################
    Private Sub RunPingerWorker()
        If PingerWorkerRunning = False Then
            ' The check box is copied into ServerAvCheckState, the field CheckInetAV reads. The
            ' flag is set before the worker starts.
            ServerAvCheckState = ServerAVcheck.Checked
            PingerWorkerRunning = True
            Pinger.RunWorkerAsync()
        End If
    End Sub

    '################################################
    '### Prüfen ob eine Internetverbindung besteht ##
    '### und ob der w2bs-Server erreichbar ist    ###
    '### Eingabe: True = erzwinge serverprüfung   ###
    '### Ausgabe: 0 = kein Internet/Server        ###
    '###          1 = Alles Ok                    ###
    '### Version 1.5.0
    '################################################
    Private Function CheckInetAV(ByVal ForceServerCheck As Boolean)
        ' The result is the string "1" or "0". With no network, both NetworkAv and ServerAv become
        ' False without any request.
        If My.Computer.Network.IsAvailable Then
            NetworkAv = True
            ' When server checks are off and none is forced, no request is made and ServerAv is
            ' simply set to True.
            If ServerAvCheckState = True Or ForceServerCheck = True Then
                Try
                    ' The server counts as reachable only if its reply starts with "OK". A forced
                    ' check that gets a reply leaves ServerAv unchanged.
                    If (NetWeb.HTTPStringGet(GSON_Weblinks(5), "p=w2b&v=" & AppVersInfo, ProxyUsername, ProxyPassword, ProxyAdresse, ProxyAnonym, UseSystemProxy, False)).StartsWith("OK") Then
                        If ForceServerCheck = True Then
                            Return "1"
                        Else
                            ServerAv = True
                            Return "1"
                        End If
                    Else
                        If ForceServerCheck = True Then
                            Return "0"
                        Else
                            ServerAv = False
                            Return "0"
                        End If
                    End If
                Catch ex As Exception
                    ' An exception clears ServerAv even when the check was forced.
                    ServerAv = False
                    Return "0"
                End Try
            Else
                ServerAv = True
                Return "1"
            End If
        Else
            NetworkAv = False
            ServerAv = False
            Return "0"
        End If
    End Function

    '###########################################################
    '## Gibt die Thumbnail-url zurück oder die URL
    '## Eingabe: Datenbankintern "1", von Kamera "0"
    '## Ausgabe: Richtige Thumbnail-Ulr
    '## Version: 1.1.0
    '###########################################################
    Function GetThumbUrl(ByVal URL As String, ByVal Cache As String)
        Dim ImageHash As String = AddIn.ComputeHashofText(URL, 0)
        Dim DateiEnd() As String = URL.Split(".")
        Dim ReturnedThumb As String = Nothing

        ' The string Cache is converted to a number for this comparison, so "0" returns the URL
        ' unchanged and a non-numeric value throws.
        If Cache = 0 Then
            ReturnedThumb = URL
        Else
            ReturnedThumb = GSON_Weblinks(6) & ImageHash & "." & DateiEnd(DateiEnd.Length - 1)
        End If
        Return ReturnedThumb
    End Function

    '########################
    '### Aktiviert die GUI #
    '### Version 1.2.0
    '########################
    Sub EnableGUI()
        Turl.Enabled = True
        Tsek.Enabled = True
        Cauth.Enabled = True
        ' The name and password boxes come back only when authentication is checked, matching
        ' their state before DisableGUI.
        If Cauth.Checked = True Then
            Tname.Enabled = True
            Tpw.Enabled = True
        End If
        Bstop.Enabled = False
        Bstart.Enabled = True
        ReiheCheckBox.Enabled = True
        AddURL2Reihe.Enabled = True
        ReiheDEL.Enabled = True
        ReiheUP.Enabled = True
        ReiheDWN.Enabled = True
        WbCaReihe.Enabled = True
        ' The timer is stopped and IgnoredErrors is reset, so each new run starts with no counted
        ' errors.
        AktTimer.Enabled = False
        SettingsPanel.Enabled = True
        IgnoredErrors = 0
    End Sub
    '###########################
    '### Deaktiviert die GUI ###
    '### Version 1.2.0
    '###########################
    Sub DisableGUI()
        Turl.Enabled = False
        Tsek.Enabled = False
        Cauth.Enabled = False
        Tname.Enabled = False
        Tpw.Enabled = False
        Bstop.Enabled = True
        Bstart.Enabled = False
        ReiheCheckBox.Enabled = False
        AddURL2Reihe.Enabled = False
        ReiheDEL.Enabled = False
        ReiheUP.Enabled = False
        ReiheDWN.Enabled = False
        WbCaReihe.Enabled = False
        ' The controls are disabled before this parse. If Tsek holds non-numeric text, the
        ' exception leaves the GUI disabled with the timer not started. A value of "0" gives an
        ' interval of 0, which the Timer rejects.
        AktTimer.Interval = Integer.Parse(Tsek.Text) * 1000
        AktTimer.Enabled = True
        SettingsPanel.Enabled = False
    End Sub

    '###
    '### Server-Seitig Äktivierte Funktionen abfragen
    '### Version 1.0.0
    '###
    Public Sub GetSetEnabledFeatures()
        Dim SRAWmodules As String = ""
        Dim ModuleFilePath As String = AppDataPath & "\fts.w2b"
        Dim DecryptKeyPC As String = "7616cb4b34a81faF99058f434151705a8b4RRad304b59433D86c932285FKNDLe9bfad5fa84289a493b149f9b19dfd54KK4bd62C10d969eb1cf261fVB1055df74d929f19ec531e05"
        ' GetPcUID is called outside any Try, so if it fails, the exception leaves this method.
        Dim DecKey As String = GetPcUID(DecryptKeyPC)
        Try
            ' A successful reply is cached encrypted with the derived key. On failure, the cache
            ' is decrypted with that key first and then with the raw key.
            SRAWmodules = NetWeb.HTTPStringGet(GSON_Weblinks(3), "a=" & IntAppName & "&v=fts", ProxyUsername, ProxyPassword, ProxyAdresse, ProxyAnonym, UseSystemProxy, True)
            ' A reply starting with "ERR/" is handled like a network failure, so the cached list
            ' is used.
            If SRAWmodules.StartsWith("ERR/") Then Throw New Exception
            File.WriteAllText(ModuleFilePath, AddIn.EncryptString(DecKey, SRAWmodules))
        Catch ex As Exception
            If File.Exists(ModuleFilePath) = True Then
                SRAWmodules = File.ReadAllText(ModuleFilePath)

                Try
                    SRAWmodules = AddIn.DecryptString(DecKey, SRAWmodules)
                Catch ex1 As Exception
                    Try
                        SRAWmodules = AddIn.DecryptString(DecryptKeyPC, SRAWmodules)
                    Catch ex2 As Exception
                        Exit Sub
                    End Try
                End Try
            Else
                ' No reply and no cache: the features stay as they are, as with a cache that can't be read.
                Exit Sub
            End If
        End Try
        ' The list has the form "key=value;key=value". Only the text between the first and second
        ' "=" becomes the value.
        Dim SRAWmodulesSplitNr1() As String = SRAWmodules.Split(";")
        Dim EnFnctList As New Dictionary(Of String, String)

        For Each AvEnFnct In SRAWmodulesSplitNr1
            Dim AvEnFnctSplitNr2() As String = AvEnFnct.Split("=")
            ' An entry without "=", such as the empty one after a closing ";", names no feature.
            If AvEnFnctSplitNr2.Length > 1 Then EnFnctList.Add(AvEnFnctSplitNr2(0), AvEnFnctSplitNr2(1))
        Next

        For Each AvEnFncts In EnFnctList
            ' Only three keys have an effect. Unknown or missing keys change nothing, and
            ' Boolean.Parse throws on values other than true or false.
            Select Case AvEnFncts.Key
                Case "opcode"
                    ' The features only switch the code entry and the menu item off, or the HTML
                    ' update message on. Nothing here switches them back within a session.
                    If Boolean.Parse(AvEnFncts.Value) = False Then
                        TxtBetrCode.Text = ""
                        TxtBetrCode.Enabled = False
                        UseBetrCode = False
                    End If
                Case "man_next_wbcm"
                    If Boolean.Parse(AvEnFncts.Value) = False Then NaechsteWebcamToolStripMenuItem.Visible = False
                Case "update_msg_is_html"
                    If Boolean.Parse(AvEnFncts.Value) = True Then UseHtmlUpdateMsg = True
            End Select
        Next
    End Sub

    '#########################################
    '## Erstellt auf dem Desktop eine Verk. ##
    '## Version 1.0.0                       ##
    '#########################################
    Private Function CreateDesktopShortcut()
        ' The shortcut file is W2B.lnk on the desktop, and CurrentAppPath is passed twice. The
        ' function returns whatever CreateShortcut returns.
        Return (CreateShortcut(Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\W2B.lnk", CurrentAppPath, "", "Webcam to Background", CurrentAppPath))
    End Function

    '###############################################################
    '### Handles-Statement für Netzwerkverbindungsänderung
    '###############################################################
    Private Sub NetworkAvailabilityCheck(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.Devices.NetworkAvailableEventArgs) Handles Me.NetworkAvailabilityChanged
        ' Any change in network availability reruns the server check. If the check is already
        ' running, the change is ignored.
        RunPingerWorker()
    End Sub

    '##################################################
    '### FORM CLOSING
    '### Wenn das Form geschlossen wurde wird es hier
    '### abgefangen und neugestartet falls es von
    '### der StartCode bzw. -befehl verlangt wird.
    '##################################################
    Private Sub Main_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' This runs after FormClosing has saved the config. The relaunch uses the w2b.exe in
        ' AppDataPath, not the running executable.
        If RestartApp = True Then
            Dim CloneProc As New Process
            CloneProc.StartInfo.FileName = AppDataPath & "\w2b.exe"
            CloneProc.StartInfo.Arguments = StartCloneArgs
            CloneProc.Start()
        End If
    End Sub
    '##################################################

    Private Sub Main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancel is set first and cleared only once closing is confirmed. Answering No keeps the
        ' form open.
        e.Cancel = True
        ' The question is asked only for a user-initiated close with ClosQuest checked and
        ' ExitNoMsg False. Shutdowns and the Close call from DoUpdate skip it.
        If Not (e.CloseReason = CloseReason.UserClosing And ExitNoMsg = False And ClosQuest.Checked = True) OrElse MsgBox("W2B wirklich schließen?", MsgBoxStyle.YesNo, PrgName) <> MsgBoxResult.No Then
            ' SaveConfig runs before Cancel is cleared, so an exception while saving leaves the
            ' form open.
            If ExitNoSave = False Then SaveConfig()
            e.Cancel = False
            ' UpdateAv is still True only after DoUpdate verified the download, so the new version
            ' starts as this instance closes.
            If UpdateAv = True Then
                Dim UpdProcess As New Process
                UpdProcess.StartInfo.FileName = NewVersUpdatePath
                UpdProcess.Start()
            End If
        End If
    End Sub

End Class
