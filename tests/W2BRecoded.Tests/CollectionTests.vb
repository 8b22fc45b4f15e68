' The webcam collection: server features and their cache, the collection tab, details, search,
' live view, and what the program does when its server answers with an error or not at all.
Public Class CollectionTests
    ' Nothing listens on port 1, so every request there fails and NetWeb answers "ERR/...".
    Private Const Dead As String = "http://127.0.0.1:1/"

    ''' <summary>
    ''' Addresses of three collection entries on the test server; the tests compare them with the
    ''' text box, the queue and the program's variables.
    ''' </summary>
    Private Shared ReadOnly Alex As String = Ui.Server & "cams/alex.jpg"
    Private Shared ReadOnly Hafen As String = Ui.Server & "cams/hafen.jpg"
    Private Shared ReadOnly Wien As String = Ui.Server & "cams/wien.jpg"

    ''' <summary>
    ''' The program's default form instances, so a test reads the very window the program opened and
    ''' not a new one.
    ''' </summary>
    Private Shared Function Forms() As W2BRecoded.My.MyProject.MyForms
        Return W2BRecoded.My.MyProject.Forms
    End Function

    ''' <summary>
    ''' The state expected once the features reply is
    ''' "opcode=false;man_next_wbcm=false;update_msg_is_html=true;". No operator code can be
    ''' entered, "next webcam" is hidden, and update messages are taken as HTML.
    ''' </summary>
    Private Shared Sub AssertFeaturesOff(ByVal m As Main)
        Assert.False(m.TxtBetrCode.Enabled)
        Assert.Equal("", m.TxtBetrCode.Text)
        Assert.False(Vars.UseBetrCode)
        Assert.False(m.NaechsteWebcamToolStripMenuItem.Available)
        Assert.True(Vars.UseHtmlUpdateMsg)
    End Sub

    <Fact>
    Public Sub ServerFeaturesAreSetAndCachedEncrypted()
        Ui.Run(Sub()
                   ' The server's defaults turn the operator code and the "next webcam" item on,
                   ' so both are checked before server.ini reverses them.
                   Dim m = Ui.NewMain("code=4f1c9a7e2b8d4e6fa03c5b9d7e1f2a68")
                   Assert.True(Vars.UseBetrCode)
                   Assert.True(m.NaechsteWebcamToolStripMenuItem.Available)
                   ' The server reads server.ini again at every request, so the next start of the
                   ' main window sees the reversed features without restarting the server.
                   Ui.ServerIni("opcode=false" & vbLf & "man_next_wbcm=false" & vbLf & "update_msg_is_html=true")
                   m = Ui.ShowMain()
                   AssertFeaturesOff(m)
                   Dim cache = File.ReadAllText(Path.Combine(Vars.AppDataPath, "fts.w2b"))
                   ' The cache must not hold the reply as plain text, so even the key name may not
                   ' appear in it.
                   Assert.DoesNotContain("opcode", cache)
                   ' Server down: the next start takes the features from the cache, which keeps its
                   ' content instead of the error reply.
                   Vars.UseHtmlUpdateMsg = False
                   ' Index 3 is the features address (gson/app). It is restored in Finally, so a
                   ' failed assertion does not leave the dead address for later tests.
                   Dim link = Vars.GSON_Weblinks(3)
                   Try
                       Vars.GSON_Weblinks(3) = Dead & "gson/app"
                       m = Ui.ShowMain()
                       AssertFeaturesOff(m)
                       ' The failed request must not overwrite the cache; the file is byte for
                       ' byte what the last good reply left.
                       Assert.Equal(cache, File.ReadAllText(Path.Combine(Vars.AppDataPath, "fts.w2b")))
                       Assert.Empty(Ui.Shown)
                   Finally
                       Vars.GSON_Weblinks(3) = link
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub ErrorRepliesEmptyTheListAndStopTheDetails()
        Ui.Run(Sub()
                   Dim m = Ui.NewMain()
                   ' Tab 3 is the collection tab; selecting it loads the list, five entries from
                   ' the test server.
                   m.Tabs.SelectedIndex = 3
                   Assert.Equal(5, m.Cams.Items.Count)
                   Dim link = Vars.GSON_Weblinks(2)
                   Try
                       Vars.GSON_Weblinks(2) = Dead & "gson/webcams"
                       ' Switching away and back loads the list again, now from the dead address,
                       ' whose "ERR/..." reply must give an empty list and not entries made from
                       ' the error text.
                       m.Tabs.SelectedIndex = 0
                       m.Tabs.SelectedIndex = 3
                       Assert.Equal(0, m.Cams.Items.Count)
                       Assert.Empty(Ui.Shown)
                       m.Tabs.SelectedIndex = 0
                       m.Turl.Text = Alex
                       m.WbcmDetailsBtn.PerformClick()
                       ' Details for an address while the collection answers with an error show
                       ' exactly one message with error code 10, and the info window stays closed.
                       Assert.Contains("Fehlercode 10", Assert.Single(Ui.Shown))
                       Assert.False(Forms.CamInfoForm.Visible)
                   Finally
                       Vars.GSON_Weblinks(2) = link
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub WithoutServerCollectionAndDetailsOnlyShowStatus()
        Ui.Run(Sub()
                   Dim ping = Vars.GSON_Weblinks(5)
                   Dim app = Vars.GSON_Weblinks(3)
                   Try
                       ' Index 5 is the ping address. With it dead, Vars.ServerAv ends False after
                       ' the start.
                       Vars.GSON_Weblinks(5) = Dead & "gson/ping"
                       ' No features reply and no cache either: the start still finishes quietly.
                       Vars.GSON_Weblinks(3) = Dead & "gson/app"
                       Dim m = Ui.NewMain()
                       Assert.False(Vars.ServerAv)
                       m.Tabs.SelectedIndex = 3
                       ' Neither the collection tab nor the details button tries the server; both
                       ' only set this status text, and no preview is loaded.
                       Assert.Equal("Nicht möglich! Server nicht erreichbar!", m.StatusText.Text)
                       Assert.Equal(0, m.Cams.Items.Count)
                       m.Tabs.SelectedIndex = 0
                       ' Cleared so that the next assertion proves the details button set the text
                       ' itself.
                       m.StatusText.Text = ""
                       m.Turl.Text = Alex
                       m.WbcmDetailsBtn.PerformClick()
                       Assert.Equal("Nicht möglich! Server nicht erreichbar!", m.StatusText.Text)
                       Assert.Null(m.Preview.Image)
                       Assert.Empty(Ui.Shown)
                   Finally
                       Vars.GSON_Weblinks(5) = ping
                       Vars.GSON_Weblinks(3) = app
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub CollectionTabListsWebcamsAndTakesOneOver()
        Ui.Run(Sub()
                   Dim m = Ui.NewMain()
                   m.Tabs.SelectedIndex = 3
                   Assert.Equal(5, m.Cams.Items.Count)
                   Assert.Equal("Deutschland, Berlin, Alexanderplatz", m.Cams.Items(0))
                   m.Cams.SelectedIndex = 0
                   Assert.Equal(Alex, Vars.WebCamStrings(2))
                   ' The server draws full images at 640×480 and thumbnails at 160×120. A width of
                   ' 160 therefore shows that the preview came from the entry's thumbnail.
                   Assert.Equal(160, m.Preview.Image.Width)
                   m.WbcmSamDetailsBtn.PerformClick()
                   Dim f = Forms.CamInfoForm
                   Assert.True(f.Visible)
                   Assert.Equal("Deutschland, Berlin, Alexanderplatz", f.PreViewTitle.Text)
                   Assert.StartsWith("Blick vom Dach auf den Alexanderplatz", f.PreviewInfoTxt.Text)
                   ' The minimum interval from the Alexanderplatz entry.
                   Assert.Equal("5", f.MinIntDisp.Text)
                   Assert.True(f.BetrLogo.Visible)
                   Assert.NotNull(f.BetrLogo.Image)
                   ' A double click takes the entry over: address in the text box, remembered as
                   ' the chosen webcam, and back to tab 0.
                   Ui.Raise(m.Cams, "OnDoubleClick", EventArgs.Empty)
                   Assert.Equal(Alex, m.Turl.Text)
                   Assert.Equal(Alex, Vars.ChosenCamBefore)
                   Assert.Equal(0, m.Tabs.SelectedIndex)
                   Assert.Empty(Ui.Shown)
               End Sub)
    End Sub

    <Fact>
    Public Sub OpenInfoAndContextMenuFollowTheSelection()
        Ui.Run(Sub()
                   Dim m = Ui.NewMain()
                   m.Tabs.SelectedIndex = 3
                   m.Cams.SelectedIndex = 0
                   m.MehrInfosZurWebcamAnzeigenToolStripMenuItem.PerformClick()
                   Dim f = Forms.CamInfoForm
                   ' Waits until the flag is set instead of checking it at once.
                   Assert.True(Ui.WaitFor(Function() Vars.CamInfoShown))
                   ' An open info window is reloaded with the next selection: no thumbnail, no logo.
                   m.Cams.SelectedIndex = 1
                   ' The Hamburg entry has no thumbnail, so the preview is the full 640-wide
                   ' image. The already open info window follows the selection.
                   Assert.Equal(640, m.Preview.Image.Width)
                   Assert.Equal("Deutschland, Hamburg, Hafen", f.PreViewTitle.Text)
                   Assert.Equal("30", f.MinIntDisp.Text)
                   Assert.False(f.BetrLogo.Visible)
                   m.ZurReiheHinzufügenToolStripMenuItem.PerformClick()
                   Assert.Equal(Hafen, Assert.Single(m.WbCaReihe.Items))
                   ' Button1 takes the shown webcam over and closes the window, so CamInfoShown
                   ' turns False.
                   f.Button1.PerformClick()
                   Assert.Equal(Hafen, m.Turl.Text)
                   Assert.Equal(Hafen, Vars.ChosenCamBefore)
                   Assert.Equal(0, m.Tabs.SelectedIndex)
                   Assert.False(Vars.CamInfoShown)
                   Assert.Empty(Ui.Shown)
               End Sub)
    End Sub

    <Fact>
    Public Sub MainTabDetailsForCollectionAndOtherAddresses()
        Ui.Run(Sub()
                   ' The start asks for 5 s, but the program keeps the entry's minimum interval of
                   ' 30 in WebCamStrings(6).
                   Dim m = Ui.NewMain("url=" & Hafen & vbCrLf & "intv=5")
                   Assert.Equal("30", Vars.WebCamStrings(6))
                   m.Turl.Text = Ui.Server.Substring(7) & "cams/extra.jpg"
                   m.WbcmDetailsBtn.PerformClick()
                   Assert.Equal(Ui.Server & "cams/extra.jpg", m.Turl.Text)
                   Dim f = Forms.CamInfoForm
                   Assert.True(Ui.WaitFor(Function() Vars.CamInfoShown))
                   ' extra.jpg is served but belongs to no entry, so there is no title, the full
                   ' image is shown, and the homepage and report links are hidden.
                   Assert.Equal("Kein Titel gefunden", f.PreViewTitle.Text)
                   Assert.Equal(640, m.Preview.Image.Width)
                   Assert.Same(m.Preview.Image, f.PreviewInfoBox.Image)
                   Assert.False(f.WebCamHP.Visible)
                   Assert.False(f.WbCmProb.Visible)
                   ' The open window is loaded again, with its links.
                   m.Turl.Text = Wien
                   m.WbcmDetailsBtn.PerformClick()
                   ' The already open window is reused and reloaded, not replaced.
                   Assert.Same(f, Forms.CamInfoForm)
                   Assert.True(Ui.WaitFor(Function() f.PreViewTitle.Text = "Österreich, Wien, Stephansplatz"))
                   Assert.Equal("60", f.MinIntDisp.Text)
                   Assert.Equal(160, m.Preview.Image.Width)
                   Assert.True(f.WebCamHP.Visible)
                   Assert.True(f.WbCmProb.Visible)
                   ' The minimum interval of the address in use is kept.
                   Assert.Equal("30", Vars.WebCamStrings(6))
                   Assert.Empty(Ui.Shown)
               End Sub)
    End Sub

    <Fact>
    Public Sub SearchFiltersAndTakesOver()
        Ui.Run(Sub()
                   Dim m = Ui.NewMain()
                   m.Tabs.SelectedIndex = 3
                   m.WbcmSamSearch.PerformClick()
                   Dim s = Forms.CamSearch
                   Assert.True(Ui.WaitFor(Function() Vars.CamSearchShown))
                   ' Titles have the form "country, area, place". The lists hold these parts once
                   ' each, after "Alle".
                   Assert.Equal({"Alle", "Deutschland", "Österreich", "Schweiz"}, s.Cland.Items.Cast(Of String))
                   Assert.Equal({"Alle", "Berlin", "Hamburg", "Salzburg", "Wien", "Zürich"}, s.Cgebiet.Items.Cast(Of String))
                   s.Cland.SelectedItem = "Österreich"
                   s.Button1.PerformClick()
                   ' Two of the five entries are in Austria: Salzburg and Wien.
                   Assert.Equal(2, s.Cams.Items.Count)
                   s.Cgebiet.SelectedItem = "Wien"
                   s.Button1.PerformClick()
                   Assert.Equal("Österreich, Wien, Stephansplatz", Assert.Single(s.Cams.Items))
                   s.Cland.SelectedIndex = 0
                   s.Cgebiet.SelectedIndex = 0
                   s.Tsearch.Text = "HAFEN"
                   ' Enter in the search box searches like Button1. "HAFEN" still finds "Hafen",
                   ' so the match ignores case.
                   Ui.Raise(s.Tsearch, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                   Assert.Equal("Deutschland, Hamburg, Hafen", Assert.Single(s.Cams.Items))
                   s.Cams.SelectedIndex = 0
                   Assert.Equal(640, s.Preview.Image.Width)
                   ' Selecting a result also sets the main window's preview to the same image and
                   ' selects the matching entry (index 1) in the collection list.
                   Assert.Same(s.Preview.Image, m.Preview.Image)
                   Assert.Equal(1, m.Cams.SelectedIndex)
                   Ui.Raise(s.Cams, "OnDoubleClick", EventArgs.Empty)
                   Assert.Equal(Hafen, m.Turl.Text)
                   Assert.Equal(0, m.Tabs.SelectedIndex)
                   Assert.False(Vars.CamSearchShown)
                   Assert.Empty(Ui.Shown)
               End Sub)
    End Sub

    <Fact>
    Public Sub LiveViewShowsPictureAndTitle()
        Ui.Run(Sub()
                   Dim m = Ui.NewMain()
                   m.Tabs.SelectedIndex = 3
                   m.Cams.SelectedIndex = 1
                   m.LiveAnsichtToolStripMenuItem.PerformClick()
                   Dim l = Forms.LiveWebcam
                   Assert.True(Ui.WaitFor(Function() l.Text = "W2B - Live Webcam: Deutschland, Hamburg, Hafen"))
                   Assert.Equal(640, l.BackgroundImage.Width)
                   ' The timer runs in milliseconds: 30000 matches the Hamburg entry's minimum of
                   ' 30 seconds shown earlier.
                   Assert.Equal(30000, l.AktTimer.Interval)
                   l.Close()
                   ' From the info window; a webcam without minimum interval is fetched every minute.
                   m.Cams.SelectedIndex = 0
                   m.WbcmSamDetailsBtn.PerformClick()
                   Dim f = Forms.CamInfoForm
                   Ui.Raise(f.LiveView, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(f.LiveView.Links(0)))
                   l = Forms.LiveWebcam
                   Assert.True(Ui.WaitFor(Function() l.Text = "W2B - Live Webcam: Deutschland, Berlin, Alexanderplatz"))
                   Assert.Equal(640, l.BackgroundImage.Width)
                   Assert.Equal(60000, l.AktTimer.Interval)
                   Assert.Empty(Ui.Shown)
                   l.Close()
                   ' A camera that answers with a page: every fetch fails alike and gives its
                   ' connection back, so the third one is not left waiting for one.
                   m.Tabs.SelectedTab = m.HauptTab
                   ' This address answers with an HTML page and not an image, so every fetch
                   ' fails.
                   m.Turl.Text = Ui.Server & "homepage/alex.html"
                   m.WbcmDetailsBtn.PerformClick()
                   Ui.Raise(f.LiveView, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(f.LiveView.Links(0)))
                   l = Forms.LiveWebcam
                   Ui.Raise(l.AktTimer, "OnTick", EventArgs.Empty)
                   Ui.Raise(l.AktTimer, "OnTick", EventArgs.Empty)
                   ' One fetch when the window opens plus one for each of the two raised ticks
                   ' gives 1 + 2 = 3 failures. Distinct leaving one text shows all three failed
                   ' the same way.
                   Dim failures = Ui.Shown.Where(Function(s) s.EndsWith("Fehlercode 12")).ToList
                   Assert.Equal(3, failures.Count)
                   Assert.Single(failures.Distinct)
                   l.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub ZurichAddressWithQueryIsFoundThroughItsMarkers()
        Ui.Run(Sub()
                   Dim zurich = Ui.Server & "cams/zuerich.jpg?groesse=gross&stil=tag"
                   ' The stored address has its "=" replaced by the "!!<>!!" marker. The text box
                   ' must show it decoded.
                   Dim m = Ui.NewMain("url=" & zurich.Replace("=", "!!<>!!") & vbCrLf & "intv=5")
                   Assert.Equal(zurich, m.Turl.Text)
                   ' The requested 5 s is raised to the entry's minimum of 10, the same value
                   ' shown at MinIntDisp below.
                   Assert.Equal("10", m.Tsek.Text)
                   ' The lookup goes through the collection's id=url query. There the server first
                   ' unescapes what System.Uri may have %-escaped, then turns the markers back
                   ' into "?", "=" and "&" before comparing image addresses.
                   m.WbcmDetailsBtn.PerformClick()
                   Assert.Equal("Schweiz, Zürich, Seebecken", Forms.CamInfoForm.PreViewTitle.Text)
                   Assert.Equal("10", Forms.CamInfoForm.MinIntDisp.Text)
                   Assert.Empty(Ui.Shown)
               End Sub)
    End Sub
End Class
