' Keeps the webcam wallpaper running and handles the settings and list tabs of the main form. A
' background worker picks one URL, either the single URL field or an entry from the rotation list
' in order or at random, downloads the image over NetWeb, writes it to PicDestPath and sets it as
' the desktop background. Its completion handler turns the worker's result string into a tray
' tooltip or brings the window back. The autostart checkbox validates the settings, copies the
' program into AppDataPath and writes the Run registry value. The collection tab loads camera
' details into the shared WebCamStrings array, which the double-click, context menu and info form
' read afterwards.
Imports System.ComponentModel
Imports System.IO
Imports Microsoft.Win32
Imports System.Threading

Partial Public Class Main
    Inherits Form

#Region "Settings"
    Private Sub Autostart_CheckedChanged(sender As Object, e As EventArgs) Handles Autostart.CheckedChanged
        ' Every validation failure below sets NoRegEdit and then clears Autostart.Checked, which
        ' runs this handler again with Checked false. That second run takes the Else branch and
        ' tries to delete the Run value, logging any error.
        If Not StartingUP Then 'schau, dass nich gleich nach klick auf tab-reiter autostart enabled wird
            Try
                If Autostart.Checked = True Then
                    If Tsek.Text = Nothing Then
                        MsgBox("Bitte einen Intervall in Sekunden eingeben!", MsgBoxStyle.Exclamation, PrgName)
                        NoRegEdit = True
                        Autostart.Checked = False
                        Exit Sub
                    End If
                    ' The URL field may stay empty only when rotation-list mode is on, because the
                    ' worker then takes its URLs from the list instead.
                    If Turl.Text = Nothing And Not ReiheCheckBox.Checked = True Then
                        MsgBox("Bitte eine HTTP(S)-URL eingeben!", MsgBoxStyle.Exclamation, PrgName)
                        NoRegEdit = True
                        Autostart.Checked = False
                        Exit Sub
                    End If
                    If Cauth.Checked = True Then
                        If Tname.Text = Nothing Or Tpw.Text = Nothing Then
                            MsgBox("Bitte Benutzername und Passwort eingeben!", MsgBoxStyle.Exclamation, PrgName)
                            NoRegEdit = True
                            Autostart.Checked = False
                            Exit Sub
                        End If
                    End If
                    ' A numeric interval below 2 is raised to 2 in the text box, so "1" becomes
                    ' "2", while text that does not parse is rejected. The parsed value itself is
                    ' not kept.
                    Dim Tint As Integer
                    Try
                        Tint = Integer.Parse(Tsek.Text)
                        If Tint < 2 Then
                            Tsek.Text = "2"
                        End If
                    Catch ex As Exception
                        MsgBox("Bitte einen Intervall in Sekunden eingeben!", MsgBoxStyle.Critical, PrgName)
                        Label2.ForeColor = Color.Red
                        NoRegEdit = True
                        Autostart.Checked = False
                        Exit Sub
                    End Try

                    'Copy to appdata
                    If Not Directory.GetCurrentDirectory = AppDataPath Then
                        ' With no copy in AppDataPath, the user must agree to the copy, and
                        ' declining unchecks autostart without writing the registry. With an
                        ' existing copy, it is overwritten only when its FileVersion differs from
                        ' AppVersInfo.
                        If Not File.Exists(AppDataPath + "\w2b.exe") Then
                            If MsgBox("Um automatisch starten zu können, wird W2B sich nach " & AppDataPath & " kopieren." & vbCrLf & vbCrLf & "Fortfahren?", MsgBoxStyle.YesNo, PrgName) = MsgBoxResult.Yes Then
                                System.IO.File.Copy(Application.ExecutablePath, AppDataPath + "\w2b.exe")
                                If MsgBox("Soll auf dem Desktop eine Verknüpfung angelegt werden?", MsgBoxStyle.YesNo, PrgName) = MsgBoxResult.Yes Then
                                    CreateDesktopShortcut()
                                End If
                            Else
                                Autostart.Checked = False
                                Exit Sub
                            End If
                        Else
                            Dim AppDataFvi As FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(AppDataPath + "\w2b.exe")
                            If Not AppVersInfo = AppDataFvi.FileVersion Then
                                File.Copy(Application.ExecutablePath, AppDataPath + "\w2b.exe", True)
                            End If
                        End If
                    End If

                    ' Eintrag erstellen
                    Dim RegStr = AppDataPath + "\w2b.exe /hide"
                    ' The Run value points at the AppDataPath copy, not at the running executable,
                    ' and passes /hide so an automatic start stays hidden.
                    With My.Computer.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
                        .SetValue("W2B", RegStr)
                        .Close()
                    End With
                    ' SaveConfig runs only after the registry value has been written, so a failed
                    ' validation never persists the checked state.
                    SaveConfig()
                Else
                    Try
                        With My.Computer.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
                            .DeleteValue("W2B")
                            .Close()
                        End With
                    Catch ex As Exception
                        WriteLog(ex.ToString)
                    End Try
                End If
            Catch ex As Exception
                MsgBox(ex.Message & vbCrLf & vbCrLf & "Fehlercode 7", MsgBoxStyle.Critical, PrgName)
                If IsBeta Then
                    MsgBox(ex.ToString, MsgBoxStyle.Information, "W2B - Fehlercode 7 - DEGUB")
                End If
            End Try
        End If
    End Sub
