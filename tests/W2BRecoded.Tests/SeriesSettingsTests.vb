' Series tab, settings saved in config.ini, settings checks, proxy, autostart, shortcut, uninstall.
Public Class SeriesSettingsTests
    Implements IDisposable

    ''' <summary>
    ''' The current user's Run key, where autostart writes the value "W2B". Dispose removes that
    ''' value after each test.
    ''' </summary>
    Private Const RunKey As String = "Software\Microsoft\Windows\CurrentVersion\Run"

    Private Shared Function Cam(ByVal name As String) As String
        ' For example, Cam("alex") gives Ui.Server & "cams/alex.jpg".
        Return Ui.Server & "cams/" & name & ".jpg"
    End Function

    Private Shared Function Series(ByVal m As Main) As String()
        Return m.WbCaReihe.Items.Cast(Of String).ToArray
    End Function

    Private Shared Function RunValue() As Object
        ' Gives Nothing when no "W2B" value exists, which Assert.Null checks for "no autostart".
        Return Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RunKey).GetValue("W2B")
    End Function

    Private Shared Function DesktopLink() As String
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), "W2B.lnk")
    End Function

    ' Runs what starts ChBg and waits until the run has reported; gives its result (the webcam).
    Private Shared Function Fetch(ByVal m As Main, ByVal start As Action, Optional ByVal seconds As Integer = 15) As String
        ' This text stays the result when no ChBg run completes in time.
        ' NextWebcamInTheTrayNeedsTheSeries asserts on it.
        Dim result As String = "(kein Abruf)"
        ' The run's e.Result: the webcam address after a fetch, or "SilentErr" as in the proxy
        ' test.
        Dim handler As ComponentModel.RunWorkerCompletedEventHandler = Sub(s, e) result = CStr(e.Result)
        ' Adding the handler before start() ensures a run that completes quickly is not missed.
        AddHandler m.ChBg.RunWorkerCompleted, handler
        start()
        ' The wait's own result is ignored. The caller asserts on the returned text, so a timeout
        ' shows up as "(kein Abruf)".
        Ui.WaitFor(Function() result <> "(kein Abruf)", seconds)
        ' Removing the handler keeps this call's closure from taking the results of later Fetch
        ' calls.
        RemoveHandler m.ChBg.RunWorkerCompleted, handler
        Return result
    End Function

    ' A click on a series entry: it alone is selected.
    Private Shared Sub Pick(ByVal m As Main, ByVal index As Integer)
        ' WbCaReihe allows several selected entries (SetSelected is used on two below). Clearing
        ' first leaves only the picked one selected.
        m.WbCaReihe.ClearSelected()
        m.WbCaReihe.SelectedIndex = index
    End Sub

    ' The Delete key in the series list (KeyDown is raised only by the protected OnKeyDown).
    Private Shared Sub PressDelete(ByVal m As Main)
        Ui.Raise(m.WbCaReihe, "OnKeyDown", New KeyEventArgs(Keys.Delete))
    End Sub

    ''' <summary>
    ''' xUnit disposes the test class after each test. This removes the Run value and desktop link a
    ''' test may have made, and switches off the static Vars flags tests turn on.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Passing False to DeleteValue makes a missing value no error, so tests without autostart
        ' pass through here too.
        Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RunKey, True).DeleteValue("W2B", False)
        File.Delete(DesktopLink)
        Vars.ResetErrOnOk = False
        Vars.ProxyAnonym = False
        Vars.AuthCheck = False
    End Sub

    <Fact>
    Public Sub SeriesAddMoveAndDelete()
        Ui.Run(Sub()
                   Dim m = Ui.NewMain()
                   m.Tabs.SelectedTab = m.HauptTab
                   For Each url In {"a.example/a.jpg", "https://b.example/b.jpg", "http://c.example/c.jpg", "", "d.example/d.jpg"}
                       m.Turl.Text = url
                       m.AddURL2Reihe.PerformClick()
                   Next
                   Dim a = "http://a.example/a.jpg", b = "https://b.example/b.jpg", c = "http://c.example/c.jpg", d = "http://d.example/d.jpg"
                   Assert.Equal({a, b, c, d}, Series(m))
                   Assert.Equal({"W2B: Bitte eine URL eingeben!"}, Ui.Shown)

                   m.Tabs.SelectedTab = m.ReiheTab
                   Pick(m, 0)
                   ' Moving the first entry up and the last entry down changes nothing, as the
                   ' unchanged order shows.
                   m.ReiheUP.PerformClick()
                   Pick(m, 3)
                   m.ReiheDWN.PerformClick()
                   Assert.Equal({a, b, c, d}, Series(m))
                   Pick(m, 2)
                   ' c at index 2 moves up: a, c, b, d.
                   m.ReiheUP.PerformClick()
                   Assert.Equal({a, c, b, d}, Series(m))
                   ' c, now at index 1, moves down twice: first a, b, c, d, then a, b, d, c. The
                   ' selection follows it to index 3.
                   m.ReiheDWN.PerformClick()
                   m.ReiheDWN.PerformClick()
                   Assert.Equal({a, b, d, c}, Series(m))
                   Assert.Equal(3, m.WbCaReihe.SelectedIndex)

                   m.WbCaReihe.ClearSelected()
                   m.WbCaReihe.SetSelected(0, True)
                   m.WbCaReihe.SetSelected(2, True)
                   ' With a and d selected (indexes 0 and 2 of a, b, d, c), the button removes
                   ' both and leaves b, c.
                   m.ReiheDEL.PerformClick()
                   Assert.Equal({b, c}, Series(m))
                   ' The Delete key asks first, then selects the entry above the deleted one.
                   Pick(m, 1)
                   Ui.Answers.Enqueue(DialogResult.No)
                   ' With No as the answer, c stays. The Yes that follows removes it, and b above
                   ' it becomes selected.
                   PressDelete(m)
                   Assert.Equal({b, c}, Series(m))
                   Ui.Answers.Enqueue(DialogResult.Yes)
                   PressDelete(m)
                   Assert.Equal({b}, Series(m))
                   Assert.Equal(0, m.WbCaReihe.SelectedIndex)
                   Assert.Equal("W2B: Ausgewählte Einträge wirklich löschen?", Ui.Shown.Last)
               End Sub)
    End Sub

    <Fact>
    Public Sub SeriesTakesTheNextWebcamInTurnAndWrapsAround()
        Ui.Run(Sub()
                   Dim cams = {Cam("alex"), Cam("hafen"), Cam("wien")}
                   ' intv=10 and camseries=true load the three webcams from a vbCr-joined series.
                   Dim m = Ui.NewMain("intv=10" & vbCrLf & "camseries=true", String.Join(vbCr, cams))
                   ' The series' interval: the largest minimum (wien, 60 s) shared by three webcams.
                   Assert.Equal("20", m.Tsek.Text)
                   ' Start fetches the first series entry and sets the timer to 20 × 1000 ms.
                   Assert.Equal(cams(0), Fetch(m, AddressOf m.Bstart.PerformClick))
                   Assert.Equal(20000, m.AktTimer.Interval)
                   Assert.Equal("Aktuelle Webcam: " & cams(0), m.TaskIcon.Text)
                   ' Each "Nächste Webcam" click fetches the following entry. After wien, it wraps
                   ' back to alex.
                   For Each expected In {cams(1), cams(2), cams(0)}
                       Assert.Equal(expected, Fetch(m, AddressOf m.NaechsteWebcamToolStripMenuItem.PerformClick))
                       Assert.Equal("Aktuelle Webcam: " & expected, m.TaskIcon.Text)
                   Next
                   ' With no dwlfolder in the config, the picture goes to Vars.PicDestPath, which
                   ' must exist after the fetches.
                   Assert.True(File.Exists(Vars.PicDestPath))
                   m.Bstop.PerformClick()
                   Assert.Empty(Ui.Shown)
               End Sub)
    End Sub

    <Fact>
    Public Sub RandomSeriesNeverTakesTheSameWebcamTwiceInARow()
        Ui.Run(Sub()
                   Dim cams = {Cam("alex"), Cam("hafen"), Cam("wien")}
                   Dim m = Ui.NewMain("intv=60" & vbCrLf & "camseries=true" & vbCrLf & "random=true", String.Join(vbCr, cams))
                   ' Twelve clicks, each mapped to its index in cams. -1 would mean a result that
                   ' is not a series entry.
                   Dim taken = Enumerable.Range(0, 12).Select(Function(i) Array.IndexOf(cams, Fetch(m, AddressOf m.NaechsteWebcamToolStripMenuItem.PerformClick))).ToArray
                   Assert.DoesNotContain(-1, taken)
                   ' No two successive fetches take the same webcam.
                   Assert.All(Enumerable.Range(1, 11), Sub(i) Assert.NotEqual(taken(i - 1), taken(i)))
                   ' Not simply the next one each time.
                   Assert.Contains(Enumerable.Range(1, 11), Function(i) taken(i) <> (taken(i - 1) + 1) Mod 3)
                   ' A single webcam is taken every time.
                   m.WbCaReihe.Items.RemoveAt(0)
                   m.WbCaReihe.Items.RemoveAt(0)
                   Assert.Equal(cams(2), Fetch(m, AddressOf m.NaechsteWebcamToolStripMenuItem.PerformClick))
                   Assert.Equal(cams(2), Fetch(m, AddressOf m.NaechsteWebcamToolStripMenuItem.PerformClick))
               End Sub)
    End Sub

    <Fact>
    Public Sub NextWebcamInTheTrayNeedsTheSeries()
        Ui.Run(Sub()
                   ' A series exists, but camseries is not set, so the menu entry has nothing to
                   ' do.
                   Dim m = Ui.NewMain("url=" & Cam("alex") & vbCrLf & "intv=60", Cam("hafen"))
                   ' Only a 2-second wait, since no ChBg run is expected. The sentinel shows that
                   ' none completed.
                   Assert.Equal("(kein Abruf)", Fetch(m, AddressOf m.NaechsteWebcamToolStripMenuItem.PerformClick, 2))
                   Assert.Equal("""Nächste Webcam"" funktioniert nur zusammen mit aktivierter Reihe!", m.TaskIcon.BalloonTipText)
                   ' The tooltip keeps its plain "W2B", and no picture is written.
                   Assert.Equal("W2B", m.TaskIcon.Text)
                   Assert.False(File.Exists(Vars.PicDestPath))
                   ' Mono's NotifyIcon is not disposed with its form; its finalizer would close the
                   ' open balloon at exit and crash the test run.
                   m.TaskIcon.Dispose()
               End Sub)
    End Sub

    <Fact>
    Public Sub SeriesExportAndImport()
        Ui.Run(Sub()
                   Dim cams = {Cam("alex"), "http://b.example/b.jpg?x=1"}
                   ' Nothing as the config text; only the series is given.
                   Dim m = Ui.NewMain(Nothing, String.Join(vbCr, cams))
                   m.Tabs.SelectedTab = m.ReiheTab
                   ' The chosen name has no extension. Export writes it with ".wbr" added.
                   Dim wbr = Path.Combine(Vars.AppDataPath, "reihe")
                   Ui.FileAnswer = wbr
                   m.SeriesExportBtn.PerformClick()
                   ' The exported file holds the entries joined with vbCr, like series.w2b,
                   ' including the query string of the second address.
                   Assert.Equal(String.Join(vbCr, cams), File.ReadAllText(wbr & ".wbr"))
                   Assert.Equal("Anwendung (*.exe) | *.exe", m.FileSaveDialog.Filter)

                   m.WbCaReihe.Items.Clear()
                   m.WbCaReihe.Items.Add(Cam("wien"))
                   ' The chosen name still lacks ".wbr", and no such file exists, so importing
                   ' leaves the list as it was.
                   m.SeriesImportBtn.PerformClick()
                   Assert.Equal({Cam("wien")}, Series(m))
                   Ui.FileAnswer = wbr & ".wbr"
                   ' Importing the real file replaces the list instead of adding to it: only the
                   ' two exported entries remain.
                   m.SeriesImportBtn.PerformClick()
                   Assert.Equal(cams, Series(m))
               End Sub)
    End Sub

    <Fact>
    Public Sub ClosingSavesTheSettingsAndANewMainLoadsThemBack()
        Ui.Run(Sub()
                   ' The address, Tpw and ProxyPwText contain "=", which the key=value lines of
                   ' config.ini must survive.
                   Dim url = Cam("zuerich") & "?groesse=gross&stil=tag"
                   Dim cams = {Cam("hafen"), Cam("wien")}
                   Dim m = Ui.NewMain(Nothing, String.Join(vbCr, cams))
                   Dim picture = Path.Combine(Vars.AppDataPath, "bild.jpg")
                   Dim config = Path.Combine(Vars.AppDataPath, "config.ini")
                   m.Turl.Text = url
                   m.Tsek.Text = "45"
                   m.Cauth.Checked = True
                   m.Tname.Text = "anna"
                   m.Tpw.Text = "Kenn=wort"
                   m.ProxySystem.Checked = False
                   m.ProxyAdresseText.Text = "http://proxy.example:3128/"
                   m.ProxyUserText.Text = "paul"
                   m.ProxyPwText.Text = "Proxy=geheim"
                   m.AnonymProxy.Checked = True
                   m.ErrorTolleranz.SelectedIndex = 7
                   m.ReiheCheckBox.Checked = True
                   m.WbCmReiheZufall.Checked = True
                   m.ServerAVcheck.Checked = False
                   m.chkErrThreshold.Checked = True
                   m.TxtDwlFolder.Text = picture
                   m.Location = New Drawing.Point(123, 45)
                   ' With No, the form stays open and config.ini is not written.
                   Ui.Answers.Enqueue(DialogResult.No)
                   m.Close()
                   Assert.False(m.IsDisposed Or File.Exists(config))
                   ' With Yes, closing saves config.ini and series.w2b in Vars.AppDataPath.
                   Ui.Answers.Enqueue(DialogResult.Yes)
                   m.Close()
                   Assert.True(m.IsDisposed)
                   Assert.Equal({"W2B: W2B wirklich schließen?", "W2B: W2B wirklich schließen?"}, Ui.Shown)

                   Dim saved = File.ReadAllText(config)
                   Dim savedSeries = File.ReadAllText(Path.Combine(Vars.AppDataPath, "series.w2b"))
                   Assert.Equal(String.Join(vbCr, cams), savedSeries)
                   ' An "=" inside a value is stored as "!!<>!!". For example,
                   ' "?groesse=gross&stil=tag" is saved as "?groesse!!<>!!gross&stil!!<>!!tag".
                   Assert.Contains("url=" & url.Replace("=", "!!<>!!") & vbCrLf, saved)
                   ' Neither password appears as plain text. Each is stored under authpw or
                   ' proxypw as at least 20 non-space characters.
                   Assert.DoesNotContain("wort", saved)
                   Assert.DoesNotContain("geheim", saved)
                   Assert.Matches("authpw=\S{20}", saved)
                   Assert.Matches("proxypw=\S{20}", saved)

                   ' A new Main from the saved texts must reproduce every field, tick box,
                   ' position and series entry.
                   Dim n = Ui.NewMain(saved, savedSeries)
                   ' Index 7 of ErrorTolleranz shows the text "7".
                   Assert.Equal({url, "45", "anna", "Kenn=wort", "http://proxy.example:3128/", "paul", "Proxy=geheim", "7", picture},
                                {n.Turl.Text, n.Tsek.Text, n.Tname.Text, n.Tpw.Text, n.ProxyAdresseText.Text, n.ProxyUserText.Text, n.ProxyPwText.Text, n.ErrorTolleranz.Text, n.TxtDwlFolder.Text})
                   Assert.Equal({True, False, True, True, True, False, True},
                                {n.Cauth.Checked, n.ProxySystem.Checked, n.AnonymProxy.Checked, n.ReiheCheckBox.Checked, n.WbCmReiheZufall.Checked, n.ServerAVcheck.Checked, n.chkErrThreshold.Checked})
                   Assert.Equal(New Drawing.Point(123, 45), n.Location)
                   Assert.Equal(cams, Series(n))
                   Assert.Empty(Ui.Shown)
               End Sub)
    End Sub

    <Fact>
    Public Sub APasswordNoKeyDecryptsIsLeftEmptyWithAMessage()
        Ui.Run(Sub()
                   ' An authpw that can't be decrypted leaves Tpw empty. The user name and
                   ' interval still load, and only one message appears.
                   Dim m = Ui.NewMain("auth=true" & vbCrLf & "authuser=anna" & vbCrLf & "authpw=kein-Schluessel-passt" & vbCrLf & "intv=30")
                   Assert.Equal({"", "anna", "30"}, {m.Tpw.Text, m.Tname.Text, m.Tsek.Text})
                   Assert.Equal(1, Ui.Shown.Count)
                   Assert.StartsWith("Fehler beim Laden der Einstellungen: Es gab ein Problem beim Laden der Einstellungen!", Ui.Shown(0))
               End Sub)
    End Sub

    <Fact>
    Public Sub SettingsChecksMarkMissingFields()
        Ui.Run(Sub()
                   Dim m = Ui.NewMain()
                   Dim red = Drawing.Color.Red, black = Drawing.Color.Black
                   m.Turl.Text = Cam("alex")
                   ' CheckSettings(False) fails on an empty interval and colours only Label2 red.
                   m.Tsek.Text = ""
                   Assert.False(m.CheckSettings(False))
                   Assert.Equal({black, red}, {m.Label1.ForeColor, m.Label2.ForeColor})
                   ' With the URL empty instead, Label1 turns red and Label2 goes back to black.
                   m.Turl.Text = ""
                   m.Tsek.Text = "30"
                   Assert.False(m.CheckSettings(False))
                   Assert.Equal({red, black}, {m.Label1.ForeColor, m.Label2.ForeColor})
                   m.Turl.Text = Cam("alex")
                   Assert.True(m.CheckSettings(False))
                   ' With Cauth ticked and a name but no password, Label4 turns red and
                   ' Vars.AuthCheck stays False.
                   m.Cauth.Checked = True
                   m.Tname.Text = "anna"
                   Assert.False(m.CheckSettings(False))
                   Assert.Equal({black, red}, {m.Label3.ForeColor, m.Label4.ForeColor})
                   Assert.False(Vars.AuthCheck)
                   m.Tpw.Text = "geheim"
                   ' With the password present, the check passes and copies the login into
                   ' Vars.AuthCheck, Vars.AuthUsername and Vars.AuthPassword.
                   Assert.True(m.CheckSettings(False))
                   Assert.True(Vars.AuthCheck)
                   Assert.Equal({"anna", "geheim"}, {Vars.AuthUsername, Vars.AuthPassword})

                   m.Tabs.SelectedTab = m.SettingsTab
                   ' A manual proxy with all three fields empty fails and marks Label6, Label7 and
                   ' Label8.
                   m.ProxySystem.Checked = False
                   Assert.False(m.CheckProxySettings())
                   Assert.Equal({red, red, red}, {m.Label6.ForeColor, m.Label7.ForeColor, m.Label8.ForeColor})
                   ' An anonymous proxy needs only the address, so just Label8 stays red.
                   m.AnonymProxy.Checked = True
                   Assert.False(m.CheckProxySettings())
                   Assert.Equal({black, black, red}, {m.Label6.ForeColor, m.Label7.ForeColor, m.Label8.ForeColor})
                   m.ProxyAdresseText.Text = "http://proxy.example:3128/"
                   Assert.True(m.CheckProxySettings())
                   m.AnonymProxy.Checked = False
                   ' Not anonymous, with a user but no password: only Label7 is red, and setting a
                   ' password passes the check.
                   m.ProxyUserText.Text = "paul"
                   Assert.False(m.CheckProxySettings())
                   Assert.Equal({black, red, black}, {m.Label6.ForeColor, m.Label7.ForeColor, m.Label8.ForeColor})
                   m.ProxyPwText.Text = "pw"
                   Assert.True(m.CheckProxySettings())
                   Assert.Empty(Ui.Shown)
               End Sub)
    End Sub

    <Fact>
    Public Sub ProxySystemManualAndAnonymous()
        Ui.Run(Sub()
                   Dim m = Ui.NewMain()
                   m.Tabs.SelectedTab = m.SettingsTab
                   Assert.True(Vars.UseSystemProxy)
                   Assert.False(m.ProxyAdresseText.Enabled Or m.ProxyUserText.Enabled Or m.ProxyPwText.Enabled)
                   Using proxy As New FakeProxy
                       ' Unticking ProxySystem enables the three proxy fields and switches off
                       ' Vars.UseSystemProxy.
                       m.ProxySystem.Checked = False
                       Assert.False(Vars.UseSystemProxy)
                       Assert.True(m.ProxyAdresseText.Enabled And m.ProxyUserText.Enabled And m.ProxyPwText.Enabled)
                       m.ProxyAdresseText.Text = proxy.Address
                       m.ProxyUserText.Text = "paul"
                       m.ProxyPwText.Text = "pw"
                       ' Typing into the fields updates Vars.ProxyAdresse, Vars.ProxyUsername and
                       ' Vars.ProxyPassword.
                       Assert.Equal({proxy.Address, "paul", "pw"}, {Vars.ProxyAdresse, Vars.ProxyUsername, Vars.ProxyPassword})
                       ' A webcam host that doesn't exist: only the proxy can answer.
                       m.Tabs.SelectedTab = m.HauptTab
                       ' A .example host can only be reached through the proxy, so a successful
                       ' run proves the proxy was used.
                       m.Turl.Text = "http://w2b-kamera.example/cams/alex.jpg"
                       Assert.Equal(m.Turl.Text, Fetch(m, AddressOf m.Bstart.PerformClick))
                       ' The proxy received exactly one request, with the full address in its
                       ' request line.
                       Assert.Equal({"GET http://w2b-kamera.example/cams/alex.jpg HTTP/1.1"}, proxy.Requests)
                       m.Bstop.PerformClick()
                   End Using
                   m.Tabs.SelectedTab = m.SettingsTab
                   ' A proxy at port 1 on loopback refuses the connection, and the run reports
                   ' "SilentErr".
                   m.ProxyAdresseText.Text = "http://127.0.0.1:1/"
                   m.Tabs.SelectedTab = m.HauptTab
                   Assert.Equal("SilentErr", Fetch(m, AddressOf m.Bstart.PerformClick))
                   m.Bstop.PerformClick()

                   m.Tabs.SelectedTab = m.SettingsTab
                   ' An anonymous proxy sets Vars.ProxyAnonym and disables the user and password
                   ' fields, leaving only the address enabled.
                   m.AnonymProxy.Checked = True
                   Assert.True(Vars.ProxyAnonym)
                   Assert.Equal({True, False, False}, {m.ProxyAdresseText.Enabled, m.ProxyUserText.Enabled, m.ProxyPwText.Enabled})
                   m.AnonymProxy.Checked = False
                   Assert.False(Vars.ProxyAnonym)
                   Assert.True(m.ProxyUserText.Enabled And m.ProxyPwText.Enabled)
                   ' With ProxySystem ticked again, all three fields stay disabled even after
                   ' AnonymProxy is ticked and unticked.
                   m.ProxySystem.Checked = True
                   m.AnonymProxy.Checked = True
                   m.AnonymProxy.Checked = False
                   Assert.False(m.ProxyAdresseText.Enabled Or m.ProxyUserText.Enabled Or m.ProxyPwText.Enabled)
                   Assert.Empty(Ui.Shown)
               End Sub)
    End Sub

    <Fact>
    Public Sub AutostartCopiesTheProgramAndWritesTheRunValue()
        Ui.Run(Sub()
                   Dim m = Ui.NewMain()
                   Dim copy = Path.Combine(Vars.AppDataPath, "w2b.exe")
                   m.Tabs.SelectedTab = m.SettingsTab
                   ' Autostart needs an interval: with Tsek empty the box unticks itself.
                   m.Tsek.Text = ""
                   m.Autostart.Checked = True
                   Assert.False(m.Autostart.Checked)
                   m.Tsek.Text = "30"
                   ' It also needs a URL: with Turl empty the box unticks again.
                   m.Turl.Text = ""
                   m.Autostart.Checked = True
                   Assert.False(m.Autostart.Checked)
                   m.Turl.Text = Cam("alex")
                   ' With No to the copy question, no copy is made, no Run value is written and
                   ' the box unticks.
                   Ui.Answers.Enqueue(DialogResult.No)
                   m.Autostart.Checked = True
                   Assert.False(m.Autostart.Checked Or File.Exists(copy))
                   Assert.Null(RunValue)
                   Assert.Equal({"W2B: Bitte einen Intervall in Sekunden eingeben!", "W2B: Bitte eine HTTP(S)-URL eingeben!"}, Ui.Shown.Take(2))

                   ' Yes copies the program into Vars.AppDataPath, and No then declines the
                   ' desktop shortcut.
                   Ui.Answers.Enqueue(DialogResult.Yes)
                   Ui.Answers.Enqueue(DialogResult.No)
                   m.Autostart.Checked = True
                   Assert.True(m.Autostart.Checked And File.Exists(copy))
                   ' The Run value starts the copy hidden: the folder, "\w2b.exe" and " /hide".
                   Assert.Equal(Vars.AppDataPath & "\w2b.exe /hide", RunValue)
                   Assert.True(File.Exists(Path.Combine(Vars.AppDataPath, "config.ini")))
                   Assert.False(File.Exists(DesktopLink))
                   Assert.Equal("W2B: Soll auf dem Desktop eine Verknüpfung angelegt werden?", Ui.Shown.Last)
                   ' The next start finds the Run value; one that finds the old program folder also
                   ' rewrites the value and removes the folder.
                   Dim old = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "W2B")
                   ' The old folder under the roaming ApplicationData, plus a stale Run value, is
                   ' what a start must tidy up.
                   Directory.CreateDirectory(old)
                   Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RunKey, True).SetValue("W2B", "alt")
                   ' A start that finds the Run value ticks Autostart. Here it also rewrites the
                   ' value to the copy and deletes the old folder.
                   m = Ui.ShowMain()
                   Assert.True(m.Autostart.Checked)
                   Assert.Equal(Vars.AppDataPath & "\w2b.exe /hide", RunValue)
                   Assert.False(Directory.Exists(old))
                   ' Unticking Autostart removes the Run value.
                   m.Autostart.Checked = False
                   Assert.Null(RunValue)
               End Sub)
    End Sub

    <Fact>
    Public Sub ShortcutOnTheDesktopPointsAtTheProgram()
        Ui.Run(Sub()
                   Dim m = Ui.NewMain()
                   m.Tabs.SelectedTab = m.InfoTab
                   ' The button writes W2B.lnk on the desktop and reports it with one message.
                   m.btnShortCut.PerformClick()
                   Assert.Equal({"W2B Verknüpfung anlegen: Verknüpfung auf dem Desktop angelegt!"}, Ui.Shown)
                   ' The link file is read as text lines: it holds a Path= line with
                   ' Vars.CurrentAppPath and a Description= line.
                   Dim fields = File.ReadAllLines(DesktopLink)
                   Assert.Contains("Path=" & Vars.CurrentAppPath, fields)
                   Assert.Contains("Description=Webcam to Background", fields)
               End Sub)
    End Sub

    <Fact>
    Public Sub UninstallDeletesTheSettingsAndTheRunValue()
        Ui.Run(Sub()
                   Dim m = Ui.NewMain("url=" & Cam("alex") & vbCrLf & "intv=30", Cam("alex"))
                   Dim folder = Vars.AppDataPath
                   ' Yes to the copy and No to the shortcut, so autostart is set up before
                   ' uninstalling.
                   Ui.Answers.Enqueue(DialogResult.Yes)
                   Ui.Answers.Enqueue(DialogResult.No)
                   m.Tabs.SelectedTab = m.SettingsTab
                   m.Autostart.Checked = True
                   Assert.NotNull(RunValue)
                   m.Tabs.SelectedTab = m.InfoTab
                   ' With No to the uninstall question, the form stays open and the settings
                   ' folder keeps series.w2b.
                   Ui.Answers.Enqueue(DialogResult.No)
                   m.btnUninstall.PerformClick()
                   Assert.False(m.IsDisposed)
                   Assert.True(File.Exists(Path.Combine(folder, "series.w2b")))
                   Ui.Shown.Clear()

                   ' With Yes, the form is disposed, the whole settings folder is gone, the Run
                   ' value is removed, and two messages are shown, the second the final one.
                   Ui.Answers.Enqueue(DialogResult.Yes)
                   m.btnUninstall.PerformClick()
                   Assert.True(m.IsDisposed)
                   Assert.False(Directory.Exists(folder))
                   Assert.Null(RunValue)
                   Assert.Equal(2, Ui.Shown.Count)
                   Assert.Equal("Deinstallation durchgeführt - W2B: W2B wurde vollständig deinstalliert! W2B wird beendet.", Ui.Shown(1))
               End Sub)
    End Sub

    ' A web proxy on a free local port: answers every request with four bytes, keeps its first line.
    Private Class FakeProxy
        Implements IDisposable
        ''' <summary>
        ''' Each request line is added from the background thread. The test reads Requests after
        ''' Fetch has returned.
        ''' </summary>
        Public ReadOnly Requests As New List(Of String)
        ''' <summary>
        ''' Port 0 lets the system choose a free port, which Address reads back after Start.
        ''' </summary>
        Private ReadOnly Listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)

        Public Sub New()
            ' The listener is started before the thread, so connections queue up and Address
            ' already has the real port.
            Listener.Start()
            ' A background thread does not keep the test process alive.
            Dim t As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
            t.Start()
        End Sub

        ''' <summary>
        ''' Serves one connection at a time: it keeps the request line, reads headers up to the
        ''' empty line, answers with HTTP/1.0 200 and the 4-byte body "jpeg", then closes the
        ''' connection.
        ''' </summary>
        Private Sub Serve()
            Try
                Do
                    Using client = Listener.AcceptTcpClient(), stream = client.GetStream(), reader As New StreamReader(stream)
                        Requests.Add(reader.ReadLine())
                        Do Until String.IsNullOrEmpty(reader.ReadLine())
                        Loop
                        Dim answer = Text.Encoding.ASCII.GetBytes("HTTP/1.0 200 OK" & vbCrLf & "Content-Length: 4" & vbCrLf & vbCrLf & "jpeg")
                        stream.Write(answer, 0, answer.Length)
                    End Using
                Loop
            Catch ex As Exception
            End Try
        End Sub

        Public ReadOnly Property Address As String
            Get
                Return "http://127.0.0.1:" & CType(Listener.LocalEndpoint, Net.IPEndPoint).Port & "/"
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Stopping the listener also ends Serve through the exception caught there.
            Listener.Stop()
        End Sub
    End Class
End Class
