' Main tab: start with config.ini, series.w2b and command line, webcam as background, login,
' minimum interval and operator code, error tolerance, tray, network and server check.
Public Class MainTabTests
    Private Shared ReadOnly Cam As String = Ui.Server & "cams/"
    ''' <summary>
    ''' StartLoadsConfigAndSeries and OperatorCodeLiftsServerMinimum treat this code as valid for
    ''' hafen.jpg. Without its first character it is not valid: Vars.UseBetrCode stays False and
    ''' hafen's 30-second minimum still applies.
    ''' </summary>
    Private Const HafenCode As String = "4f1c9a7e2b8d4e6fa03c5b9d7e1f2a68"
    ''' <summary>
    ''' Tests put this address into Vars.GSON_Weblinks(5) to make the server check fail, so that
    ''' Vars.ServerAv becomes False. They restore the original link in a Finally block because Vars
    ''' is shared by all tests.
    ''' </summary>
    Private Const DeadPing As String = "http://127.0.0.1:1/gson/ping"

    ' A fresh Main whose config.ini holds the given lines (CRLF, as SaveConfig writes them) and a
    ' download file of its own.
    Private Shared Function NewMain(ParamArray lines() As String) As Main
        ' A new GUID per Main gives each one its own download path, so Fetched looks only at this
        ' Main's picture.
        Dim pic = Path.Combine(Path.GetTempPath, "w2b-bild-" & Guid.NewGuid.ToString("N") & ".jpg")
        ' The dwlfolder line is appended after the given lines. For example,
        ' NewMain("closequest=true") yields "closequest=true" & vbCrLf &
        ' "dwlfolder=<temp>/w2b-bild-<guid>.jpg".
        Return Ui.NewMain(String.Join(vbCrLf, lines.Concat({"dwlfolder=" & pic})))
    End Function

    ' Types the address and interval on the main tab, clicks Start and waits for the ChBg run.
    Private Shared Sub StartCam(m As Main, url As String, Optional sek As String = "60")
        m.Tabs.SelectedTab = m.HauptTab
        ' Blanking Turl first makes the next assignment a real change, so TextChanged fires even
        ' when Turl already holds this address.
        m.Turl.Text = ""
        m.Turl.Text = url
        m.Tsek.Text = sek
        ' PerformClick runs Bstart's handler synchronously on this thread. If Start refuses, ChBg
        ' is never busy, so the wait below ends at once and only later assertions can tell.
        m.Bstart.PerformClick()
        Assert.True(Ui.WaitFor(Function() Not m.ChBg.IsBusy))
    End Sub

    ' The next ChBg run, started as the AktTimer's tick starts it.
    Private Shared Sub Tick(m As Main)
        ' The tick is raised through the timer's protected OnTick, so the Tick handlers run now
        ' instead of after AktTimer.Interval. The timer's own schedule is left as it is.
        Ui.Raise(m.AktTimer, "OnTick", EventArgs.Empty)
        Assert.True(Ui.WaitFor(Function() Not m.ChBg.IsBusy))
    End Sub

    Private Shared Function Fetched(m As Main) As Boolean
        ' True when a file exists at the path in TxtDwlFolder, the download destination that
        ' NewMain made unique.
        Return File.Exists(m.TxtDwlFolder.Text)
    End Function

    ' The VB runtime's Network object (My.Computer.Network) raising NetworkAvailabilityChanged to
    ' this Main (the earlier tests' Mains are still subscribed); Mono's runtime keeps the handlers in
    ' a plain field and never raises it itself.
    Private Shared Sub RaiseNetworkAvailabilityChanged(m As Main)
        Dim net = W2BRecoded.My.MyProject.Computer.Network
        ' An event can't be raised from outside its class. Its backing field, the private instance
        ' field NetworkAvailabilityChangedEvent, holds the combined delegate of all subscribed
        ' handlers and is read here by reflection.
        Dim handlers = DirectCast(GetType(Microsoft.VisualBasic.Devices.Network).GetField("NetworkAvailabilityChangedEvent", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(net), Microsoft.VisualBasic.Devices.NetworkAvailableEventHandler)
        ' Single fails the test if this Main has no handler or more than one. Only its handler is
        ' called, with True as the new availability.
        handlers.GetInvocationList.Single(Function(h) h.Target Is m).DynamicInvoke(net, New Microsoft.VisualBasic.Devices.NetworkAvailableEventArgs(True))
        ' The handler starts Pinger. Waiting until it is idle ensures that Vars.ServerAv has been
        ' set before the caller asserts on it.
        Assert.True(Ui.WaitFor(Function() Not m.Pinger.IsBusy))
    End Sub

    <Fact>
    Public Sub StartLoadsConfigAndSeries()
        Ui.Run(Sub()
                   ' The password is stored encrypted with AddIn.EncryptString under a key from
                   ' AddIn.GetPcUID. The test checks that loading decrypts it back into Tpw.
                   Dim pw = AddIn.EncryptString(AddIn.GetPcUID("dk8(83ol123!-ad+*DEc"), "geheimes Passwort")
                   ' The second argument is the series content, split on vbCr rather than CRLF, as
                   ' the two entries asserted for WbCaReihe show.
                   Dim m = Ui.NewMain(String.Join(vbCrLf, "x=33", "y=44", "url=" & Cam & "alex.jpg", "intv=12", "auth=true", "authuser=w2b",
                                                  "authpw=" & pw, "err=5", "closequest=false", "camseries=false", "random=true", "serverav=false",
                                                  "code=" & HafenCode, "dwlfolder=/tmp/w2b-config.jpg", "reseterronok=true"),
                                      Cam & "alex.jpg" & vbCr & Cam & "wien.jpg")
                   Assert.Equal(New Drawing.Point(33, 44), m.Location)
                   Assert.Equal(Cam & "alex.jpg", m.Turl.Text)
                   Assert.Equal("12", m.Tsek.Text)
                   Assert.True(m.Cauth.Checked)
                   Assert.Equal("w2b", m.Tname.Text)
                   Assert.Equal("geheimes Passwort", m.Tpw.Text)
                   ' err=5 is taken directly as the index into ErrorTolleranz.
                   Assert.Equal(5, m.ErrorTolleranz.SelectedIndex)
                   Assert.False(m.ClosQuest.Checked)
                   Assert.False(m.ReiheCheckBox.Checked)
                   Assert.True(m.WbCmReiheZufall.Checked)
                   Assert.False(m.ServerAVcheck.Checked)
                   Assert.Equal(HafenCode, m.TxtBetrCode.Text)
                   ' A valid code in the config already switches on Vars.UseBetrCode while
                   ' loading, not only on Start.
                   Assert.True(Vars.UseBetrCode)
                   Assert.Equal("/tmp/w2b-config.jpg", m.TxtDwlFolder.Text)
                   ' dwlfolder fills both the text box and Vars.PicDestPath, the path the download
                   ' is written to.
                   Assert.Equal("/tmp/w2b-config.jpg", Vars.PicDestPath)
                   ' reseterronok=true ticks chkErrThreshold and sets Vars.ResetErrOnOk.
                   Assert.True(m.chkErrThreshold.Checked)
                   Assert.True(Vars.ResetErrOnOk)
                   Assert.Equal({Cam & "alex.jpg", Cam & "wien.jpg"}, m.WbCaReihe.Items.Cast(Of String))
                   Assert.Empty(Ui.Shown)
               End Sub)
    End Sub

    <Fact>
    Public Sub StartFallsBackOnBadConfigValues()
        Ui.Run(Sub()
                   ' Each value is out of bounds: an off-screen position, error tolerance 11, a
                   ' password that can't be decrypted and an interval of 2 seconds.
                   Dim m = Ui.NewMain(String.Join(vbCrLf, "x=-32000", "y=-32000", "err=11", "authpw=kaputt", "url=" & Cam & "alex.jpg", "intv=2"))
                   ' The off-screen position (-32000, -32000) falls back to (10, 10).
                   Assert.Equal(New Drawing.Point(10, 10), m.Location)
                   ' err=11 is rejected, and the tolerance falls back to index 3.
                   Assert.Equal(3, m.ErrorTolleranz.SelectedIndex)
                   ' The undecryptable password leaves Tpw empty instead of stopping the load.
                   Assert.Equal("", m.Tpw.Text)
                   Assert.Contains("Fehler beim Laden der Einstellungen: Es gab ein Problem beim Laden der Einstellungen!", Ui.Shown(0))
                   ' The server's minimum is checked at start: no minimum means at least 5 seconds.
                   Assert.Equal("5", m.Tsek.Text)
                   ' Without a dwlfolder line, the destination becomes W2B.jpg in the user's
                   ' Pictures folder, joined with a backslash.
                   Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.MyPictures) & "\W2B.jpg", m.TxtDwlFolder.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub CommandLineStartsHiddenAndFetches()
        ' The program's own settings folder: Vars.AppDataPath as the program computes it.
        Dim dir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "W2B")
        ' A unique file name, so the write-time checks below can only see this process's
        ' downloads.
        Dim pic = Path.Combine(Path.GetTempPath, "w2b-cmd-" & Guid.NewGuid.ToString("N") & ".jpg")
        Dim config = Path.Combine(dir, "config.ini")
        Directory.CreateDirectory(dir)
        ' This config holds only the download path, so the URL, interval and login come from the
        ' command line alone.
        File.WriteAllText(config, "dwlfolder=" & pic)
        Dim exe = Path.Combine(Path.GetDirectoryName(GetType(MainTabTests).Assembly.Location), "W2BRecoded.exe")
        ' The program runs under mono as a separate process. /noupdate is passed alongside /url,
        ' /intv 7, the /user and /pw login, and /hide.
        Dim p = Process.Start(New ProcessStartInfo("mono", """" & exe & """ /url " & Cam & "privat.jpg /intv 7 /user w2b /pw geheim /hide /noupdate") With {.UseShellExecute = False})
        Try
            ' Only a hidden start fetches at once, with the login, and then every 7 seconds (not 60).
            Assert.True(Threading.SpinWait.SpinUntil(Function() File.Exists(pic), 30000))
            ' The time of the first write is the reference for measuring the interval.
            Dim first = File.GetLastWriteTimeUtc(pic)
            ' A second, newer write must come within 12 seconds. That rules out the default
            ' 60-second interval, while a 7-second interval fits.
            Assert.True(Threading.SpinWait.SpinUntil(Function() File.Exists(pic) AndAlso File.GetLastWriteTimeUtc(pic) > first, 12000))
            ' More than 5 seconds between the writes shows the second one came from the timer, not
            ' from an immediate repeat.
            Assert.True((File.GetLastWriteTimeUtc(pic) - first).TotalSeconds > 5)
        Finally
            ' Killing the process in Finally keeps it from outliving a failed test. WaitForExit
            ' comes before the deletes so it can't write pic or config again afterwards.
            p.Kill()
            p.WaitForExit()
            ' The config was written into the program's real settings folder, so it is removed
            ' here.
            File.Delete(config)
            File.Delete(pic)
        End Try
    End Sub

    <Fact>
    Public Sub StartSetsWebcamAsBackgroundAndStopEnablesGui()
        Ui.Run(Sub()
                   Dim m = NewMain()
                   ' An address without http:// gets it on Start.
                   StartCam(m, Cam.Substring("http://".Length) & "alex.jpg")
                   Assert.Equal(Cam & "alex.jpg", m.Turl.Text)
                   ' The download must open as an image 640 pixels wide, showing that a real
                   ' picture was written. Using releases the file again.
                   Using img = Drawing.Image.FromFile(m.TxtDwlFolder.Text)
                       Assert.Equal(640, img.Width)
                   End Using
                   Assert.Equal("Aktuelle Webcam: " & Cam & "alex.jpg", m.TaskIcon.Text)
                   ' While a webcam runs, Start and the address box are locked and AktTimer drives
                   ' the next fetches.
                   Assert.False(m.Bstart.Enabled)
                   Assert.False(m.Turl.Enabled)
                   Assert.True(m.AktTimer.Enabled)
                   ' Stop reverses the lock: Start, Turl and SettingsPanel are enabled again and
                   ' AktTimer is off.
                   m.Bstop.PerformClick()
                   Assert.True(m.Bstart.Enabled)
                   Assert.True(m.Turl.Enabled)
                   Assert.True(m.SettingsPanel.Enabled)
                   Assert.False(m.AktTimer.Enabled)
                   Assert.Empty(Ui.Shown)
               End Sub)
    End Sub

    <Fact>
    Public Sub StartKeepsHttpAndHttpsAddresses()
        Ui.Run(Sub()
                   Dim m = NewMain()
                   StartCam(m, Cam & "wien.jpg")
                   Assert.Equal(Cam & "wien.jpg", m.Turl.Text)
                   Assert.True(Fetched(m))
                   m.Bstop.PerformClick()
                   ' The https address is built by swapping the scheme. Only the text kept in Turl
                   ' is checked afterwards, not a download.
                   Dim https = "https://" & Cam.Substring("http://".Length) & "alex.jpg"
                   StartCam(m, https)
                   Assert.Equal(https, m.Turl.Text)
                   m.Bstop.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub ProtectedWebcamNeedsTheRightLogin()
        Ui.Run(Sub()
                   Dim m = NewMain()
                   ' The login is set before Start, because Start takes it from Cauth, Tname and
                   ' Tpw.
                   m.Cauth.Checked = True
                   m.Tname.Text = "w2b"
                   m.Tpw.Text = "geheim"
                   StartCam(m, Cam & "privat.jpg")
                   Assert.True(Fetched(m))
                   Assert.Equal("Aktuelle Webcam: " & Cam & "privat.jpg", m.TaskIcon.Text)
                   m.Bstop.PerformClick()
                   ' A wrong password produces no picture. As the final Assert.Empty(Ui.Shown)
                   ' shows, it also produces no message.
                   m.Tpw.Text = "falsch"
                   StartCam(m, Cam & "privat.jpg")
                   Assert.False(Fetched(m))
                   m.Bstop.PerformClick()
                   ' The right login, but the box unticked: no login is sent.
                   m.Tpw.Text = "geheim"
                   ' Unticking Cauth keeps the right password from being sent, so the protected
                   ' webcam again gives no picture.
                   m.Cauth.Checked = False
                   StartCam(m, Cam & "privat.jpg")
                   Assert.False(Fetched(m))
                   Assert.Empty(Ui.Shown)
                   m.Bstop.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub StartRaisesIntervalToServerMinimum()
        Ui.Run(Sub()
                   Dim m = NewMain()
                   ' hafen.jpg has a 30-second minimum, so 10 is raised to 30 and AktTimer gets 30
                   ' × 1000 = 30000 ms.
                   StartCam(m, Cam & "hafen.jpg", "10")
                   Assert.Equal("30", m.Tsek.Text)
                   Assert.Equal(30000, m.AktTimer.Interval)
                   m.Bstop.PerformClick()
                   ' alex.jpg has no server minimum, so the floor of 5 seconds applies: 2 becomes
                   ' 5 and the interval 5000 ms.
                   StartCam(m, Cam & "alex.jpg", "2")
                   Assert.Equal("5", m.Tsek.Text)
                   Assert.Equal(5000, m.AktTimer.Interval)
                   m.Bstop.PerformClick()
                   ' An address typed without "http://" is completed before the server is asked.
                   StartCam(m, Cam.Substring(7) & "zuerich.jpg?groesse=gross&stil=tag", "6")
                   Assert.Equal("10", m.Tsek.Text)
                   m.Bstop.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub OperatorCodeLiftsServerMinimum()
        Ui.Run(Sub()
                   Dim m = NewMain()
                   ' One character short of the valid code, so the operator code is not accepted
                   ' and hafen's minimum still applies.
                   m.TxtBetrCode.Text = HafenCode.Substring(1)
                   Assert.False(Vars.UseBetrCode)
                   StartCam(m, Cam & "hafen.jpg", "10")
                   Assert.Equal("30", m.Tsek.Text)
                   m.Bstop.PerformClick()
                   ' With the full code, the 10 seconds typed stay 10 and the timer runs every
                   ' 10000 ms.
                   m.TxtBetrCode.Text = HafenCode
                   StartCam(m, Cam & "hafen.jpg", "10")
                   Assert.Equal("10", m.Tsek.Text)
                   Assert.Equal(10000, m.AktTimer.Interval)
                   m.Bstop.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub ErrorsAreSilentBelowTolerance()
        Ui.Run(Sub()
                   Dim m = NewMain()
                   m.Tabs.SelectedTab = m.SettingsTab
                   ' Tolerance 2: Start is the first failure, the first Tick the second (both
                   ' silent), and the second Tick the third, which exceeds 2.
                   m.ErrorTolleranz.SelectedIndex = 2
                   StartCam(m, Cam & "fehlt.jpg")
                   Tick(m)
                   Assert.Empty(Ui.Shown)
                   Assert.False(m.Bstart.Enabled)
                   Tick(m)
                   ' The third failure shows the single "Fehlercode 8" message and ends the run,
                   ' so Start is enabled again and AktTimer is off.
                   Assert.Contains("Fehlercode 8", Assert.Single(Ui.Shown))
                   Assert.True(m.Bstart.Enabled)
                   Assert.False(m.AktTimer.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub ErrorCountResetsOnStopAndOnSuccessWhenChosen()
        Ui.Run(Sub()
                   Dim m = NewMain()
                   m.Tabs.SelectedTab = m.SettingsTab
                   ' Tolerance 1 means the second failure in a row shows the message. Each step
                   ' below keeps the count at 1 or resets it.
                   m.ErrorTolleranz.SelectedIndex = 1
                   m.chkErrThreshold.Checked = True
                   ' Stop resets the count.
                   StartCam(m, Cam & "fehlt.jpg")
                   ' Without the reset on Stop, the next failing Start would be the second failure
                   ' and show a message.
                   m.Bstop.PerformClick()
                   StartCam(m, Cam & "fehlt.jpg")
                   Assert.Empty(Ui.Shown)
                   ' A fetch that works resets it when chkErrThreshold is ticked ...
                   m.Turl.Text = Cam & "alex.jpg"
                   ' Turl can still be changed from code while it is disabled. The next Tick
                   ' fetches the working alex.jpg, which resets the count to 0 here.
                   Tick(m)
                   m.Turl.Text = Cam & "fehlt.jpg"
                   Tick(m)
                   Assert.Empty(Ui.Shown)
                   ' ... and not otherwise.
                   m.chkErrThreshold.Checked = False
                   m.Turl.Text = Cam & "alex.jpg"
                   Tick(m)
                   m.Turl.Text = Cam & "fehlt.jpg"
                   ' With chkErrThreshold unticked, the success did not reset the count: 1 before
                   ' alex, still 1 after, and 2 after fehlt.jpg, so the message appears.
                   Tick(m)
                   Assert.Contains("Fehlercode 8", Assert.Single(Ui.Shown))
               End Sub)
    End Sub

    <Fact>
    Public Sub TrayHidesOpensAndQuits()
        Ui.Run(Sub()
                   Dim m = NewMain("closequest=true")
                   ' Button1 hides the form, leaving the program running in the tray.
                   m.Button1.PerformClick()
                   Assert.False(m.Visible)
                   m.OeffnenToolStripMenuItem.PerformClick()
                   Assert.True(m.Visible)
                   ' A new address that appears nowhere in the config makes it visible whether
                   ' quitting saved the settings.
                   m.Turl.Text = Cam & "wien.jpg"
                   Ui.Answers.Enqueue(DialogResult.No)
                   ' With No as the answer, the form stays open and config.ini does not get the
                   ' new address.
                   m.BeendenToolStripMenuItem.PerformClick()
                   Assert.Equal({"W2B: W2B wirklich schließen?"}, Ui.Shown)
                   Assert.False(m.IsDisposed)
                   Assert.DoesNotContain("wien", File.ReadAllText(Path.Combine(Vars.AppDataPath, "config.ini")))
                   Ui.Answers.Enqueue(DialogResult.Yes)
                   ' With Yes, the form is disposed, and config.ini now holds the address as a
                   ' CRLF-terminated url line.
                   m.BeendenToolStripMenuItem.PerformClick()
                   Assert.True(m.IsDisposed)
                   Assert.Contains("url=" & Cam & "wien.jpg" & vbCrLf, File.ReadAllText(Path.Combine(Vars.AppDataPath, "config.ini")))
               End Sub)
    End Sub

    <Fact>
    Public Sub TrayQuitsWithoutQuestionWhenNotChosen()
        Ui.Run(Sub()
                   Dim m = NewMain("closequest=false")
                   ' With closequest=false, quitting from the tray asks nothing and closes at
                   ' once.
                   m.BeendenToolStripMenuItem.PerformClick()
                   Assert.True(m.IsDisposed)
                   Assert.Empty(Ui.Shown)
                   ' Quitting writes the program's version as appvers into config.ini.
                   Assert.Contains("appvers=" & Vars.AppVersInfo, File.ReadAllText(Path.Combine(Vars.AppDataPath, "config.ini")))
               End Sub)
    End Sub

    <Fact>
    Public Sub TrayTooltipIsCutTo63Characters()
        Ui.Run(Sub()
                   Dim m = NewMain()
                   Dim url = Cam & "zuerich.jpg?groesse=gross&stil=tag"
                   StartCam(m, url)
                   Assert.True(Fetched(m))
                   ' The tooltip keeps the first 59 characters of "Aktuelle Webcam: " plus the
                   ' address and adds "...", 62 characters in all.
                   Assert.Equal(("Aktuelle Webcam: " & url).Substring(0, 59) & "...", m.TaskIcon.Text)
                   Assert.Empty(Ui.Shown)
                   m.Bstop.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub PingerSetsServerAndNetworkAvailability()
        ' The original ping link is kept so the Finally block can restore it for later tests.
        Dim ping = Vars.GSON_Weblinks(5)
        Ui.Run(Sub()
                   Dim m = NewMain()
                   Try
                       Vars.GSON_Weblinks(5) = DeadPing
                       ' A 50 ms interval makes the pinger run almost at once instead of waiting
                       ' for its normal interval.
                       m.PingerTimer.Interval = 50
                       Assert.True(Ui.WaitFor(Function() Not Vars.ServerAv))
                       ' An unreachable server does not count as a lost network: Vars.NetworkAv
                       ' stays True.
                       Assert.True(Vars.NetworkAv)
                       m.Tabs.SelectedTab = m.WebCamSammlungTab
                       ' With the server unreachable, the collection tab shows this message and
                       ' loads no webcams.
                       Assert.Equal("Nicht möglich! Server nicht erreichbar!", m.StatusText.Text)
                       Assert.Equal(0, m.Cams.Items.Count)
                       ' While the server is unreachable, errors are not counted, even at tolerance 0.
                       m.Tabs.SelectedTab = m.SettingsTab
                       ' Even at tolerance 0, the failing fetch and Tick add no error while
                       ' Vars.ServerAv is False. No message appears and the run continues with
                       ' Start still disabled.
                       m.ErrorTolleranz.SelectedIndex = 0
                       StartCam(m, Cam & "fehlt.jpg")
                       Tick(m)
                       Assert.Empty(Ui.Shown)
                       Assert.False(m.Bstart.Enabled)
                       ' Without the server check the pinger takes the server as reachable.
                       m.ServerAVcheck.Checked = False
                       Assert.True(Ui.WaitFor(Function() Vars.ServerAv))
                       ' The pinger is stopped so its runs can't change Vars.ServerAv or
                       ' Vars.NetworkAv during the rest of the test.
                       m.PingerTimer.Enabled = False
                       m.Bstop.PerformClick()
                       ' No network (what CheckInetAV sets then; it can't be cut here): Start refuses.
                       Vars.NetworkAv = False
                       ' With Vars.NetworkAv False, Start shows exactly one message about the
                       ' missing network.
                       m.Bstart.PerformClick()
                       Assert.Contains("Keine Netzwerkverbindung vorhanden!", Assert.Single(Ui.Shown))
                   Finally
                       Vars.GSON_Weblinks(5) = ping
                       ' Vars.NetworkAv is shared by all tests, so it is set back to True whatever
                       ' happened above.
                       Vars.NetworkAv = True
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub NetworkAvailabilityChangeRunsServerCheck()
        Dim ping = Vars.GSON_Weblinks(5)
        Ui.Run(Sub()
                   Dim m = NewMain()
                   ' With the timer off, only the raised availability change runs the server
                   ' check, so each assertion reflects that one run.
                   m.PingerTimer.Enabled = False
                   Try
                       Vars.GSON_Weblinks(5) = DeadPing
                       RaiseNetworkAvailabilityChanged(m)
                       Assert.False(Vars.ServerAv)
                       Vars.GSON_Weblinks(5) = ping
                       ' With the real link back, the same event makes Vars.ServerAv True again.
                       RaiseNetworkAvailabilityChanged(m)
                       Assert.True(Vars.ServerAv)
                   Finally
                       Vars.GSON_Weblinks(5) = ping
                   End Try
               End Sub)
    End Sub
End Class