#End Region

#Region "Register RunWorkerCompleted Events"
    Private Sub UpdateMeldung_DoWork(sender As Object, e As DoWorkEventArgs) Handles UpdateMeldung.DoWork
        Try
            ' A return code of 3 from CheckUpdate marks an update as available. The flag is only
            ' read later by DoUpdate on the UI thread.
            If NetWeb.CheckUpdate(CkNoUpdate, False, IntAppName, AppVersInfo, PrgName,
                                 GSON_Weblinks(1), "", "", "") = 3 Then UpdateAv = True
        Catch ex As Exception
            'Exception kann ignoriert werden, da bei UpdateMeldung_Completed noch einmal Nach Updates gesucht wird (dann mit Fehlerausgabe)
        End Try
    End Sub

    Private Sub UpdateMeldung_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles UpdateMeldung.RunWorkerCompleted
        ' Runs on the UI thread after the check finishes, so DoUpdate can show dialogs and does
        ' the check again with error output.
        DoUpdate()
    End Sub

    ''' <summary>
    ''' Sets e.Result to the downloaded URL on success, to "Err" or "SilentErr" on failure, and
    ''' leaves it Nothing when the network is unavailable or the connection check returns "0".
    ''' ChBg_RunWorkerCompleted branches on exactly these values.
    ''' </summary>
    Private Sub ChBg_DoWork(sender As Object, e As DoWorkEventArgs) Handles ChBg.DoWork
        Dim FName As String = Nothing
        Try
            If NetworkAv Then
                ' The running flag is raised here only when the network is available.
                ' ChBg_RunWorkerCompleted lowers it again in every case.
                DwlWorkerRunning = True
                Dim DwlCount As Byte 'Damit nicht verschiedene Versionen einer Datei akkumuliert werden
                Dim DeleteSuccess As Boolean
                If ReiheCheckBox.Checked Then 'Zufallsreihenfolge aktiv?
                    ' ReiheCount is shared by both modes. In random mode it holds the index shown
                    ' last, and in sequential mode it holds the index to show next.
                    If WbCmReiheZufall.Checked Then
                        Dim Randomizer As New Random
                        Dim RD As Integer
                        Dim RdFound As Boolean = False 'Checker-Boolean
                        ' With three entries and ReiheCount = 1, draws of 1 are rejected until a 0
                        ' or a 2 comes up. A single entry skips the loop, because there the only
                        ' possible draw is 0 and the loop would never end.
                        If WbCaReihe.Items.Count > 1 Then
                            Do 'Zufallsgenerator, welcher sicherstellt, dass die Auswahl anders ist als beim letzten Mal
                                RD = Randomizer.Next(0, WbCaReihe.Items.Count) 'Es können doppelte Bilder vorkommen, doch sicher ist sicher ;-)
                                If RD <> ReiheCount Then 'Doppelte Bilder in random Reihenfolge können nicht ausgeschlossen werden,
                                    RdFound = True 'da wenn 1 Bild in Reihe ist, der Generator immer 0 ausspuckt
                                    ReiheCount = RD
                                End If
                            Loop Until RdFound = True 'Wenn alles OK, raus
                        Else
                            ReiheCount = 0
                        End If
                        FName = WbCaReihe.Items.Item(ReiheCount)
                    Else
                        ' Sequential mode wraps around. With three entries it shows 0, 1 and 2,
                        ' then finds ReiheCount = 3, resets it to 0 and starts over.
                        If ReiheCount > WbCaReihe.Items.Count - 1 Then ReiheCount = 0
                        FName = WbCaReihe.Items.Item(ReiheCount)
                        ReiheCount += 1
                    End If
                Else
                    FName = Turl.Text
                End If

                'Ausgewähltes Bild downloaden
                Do
                    ' An old image that cannot be deleted is not overwritten. DwlCount is raised
                    ' instead, and the next attempt targets W2B_<n>.jpg in the same folder, for
                    ' example W2B_1.jpg and then W2B_2.jpg. The loop ends at the first path that
                    ' is free or could be deleted.
                    Try
                        If DwlCount > 0 Then
                            PicDestPath = Path.GetDirectoryName(PicDestPath) + "\W2B_" + DwlCount.ToString + ".jpg"
                        End If
                        If File.Exists(PicDestPath) Then File.Delete(PicDestPath)
                        DeleteSuccess = True
                    Catch ex As Exception
                        If DeleteSuccess Then
                            If CheckInetAV(True) = "0" Then Exit Sub
                            If IgnoredErrors = ErrTol Then
                                EnableGUI()
                                Me.Show()
                                IgnoredErrors = 0
                            Else
                                IgnoredErrors += 1
                            End If
                            MsgBox(ex.Message & vbCrLf & ex.InnerException.Message & vbCrLf & "Betrifft: " & FName & vbCrLf & vbCrLf & "Fehlercode 8-1", MsgBoxStyle.Critical, PrgName)
                            If IsBeta Then
                                MsgBox(ex.ToString, MsgBoxStyle.Information, "W2B - Fehlercode 8-1 - DEGUB")
                            End If
                        Else
                            DwlCount += 1
                        End If
                        DeleteSuccess = False
                    End Try
                Loop Until DeleteSuccess

                ' A Nothing result is turned into an exception so that it goes through the same
                ' error-tolerance handling as any other download failure.
                Dim PicData As Byte() = NetWeb.HTTPGetFileStream(FName, Nothing, AuthCheck, AuthUsername, AuthPassword, ProxyUsername, ProxyPassword, ProxyAdresse, ProxyAnonym, False, True)
                If PicData Is Nothing Then Throw New Exception("Webcambild kann nicht heruntergeladen werden!")
                File.WriteAllBytes(PicDestPath, PicData)
                ' The background is set from the file on disk, so it has to be written first.
                BGchange(PicDestPath) 'Bild als Desktophintergrund verwenden

                e.Result = FName

                ' If ResetErrOnOk is set, any success restarts the tolerance count. Otherwise,
                ' silent failures keep adding up across runs.
                If ResetErrOnOk Then IgnoredErrors = 0
            End If
        Catch ex As Exception
            ' The outer error path stays silent until ErrTol failures have been ignored. The
            ' failure after that shows a message, resets the count and returns "Err" so the window
            ' reappears. With ErrTol = 2, the first two failures give "SilentErr" and the third
            ' gives "Err".
            If CheckInetAV(True) = "0" Then Exit Sub
            If IgnoredErrors = ErrTol Then
                e.Result = "Err"
                IgnoredErrors = 0
                MsgBox(ex.Message & vbCrLf & vbCrLf & "Betrifft: " & FName & vbCrLf & vbCrLf & "Fehlercode 8", MsgBoxStyle.Critical, PrgName)
                If IsBeta Then
                    MsgBox(ex.ToString, MsgBoxStyle.Information, "W2B - Fehlercode 8 - DEGUB")
                End If
            Else
                IgnoredErrors += 1
                e.Result = "SilentErr"
            End If
        End Try
    End Sub

    Private Sub ChBg_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles ChBg.RunWorkerCompleted
        ' e.Result is read without checking e.Error, because DoWork catches its own exceptions and
        ' reports only through the result string.
        Dim fName As String = e.Result
        Try
            ' A result of "Err" means the error tolerance was exhausted, so the GUI is enabled
            ' again and the hidden window is shown.
            If e.Result = "Err" Then
                EnableGUI()
                Me.Show()
            ElseIf e.Result IsNot Nothing AndAlso Not e.Result = "SilentErr" Then
                Dim TIText = "Aktuelle Webcam: " & fName
                ' Tooltip texts longer than 60 characters are cut to 59 characters plus "...",
                ' giving 62 characters. A 70-character text is therefore shortened to 62.
                If TIText.Length > 60 Then
                    TIText = TIText.Substring(0, 59) & "..."
                End If
                TaskIcon.Text = TIText
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "Betrifft: " & fName & vbCrLf & vbCrLf & "Fehlercode 8-1", MsgBoxStyle.Critical, PrgName)
            If IsBeta Then
                MsgBox(ex.ToString, MsgBoxStyle.Information, "W2B - Fehlercode 8-1 - DEGUB")
            End If
        End Try
        ' The flag is cleared after the result has been processed, including when that processing
        ' failed.
        DwlWorkerRunning = False
    End Sub
#End Region

    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Process.Start(GSON_Weblinks(7))
    End Sub

#Region "Toolkit"
    Private Sub Tabs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Tabs.SelectedIndexChanged
        ' The collection is downloaded each time tab index 3 is opened, and ChosenCamBefore is
        ' reset along with it.
        If Tabs.SelectedIndex = 3 Then
            If ServerAv Then
                ChangeStatusText("Lade Webcamsammlung...", True, True)
                GetList()
                ChosenCamBefore = Nothing
                ClearStatusText()
            Else
                ChangeStatusText("Nicht möglich! Server nicht erreichbar!", True, False)
            End If
        End If
    End Sub

    Private Sub WbcmSamDetailsBtn_Click(sender As Object, e As EventArgs) Handles WbcmSamDetailsBtn.Click
        If Cams.SelectedIndex <> -1 Then
            CamInfoForm.Show()
        End If
    End Sub

    'Menu for WebCamList
    Private Sub Cams_MouseDown(sender As Object, e As MouseEventArgs) Handles Cams.MouseDown
        ' A right-click first selects the item under the cursor, so that the context menu acts on
        ' that item rather than on the previous selection. A click below the last item gives a
        ' negative index and leaves the selection unchanged.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim listBox As ListBox = DirectCast(sender, ListBox)
            Dim ClickPoint As Point = listBox.PointToClient(Cursor.Position)
            Dim selection As Integer = listBox.IndexFromPoint(ClickPoint)
            If selection >= 0 Then
                listBox.SelectedIndex = selection
            End If
            listBox = Nothing
        End If
    End Sub

    Private Sub Cams_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cams.SelectedIndexChanged
        Try
            ' Detail loading is skipped while CamSearch is open or when the selection was cleared.
            If CamSearchShown = True Or Cams.SelectedIndex = -1 Then Exit Sub
            If ServerAv Then
                ChangeStatusText("Lade Webcamdetails...", True, True)
                Dim ThumbData As Stream
                ' Builds the query from the version and the camera id at the selected position, so
                ' WebCamId must be in the same order as the list. The hash is added only when
                ' UseBetrCode is set.
                Dim GPara = "v=" & AppVersInfo & "&id=" & WebCamId(Cams.SelectedIndex)
                If UseBetrCode Then GPara += "&hash=" & BetrCode
                ' The server reply is split on ';' into WebCamStrings. Field 2 is the camera URL,
                ' and it is passed together with field 7 to GetThumbUrl. The double-click and
                ' context-menu handlers reuse these fields later.
                WebCamStrings = CStr(NetWeb.HTTPStringGet(GSON_Weblinks(2), GPara, ProxyUsername, ProxyPassword, ProxyAdresse, ProxyAnonym, UseSystemProxy, True)).Split(";"c)
                Dim RemData As Byte()
                RemData = NetWeb.HTTPGetFileStream(GetThumbUrl(WebCamStrings(2), WebCamStrings(7)), Nothing, AuthCheck, AuthUsername, AuthPassword, ProxyUsername, ProxyPassword, ProxyAdresse, ProxyAnonym, False, True)
                If RemData Is Nothing Then Throw New Exception("Webcambild kann nicht heruntergeladen werden!")
                ThumbData = New MemoryStream(RemData)
                ' The decoded image is copied into a new Bitmap because an image from
                ' Image.FromStream needs its stream kept open. The copy lets the MemoryStream be
                ' closed on the next line.
                Preview.Image = New Bitmap(Image.FromStream(ThumbData))
                ThumbData.Close()
                If CamInfoShown Then CamInfoForm.LoadCamInfo()
                ClearStatusText()
            Else
                ChangeStatusText("Nicht möglich! Server nicht erreichbar!", True, False)
            End If
        Catch ex As Exception
            ChangeStatusText("Fehler...", True, False)
            MsgBox(ex.Message & vbCrLf & vbCrLf & "Fehlercode 9", MsgBoxStyle.Critical, PrgName)
            If IsBeta Then
                MsgBox(ex.ToString, MsgBoxStyle.Information, "W2B - Fehlercode 9 - DEGUB")
            End If
            Exit Try
        End Try
    End Sub

    Private Sub Cams_DoubleClick(sender As Object, e As EventArgs) Handles Cams.DoubleClick
        If Not Cams.SelectedIndex = -1 Then
            ' The URL comes from the details loaded by the last selection change, not from the
            ' list item text. ChosenCamBefore is assigned after Turl.Text, because setting the
            ' text raises Turl_TextChanged, which sets ChosenCamBefore to "0".
            Turl.Text = WebCamStrings(2)
            ChosenCamBefore = WebCamStrings(2)
            Tabs.SelectedIndex = 0
        End If
    End Sub

    Private Sub Preview_Click(sender As Object, e As EventArgs) Handles Preview.Click
        If Not Cams.SelectedIndex = -1 Then
            CamInfoForm.Show()
        End If
    End Sub

    Private Sub VorschlagenLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles VorschlagenLink.LinkClicked
        NewCam.Show()
    End Sub

    Private Sub Turl_TextChanged(sender As Object, e As EventArgs) Handles Turl.TextChanged
        ' Any edit of the URL field, typed or set by code, sets the chosen-camera marker to "0".
        ChosenCamBefore = "0"
    End Sub

    Private Sub WbcmSamSearch_Click(sender As Object, e As EventArgs) Handles WbcmSamSearch.Click
        CamSearch.Show()
    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        Process.Start(GSON_Weblinks(0))
    End Sub

    Private Sub StatTxtTimer_Tick(sender As Object, e As EventArgs) Handles StatTxtTimer.Tick
        ' The timer works as a one-shot that clears the status text and then turns itself off.
        StatusText.Text = ""
        StatTxtTimer.Enabled = False
    End Sub

    Private Sub AddURL2Reihe_Click(sender As Object, e As EventArgs) Handles AddURL2Reihe.Click
        If Turl.Text = Nothing Or Turl.Text = " " Then
            MsgBox("Bitte eine URL eingeben!", MsgBoxStyle.Exclamation, PrgName)
            Exit Sub
        Else
            Dim GoUrlErr As Byte = 0
            If Turl.Text = Nothing Or Not Turl.Text.StartsWith("http://") Then 'Kein Text > Kein Verweis auf HTTP > Errorcount + 1
                GoUrlErr = 1
            End If
            If Not Turl.Text.StartsWith("https://") Then 'Kein Verweis auf HTTPS > Errorcount+1
                GoUrlErr += 1
            End If
            If GoUrlErr = 2 Then Turl.Text = "http://" + Turl.Text
            WbCaReihe.Items.Add(Turl.Text)
            ChangeStatusText("URL hinzugefügt!", True, False)
            Exit Sub
        End If
    End Sub
#End Region

#Region "Toolkit Reihe"
    Private Sub WbCaReihe_KeyDown(sender As Object, e As KeyEventArgs) Handles WbCaReihe.KeyDown 'Löschen aus Liste
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Ausgewählte Einträge wirklich löschen?", MsgBoxStyle.YesNo, PrgName) = MsgBoxResult.Yes Then
                ' The selected items are copied into an array first, because removing entries
                ' while looping over SelectedItems would change the collection being looped over.
                ' An empty selection gives a zero-length array, so nothing is removed.
                Dim aRemItems(WbCaReihe.SelectedItems.Count - 1) As String
                Dim RemId As Integer = 0
                For Each Eintrag As String In WbCaReihe.SelectedItems
                    aRemItems(RemId) = Eintrag
                    RemId += 1
                Next
                Dim iRemCurID As Integer = 0
                Dim iRemNextID As Integer = 0
                For Each Eintrag As String In aRemItems
                    ' After each removal, the entry just above the removed one is selected, or the
                    ' new first entry if index 0 was removed. Removing index 3 selects index 2.
                    ' With duplicate URLs, IndexOf and Remove both act on the first match.
                    iRemCurID = WbCaReihe.Items.IndexOf(Eintrag)
                    iRemNextID = iRemCurID - 1
                    If iRemNextID < 0 Then iRemNextID = iRemCurID
                    WbCaReihe.Items.Remove(Eintrag)
                    If Not WbCaReihe.Items.Count = 0 Then WbCaReihe.SelectedIndex = iRemNextID
                Next
            End If
        End If
    End Sub

    Private Sub ReiheUP_Click(sender As Object, e As EventArgs) Handles ReiheUP.Click
        If Not WbCaReihe.SelectedItem = Nothing Then
            Dim SelectedIt As String = WbCaReihe.SelectedItem
            Dim SelectedInd = WbCaReihe.SelectedIndex
            Dim NewInd = SelectedInd - 1
            ' The first entry cannot move up, so it is taken out and put back at index 0.
            If NewInd < 0 Then NewInd = SelectedInd
            WbCaReihe.Items.Remove(SelectedIt)
            WbCaReihe.Items.Insert(NewInd, SelectedIt)
            If Not WbCaReihe.Items.Count = 0 Then WbCaReihe.SelectedIndex = NewInd
        End If
    End Sub

    Private Sub ReiheDWN_Click(sender As Object, e As EventArgs) Handles ReiheDWN.Click
        If Not WbCaReihe.SelectedItem = Nothing Then
            Dim SelectedIt As String = WbCaReihe.SelectedItem
            Dim NewInd = WbCaReihe.SelectedIndex + 1
            ' The last entry is left where it is, because there is no position after it.
            If NewInd <= WbCaReihe.Items.Count - 1 Then
                WbCaReihe.Items.Remove(SelectedIt)
                WbCaReihe.Items.Insert(NewInd, SelectedIt)
                WbCaReihe.SelectedIndex = NewInd
            End If
        End If
    End Sub

    Private Sub ReiheDEL_Click(sender As Object, e As EventArgs) Handles ReiheDEL.Click
        ' Uses the same copy-then-remove approach as the Delete key, but without asking for
        ' confirmation and without reselecting an entry afterwards.
        Dim aRemItems(WbCaReihe.SelectedItems.Count - 1) As String
        Dim RemId As Integer = 0
        For Each Eintrag As String In WbCaReihe.SelectedItems
            aRemItems(RemId) = Eintrag
            RemId += 1
        Next
        For Each Eintrag As String In aRemItems
            WbCaReihe.Items.Remove(Eintrag)
        Next
    End Sub

    Private Sub WbCaReihe_DoubleClick(sender As Object, e As EventArgs) Handles WbCaReihe.DoubleClick
        Try
            If WbCaReihe.SelectedIndex = -1 Then Exit Sub
            If ServerAv Then
                ChangeStatusText("Lade Webcamdetails...", True, True)
                ' The minimum interval in field 6 is kept and written back after WebCamStrings is
                ' refilled below.
                Dim MinIntvTemp As Integer = WebCamStrings(6)
                Dim ThumbData As Stream
                ' Looks the camera up on the server by its URL-encoded address instead of by id.
                Dim CamDetails As String = NetWeb.HTTPStringGet(GSON_Weblinks(2), "v=" & AppVersInfo & "&id=url&url=" & NetWeb.URLEncode(WbCaReihe.SelectedItem), ProxyUsername, ProxyPassword, ProxyAdresse, ProxyAnonym, UseSystemProxy, True)
                Dim RemData As Byte()
                ' The URL is not in the collection, so fields 0 to 6 are filled with placeholder
                ' text. The preview then downloads the full camera image itself, because no
                ' thumbnail address exists.
                If CamDetails = Nothing Then 'URL nicht auf Server
                    WebCamStrings(0) = "Kein Titel gefunden"
                    WebCamStrings(1) = "Diese Webcam wurde leider nicht in der Webcamsammlung gefunden." & vbCrLf & vbCrLf & "Daher ist keine Beschreibung verfügbar!"
                    WebCamStrings(2) = WbCaReihe.SelectedItem
                    WebCamStrings(3) = GSON_Weblinks(1)
                    WebCamStrings(4) = "0"
                    WebCamStrings(5) = "0"
                    WebCamStrings(6) = "0"
                    RemData = NetWeb.HTTPGetFileStream(WebCamStrings(2), Nothing, AuthCheck, AuthUsername, AuthPassword, ProxyUsername, ProxyPassword, ProxyAdresse, ProxyAnonym, False, True)
                Else
                    WebCamStrings = CamDetails.Split(";"c)
                    RemData = NetWeb.HTTPGetFileStream(GetThumbUrl(WebCamStrings(2), WebCamStrings(7)), Nothing, AuthCheck, AuthUsername, AuthPassword, ProxyUsername, ProxyPassword, ProxyAdresse, ProxyAnonym, False, True)
                End If
                If RemData Is Nothing Then Throw New Exception("Webcambild kann nicht heruntergeladen werden!")
                ThumbData = New MemoryStream(RemData)
                Preview.Image = New Bitmap(Image.FromStream(ThumbData))
                ThumbData.Close()
                ' The info form is reloaded if it is already open, and opened otherwise.
                If CamInfoShown Then
                    CamInfoForm.LoadCamInfo()
                Else
                    CamInfoForm.Show()
                End If
                WebCamStrings(6) = MinIntvTemp
                ClearStatusText()
            Else
                ChangeStatusText("Nicht möglich! Server nicht erreichbar!", True, False)
            End If
        Catch ex As Exception
            ChangeStatusText("Fehler...", True, False)
            MsgBox(ex.Message & vbCrLf & vbCrLf & "Fehlercode 14", MsgBoxStyle.Critical, PrgName)
            If IsBeta Then
                MsgBox(ex.ToString, MsgBoxStyle.Information, "W2B - Fehlercode 14 - DEGUB")
            End If
            Exit Try
        End Try
    End Sub

    Private Sub ZurReiheHinzufügenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ZurReiheHinzufügenToolStripMenuItem.Click
        ' Adds the URL of the camera whose details were loaded last, which need not be the camera
        ' currently highlighted in the list.
        WbCaReihe.Items.Add(WebCamStrings(2))
        ChangeStatusText("URL hinzugefügt!", True, False)
    End Sub

    Private Sub MehrInfosZurWebcamAnzeigenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MehrInfosZurWebcamAnzeigenToolStripMenuItem.Click
        If CamInfoShown Then
            CamInfoForm.LoadCamInfo()
        Else
            CamInfoForm.Show()
        End If
    End Sub

    Private Sub LiveAnsichtToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LiveAnsichtToolStripMenuItem.Click
        LiveWebcam.Show()
    End Sub
#End Region

End Class
