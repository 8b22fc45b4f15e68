' Handles the main window's events: startup checks, loading saved settings, starting and stopping
' the webcam run, and keeping the proxy and login fields consistent. Main_Load runs first and may
' close the form before anything else happens. Main_Shown then reads config.ini and applies it to
' the controls, and command-line switches override those values. It then decides whether to start
' hidden and immediately begin the background worker. Bstart_Click validates the single URL or the
' series before handing off to CheckSettings, DisableGUI and RunChBgWorker. The checkbox and text
' handlers keep the shared proxy and auth flags in step with the controls.
Imports System.IO
Imports Microsoft.Win32

Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "Form-Events"

    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any exception here, including a failed HTTP call, is reported as error code 5. Loading
        ' then continues with the remaining form events.
        Try
            If IsBeta Then
                IntAppName = "w2b_beta"
                Dim BetaStatus As String = HTTPStringGet(GSON_Weblinks(3), "a=" & IntAppName & "&v=msg", ProxyUsername, ProxyPassword, ProxyAdresse, ProxyAnonym, UseSystemProxy, True)
                ' The status text must have at least 8 characters, or Substring throws and the
                ' catch reports error 5. A reply starting with the marker closes the app. Any
                ' other reply is shown as a yes/no prompt.
                If BetaStatus.Substring(0, 8) = "-!deak!-" Then
                    MsgBox("W2B ist nun final." & vbCrLf & "Bitte verwende die finale Version!", MsgBoxStyle.Exclamation, PrgName & " - Hinweis")
                    ' All three flags are set before Close, so that closing skips the exit
                    ' message, skips saving and skips restarting.
                    ExitNoMsg = True
                    ExitNoSave = True
                    RestartApp = False
                    Me.Close()
                    Exit Sub
                Else
                    If MsgBox(BetaStatus & vbCrLf & vbCrLf & "Wirklich starten?", MsgBoxStyle.YesNo, PrgName & " - Hinweis") = vbNo Then
                        ExitNoMsg = True
                        ExitNoSave = True
                        RestartApp = False
                        Me.Close()
                        Exit Sub
                    End If
                End If
            End If

            ' Default error tolerance. The "err" setting in Main_Shown can override it only with a
            ' value from "0" to "10".
            ErrorTolleranz.SelectedIndex = 3

            If Not Directory.Exists(AppDataPath) Then Directory.CreateDirectory(AppDataPath)

            ' The program counts as auto-started only when it runs from the copy inside
            ' AppDataPath.
            If CurrentAppPath = AppDataPath & "\w2b.exe" Then isAutoStarted = True

            'AutoStart/Registry neu eintragen!
            CheckAutoStartAppVers()

        Catch ex As System.Exception
            MsgBox(ex.Message & vbCrLf & vbCrLf & "Fehlercode 5", MsgBoxStyle.Critical, PrgName)
            If IsBeta Then MsgBox(ex.ToString, MsgBoxStyle.Information, "W2B - Fehlercode 5 - DEGUB")
        End Try

    End Sub


    Private Sub Main_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Any exception in this method shows the "wrong command line parameters" message with
        ' error code 6. That includes a config line without "=", because tmpArr(1) then does not
        ' exist. It also includes a switch given as the last argument with no value after it.
        ' Everything after the failing step is then skipped.
        Try
            Dim c As String() = System.Environment.GetCommandLineArgs
            Dim bStHide As Boolean = False
            ' Set when a stored password cannot be decrypted. It blocks the /hide start and
            ' triggers the warning near the end of the method.
            Dim PwLoadErr As Boolean = False

            'Crypto-Test
            Dim SaveCrypt As String = "dk8(83ol123!-ad+*DEc"
            Dim ProxyCrypt As String = "5Hf43368Kg5f3C3dF9-7dD9!"

            'Einstellungen laden
            If File.Exists(AppDataPath & "\config.ini") Then
                ' Each line is expected as key=value. The CR and LF characters left over from
                ' splitting are stripped from both key and value below, so keys compare exactly.
                Dim Options As String() = File.ReadAllText(AppDataPath & "\config.ini").Split(vbCrLf)
                For Each opt In Options
                    Dim tmpArr As String() = opt.Split("=")
                    tmpArr(0) = tmpArr(0).Replace(vbCr & vbLf, "")
                    tmpArr(0) = tmpArr(0).Replace(vbCr, "")
                    tmpArr(0) = tmpArr(0).Replace(vbLf, "")

                    tmpArr(1) = tmpArr(1).Replace(vbCr & vbLf, "")
                    tmpArr(1) = tmpArr(1).Replace(vbCr, "")
                    tmpArr(1) = tmpArr(1).Replace(vbLf, "")
                    ' "=" inside a stored value is written as this token, because a raw "=" would
                    ' be taken as the key/value separator.
                    tmpArr(1) = tmpArr(1).Replace("!!<>!!", "=")

                    Select Case tmpArr(0)
                        Case "x"
                            ' A saved coordinate of -32000 is replaced with 10 before it is
                            ' applied. Other values go straight to Int32.Parse, so a non-numeric
                            ' value throws.
                            If tmpArr(1) = "-32000" Then
                                tmpArr(1) = "10"
                            End If
                            Me.Location = New Drawing.Point(Int32.Parse(tmpArr(1)), Me.Location.Y)
                        Case "y"
                            If tmpArr(1) = "-32000" Then
                                tmpArr(1) = "10"
                            End If
                            Me.Location = New Drawing.Point(Me.Location.X, Int32.Parse(tmpArr(1)))
                        Case "url"
                            Turl.Text = tmpArr(1)
                        Case "intv"
                            Tsek.Text = tmpArr(1)
                        Case "authuser"
                            Tname.Text = tmpArr(1)
                        Case "authpw"
                            Dim decPassword As String = Nothing
                            Try
                                ' Decryption is tried first with a key from AddIn.GetPcUID and
                                ' then with the plain key. If both throw, "-1" marks the failure.
                                decPassword = AddIn.DecryptString(AddIn.GetPcUID(SaveCrypt), tmpArr(1))
                            Catch ex As System.Exception
                                Try
                                    decPassword = AddIn.DecryptString(SaveCrypt, tmpArr(1))
                                Catch ex2 As System.Exception
                                    decPassword = "-1"
                                    PwLoadErr = True
                                End Try
                            End Try
                            ' "-1" leaves the password box empty. This also happens if the
                            ' decrypted text itself is "-1".
                            If decPassword = "-1" Then
                                Tpw.Text = Nothing
                            Else
                                Tpw.Text = decPassword
                            End If
                        Case "auth"
                            If tmpArr(1) = "true" Then
                                Cauth.Checked = True
                            Else
                                Cauth.Checked = False
                            End If
                        Case "err"
                            ' Only "0" to "10" are taken. Any other value keeps the index 3 set in
                            ' Main_Load.
                            Select Case tmpArr(1)
                                Case "0"
                                    ErrorTolleranz.SelectedIndex = 0
                                Case "1"
                                    ErrorTolleranz.SelectedIndex = 1
                                Case "2"
                                    ErrorTolleranz.SelectedIndex = 2
                                Case "3"
                                    ErrorTolleranz.SelectedIndex = 3
                                Case "4"
                                    ErrorTolleranz.SelectedIndex = 4
                                Case "5"
                                    ErrorTolleranz.SelectedIndex = 5
                                Case "6"
                                    ErrorTolleranz.SelectedIndex = 6
                                Case "7"
                                    ErrorTolleranz.SelectedIndex = 7
                                Case "8"
                                    ErrorTolleranz.SelectedIndex = 8
                                Case "9"
                                    ErrorTolleranz.SelectedIndex = 9
                                Case "10"
                                    ErrorTolleranz.SelectedIndex = 10
                            End Select
                        Case "proxyaddr"
                            ProxyAdresseText.Text = tmpArr(1)
                        Case "proxyuser"
                            ProxyUserText.Text = tmpArr(1)
                        Case "proxypw"
                            'proxypw
                            Dim decPassword = Nothing
                            Try
                                ' Same two-step decryption as the login password, using the proxy
                                ' key.
                                decPassword = (AddIn.DecryptString(AddIn.GetPcUID(ProxyCrypt), tmpArr(1)))
                            Catch ex As System.Exception
                                Try
                                    decPassword = (AddIn.DecryptString(ProxyCrypt, tmpArr(1)))
                                Catch ex2 As System.Exception
                                    decPassword = "-1"
                                    PwLoadErr = True
                                End Try
                            End Try
                            If decPassword = "-1" Then
                                ProxyPwText.Text = Nothing
                            Else
                                ProxyPwText.Text = decPassword
                            End If
                        Case "proxy"
                            ' Boolean options are checked only when the value is exactly "true".
                            ' Any other text, including "True", unchecks them.
                            If tmpArr(1) = "true" Then
                                ProxySystem.Checked = True
                            Else
                                ProxySystem.Checked = False
                            End If
                        Case "proxyanon"
                            If tmpArr(1) = "true" Then
                                AnonymProxy.Checked = True
                            Else
                                AnonymProxy.Checked = False
                            End If
                        Case "closequest"
                            If tmpArr(1) = "true" Then
                                ClosQuest.Checked = True
                            Else
                                ClosQuest.Checked = False
                            End If
                        Case "camseries"
                            If tmpArr(1) = "true" Then
                                ReiheCheckBox.Checked = True
                            Else
                                ReiheCheckBox.Checked = False
                            End If
                        Case "random"
                            If tmpArr(1) = "true" Then
                                WbCmReiheZufall.Checked = True
                            Else
                                WbCmReiheZufall.Checked = False
                            End If
                        Case "serverav"
                            If tmpArr(1) = "true" Then
                                ServerAVcheck.Checked = True
                            Else
                                ServerAVcheck.Checked = False
                            End If
                        Case "code"
                            BetrCode = tmpArr(1)
                        Case "dwlfolder"
                            ' The stored path is kept both in PicDestPath and in the visible text
                            ' box. Without this entry the default is set further down.
                            PicDestPath = tmpArr(1)
                            TxtDwlFolder.Text = PicDestPath
                        Case "reseterronok"
                            If tmpArr(1) = "true" Then
                                chkErrThreshold.Checked = True
                            Else
                                chkErrThreshold.Checked = False
                            End If
                    End Select
                Next
            End If

            'Aufnahmereihe anzeigen
            LoadW2Bseries(AppDataPath & "\series.w2b")

            'Prüfung, ob w2b automatisch geladen werden soll
            Dim AsReg As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
            ' Any value named W2B under the Run key marks autostart as enabled. StartingUP stays
            ' True until near the end of this method.
            If AsReg.GetValue("W2B") <> Nothing Then
                StartingUP = True
                Autostart.Checked = True
            End If
            AsReg.Close()

            'Starteinstellungen
            For i = 0 To c.Length - 1
                If c(i) = "/url" Then Turl.Text = c(i + 1)
                If c(i) = "/intv" Then Tsek.Text = c(i + 1)
                If c(i) = "/hide" Then
                    ' A hidden start is refused if a password failed to load, so the window stays
                    ' visible and the user sees the warning.
                    If Not PwLoadErr Then   'Nur wenn das Passwort geladen werden konnte!
                        bStHide = True
                        Me.Hide()
                    End If
                End If
                ' Passing /user or /pw also turns authentication on.
                If c(i) = "/user" Then
                    Tname.Text = c(i + 1)
                    Cauth.Checked = True
                End If
                If c(i) = "/pw" Then
                    Tpw.Text = c(i + 1)
                    Cauth.Checked = True
                End If
                If c(i) = "/noupdate" Then CkNoUpdate = True
                If c(i) = "/reihe" Then
                    ReiheCheckBox.Checked = True
                    ' This placeholder text is what Bstart_Click treats as "no URL entered".
                    Turl.Text = "Reihe aktiv"
                End If
                If c(i) = "/code" Then
                    BetrCode = c(i + 1)
                End If
            Next

            ' This runs before the hidden-start check that reads NetworkAv.
            CheckInetAV(False)

            TxtBetrCode.Text = BetrCode

            GetSetEnabledFeatures()

            ' With the series active, the minimum interval is checked only if the series has
            ' entries. For a single cam it is checked only if the URL is neither empty nor a
            ' single space. That URL then becomes ChosenCamBefore, so a later Start with the same
            ' URL passes True to CheckMinIntervall.
            If ReiheCheckBox.Checked Then
                If WbCaReihe.Items.Count <> 0 Then CheckMinIntvReihe()
            Else
                If Turl.Text <> "" And Turl.Text <> " " Then
                    CheckMinIntervall(False)
                    ChosenCamBefore = Turl.Text
                End If
            End If

            ' With no "dwlfolder" entry, the image goes to W2B.jpg in the user's Pictures folder.
            If PicDestPath = Nothing Then
                PicDestPath = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures) & "\W2B.jpg"
                TxtDwlFolder.Text = PicDestPath
            End If

            'W2B ausführen wenn Url gefunden und / oder aktiv
            If Turl.Text <> Nothing OrElse ReiheCheckBox.Checked Then

                'Soll w2b versteckt starten?
                If bStHide AndAlso NetworkAv Then
                    CheckSettings(False)
                    DisableGUI()
                    SettingsPanel.Enabled = False
                    RunChBgWorker()
                End If
            End If

            ' Shown after the hidden-start attempt. Failed passwords are left empty rather than
            ' stopping the program.
            If PwLoadErr Then MsgBox("Es gab ein Problem beim Laden der Einstellungen!" & vbCrLf _
                         & "W2B wird mit den Standard-Einstellungen für die betreffende(n) Einstellung(en) ausgeführt." & vbCrLf & vbCrLf _
                         & "Bitte kontrolliere deine Einstellungen nochmal!" _
                         , MsgBoxStyle.Exclamation, "Fehler beim Laden der Einstellungen")

            Me.Text = PrgName & " - Webcam to Background " & AppVersTitle
            ProgName.Text = PrgName & " " & AppVersInfo
            DispCpRight.Text = My.Application.Info.Copyright

            ' StartingUP is cleared only after every control has its final value.
            IsShow = True
            StartingUP = False

            ' The update check runs on its background worker, so it does not hold up the form.
            UpdateMeldung.RunWorkerAsync()

            ttErrThresholdCount.SetToolTip(ErrorTolleranz, "Bestimmt, wie viele Fehler W2B ignorieren soll bis es einen Fehler meldet." & vbCrLf & "0 = Keinen Fehler ignorieren")
            ttErrThreshold.SetToolTip(chkErrThreshold, "Wenn aktiviert, setzt W2B den Fehlerzähler nach dem nächsten erfolgreichen Abruf einer Webcam wieder zurück." & vbCrLf _
                             & "Bei aktivierter Reihe wird der Zähler auch dann zurückgesetzt, wenn eine andere Webcam aus der Reihe erfolgreich abgerufen werden konnte." & vbCrLf _
                             & "Das kann das Entdecken nicht funktionierender Webcams erschweren!")

            ClearStatusText()

        Catch ex As System.Exception
            MsgBox("Falsche Kommandozeilenparameter, oder Fehler beim Initialisieren des Programms!" & vbCrLf & vbCrLf & "Fehlercode 6", MsgBoxStyle.Critical, PrgName)
            If IsBeta Then MsgBox(ex.ToString, MsgBoxStyle.Information, "W2B - Fehlercode 6 - DEGUB")
        End Try

    End Sub

    Private Sub Bstart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bstart.Click
        ' Nothing starts without a network. The status text reports the reason.
        If NetworkAv = False Then
            MsgBox("Keine Netzwerkverbindung vorhanden! Bitte überprüfen.", MsgBoxStyle.Exclamation, PrgName)
            ChangeStatusText("Nicht möglich! Keine Netzwerkverbindung!", True, False)
            Exit Sub
        End If

        ChangeStatusText("Initialisiere Intervall...", True, True)

        ' Series mode needs at least one entry. It resets ChosenCamBefore and restarts the series
        ' at position 0.
        If ReiheCheckBox.Checked Then
            If WbCaReihe.Items.Count = 0 Then
                MsgBox("Wiedergabereihe ist leer!", MsgBoxStyle.Exclamation, PrgName)
                ClearStatusText()
                Exit Sub
            End If
            ChosenCamBefore = Nothing
            CheckMinIntvReihe()
            ReiheCount = 0
        Else
            ' The series placeholder text counts as an empty URL. This branch exits without
            ' clearing the "Initialisiere" status text.
            If Turl.Text = "Reihe aktiv" Or Turl.Text = Nothing Then
                MsgBox("Bitte zuerst eine Webcam-Adresse eingeben!", MsgBoxStyle.Exclamation, PrgName)
                Exit Sub
            End If

            ' In single-cam mode the series comparison array is cut down to one slot.
            ReDim VglWbCmReihe(0)

            'http:// prüfen
            Dim HttpCount As Byte = 0

            If Not Turl.Text.Contains("http") Then
                HttpCount = 1
            End If

            If Not Turl.Text.Contains("https") Then
                HttpCount += 1
            End If

            If HttpCount > 1 Then
                Turl.Text = "http://" & Turl.Text
            End If

            ' Passes True only when the same URL is started again, as recorded in ChosenCamBefore
            ' by Main_Shown or the previous Start.
            If Turl.Text = ChosenCamBefore Then
                CheckMinIntervall(True)
            Else
                CheckMinIntervall(False)
            End If
            ChosenCamBefore = Turl.Text
        End If

        ' Shared start sequence for both modes: check settings, lock the GUI, then launch the
        ' background worker. The hidden start in Main_Shown uses the same sequence.
        CheckSettings(False)
        DisableGUI()
        RunChBgWorker()

        ClearStatusText()

    End Sub

    Private Sub Bstop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bstop.Click
        ' Stopping only calls EnableGUI. Ending the timer and worker is left to that method.
        EnableGUI()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start(GSON_Weblinks(0))
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        Process.Start(GSON_Weblinks(8))
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Jumps to the fifth tab. The index depends on the tab order in the designer.
        Tabs.SelectedIndex = 4
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Only hides the window. Double-clicking TaskIcon shows it again.
        Me.Hide()
    End Sub

    Private Sub AnonymProxy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnonymProxy.CheckedChanged
        ' User and password are disabled for an anonymous proxy. When the system proxy is on,
        ' their state is left to ProxySystem_CheckedChanged, which already disabled them.
        If AnonymProxy.Checked And ProxySystem.Checked = False Then
            ProxyUserText.Enabled = False
            ProxyPwText.Enabled = False
        Else
            If ProxySystem.Checked Then
            Else
                ProxyUserText.Enabled = True
                ProxyPwText.Enabled = True
            End If
        End If
        ' ProxyAnonym is the flag passed to HTTPStringGet, so it has to follow the checkbox.
        If AnonymProxy.Checked = True Then
            ProxyAnonym = True
        Else
            ProxyAnonym = False
        End If
    End Sub

    Private Sub ProxySystem_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProxySystem.CheckedChanged
        ' The system proxy disables all manual proxy fields. Turning it off re-enables them and
        ' re-validates their contents.
        If ProxySystem.Checked Then
            UseSystemProxy = True
            ProxyAdresseText.Enabled = False
            ProxyUserText.Enabled = False
            ProxyPwText.Enabled = False
        Else
            UseSystemProxy = False
            ProxyAdresseText.Enabled = True
            ProxyUserText.Enabled = True
            ProxyPwText.Enabled = True
            CheckProxySettings()
        End If
    End Sub

    Private Sub ProxyUserText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProxyUserText.TextChanged
        ' Every edit to a manual proxy field re-runs CheckProxySettings.
        CheckProxySettings()
    End Sub

    Private Sub ProxyPwText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProxyPwText.TextChanged
        CheckProxySettings()
    End Sub

    Private Sub ProxyAdresseText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProxyAdresseText.TextChanged
        CheckProxySettings()
    End Sub

    Private Sub Cauth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cauth.CheckedChanged
        ' Enabling authentication re-validates settings via CheckSettings(True). Disabling it
        ' clears AuthCheck and greys out the fields but keeps their text.
        If Cauth.Checked = True Then
            Tname.Enabled = True
            Tpw.Enabled = True
            CheckSettings(True)
        Else
            Tname.Enabled = False
            Tpw.Enabled = False
            AuthCheck = False
        End If
    End Sub

    Private Sub AktTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AktTimer.Tick
        ' Each timer tick starts another run of the background worker.
        RunChBgWorker()
    End Sub

    Private Sub TaskIcon_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TaskIcon.MouseDoubleClick
        ' Brings back a window hidden by Button1 or by the /hide start.
        MyBase.Show()
    End Sub

#End Region


End Class
