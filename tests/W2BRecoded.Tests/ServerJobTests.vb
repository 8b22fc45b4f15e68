' The jobs that talk to the program's own server: the update found at start, problem reports for a
' webcam and suggestions of new webcams, driven the way the user does.
Public Class ServerJobTests

    ''' <summary>
    ''' Folder named by W2B_SERVER_DATA, where the test server keeps its files: Kept reads
    ''' reports.txt and newcams.txt from it, Ui.ServerIni writes server.ini into it, and HarmlessExe
    ''' saves its program there.
    ''' </summary>
    Private Shared ReadOnly Data As String = Environment.GetEnvironmentVariable("W2B_SERVER_DATA")

    Private Shared Sub ClickLink(ByVal link As LinkLabel)
        ' Ui.Raise looks up the protected method by the argument's exact type, so this must be
        ' LinkLabelLinkClickedEventArgs; it carries the label's first link, as a user's click
        ' would.
        Ui.Raise(link, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(link.Links(0)))
    End Sub

    ' The lines the server stand-in keeps in DATADIR/name.
    Private Shared Function Kept(ByVal name As String) As List(Of String)
        Dim f = Path.Combine(Data, name)
        ' A file the server has not written yet gives an empty list, so a count taken before
        ' anything was kept is 0, not an error.
        Return If(File.Exists(f), File.ReadAllLines(f).ToList, New List(Of String))
    End Function

    Private Shared Function TempFile(ByVal ending As String) As String
        ' The "N" format gives 32 hex digits without dashes, so each call names a new file. An
        ' empty ending is used for a save target, and the program adds ".exe" to it, as the first
        ' update test checks.
        Return Path.Combine(Path.GetTempPath, "w2b-upd-" & Guid.NewGuid.ToString("N") & ending)
    End Function

    ' Main as started, then its start-up update check (UpdateMeldung, run at the end of Main_Shown,
    ' after GetSetEnabledFeatures) once more against a server with a newer version: Ui.NewMain
    ' empties server.ini before the start's own check, so the settings can only come after it.
    Private Shared Function MainWithUpdate(ByVal settings As String) As Main
        Dim m = Ui.NewMain()
        ' RunWorkerAsync throws on a worker that is still busy, so the start's own check must
        ' finish first; against an empty server.ini it offers nothing, so the link stays hidden.
        Assert.True(Ui.WaitFor(Function() Not m.UpdateMeldung.IsBusy))
        Assert.False(m.UpdateLnk.Visible)
        ' The version line comes first, and each setting follows on its own line, joined by vbLf.
        Ui.ServerIni("version=99.0" & vbLf & settings)
        m.GetSetEnabledFeatures()
        ' This only starts the worker. Its completion runs on this UI thread and waits until
        ' messages are pumped (Ui.WaitFor, modal loops), so callers can still queue answers after
        ' this returns.
        m.UpdateMeldung.RunWorkerAsync()
        Return m
    End Function

    ' A program that only writes the marker file, as the served update.
    Private Shared Function HarmlessExe(ByVal marker As String) As String
        Dim name = "w2bupd" & Guid.NewGuid.ToString("N")
        ' With Save access and Data as the directory, the saved program lands in the server's
        ' folder; the path returned below points there.
        Dim ab = AppDomain.CurrentDomain.DefineDynamicAssembly(New Reflection.AssemblyName(name), Reflection.Emit.AssemblyBuilderAccess.Save, Data)
        ' The module's file name must match the name passed to Save, or Save writes a different
        ' file.
        Dim tb = ab.DefineDynamicModule(name, name & ".exe").DefineType("P")
        Dim main = tb.DefineMethod("Main", Reflection.MethodAttributes.Public Or Reflection.MethodAttributes.Static)
        Dim il = main.GetILGenerator
        ' IL for File.WriteAllText(marker, ""): two strings are pushed and the static call
        ' consumes them, so running the program creates an empty marker file and returns.
        il.Emit(Reflection.Emit.OpCodes.Ldstr, marker)
        il.Emit(Reflection.Emit.OpCodes.Ldstr, "")
        il.Emit(Reflection.Emit.OpCodes.Call, GetType(File).GetMethod("WriteAllText", {GetType(String), GetType(String)}))
        il.Emit(Reflection.Emit.OpCodes.Ret)
        ' The type must be created before the assembly can be saved.
        tb.CreateType()
        ' An entry point is what makes the saved file a startable console program.
        ab.SetEntryPoint(main, Reflection.Emit.PEFileKinds.ConsoleApplication)
        ab.Save(name & ".exe")
        Return Path.Combine(Data, name & ".exe")
    End Function

    ' Answers the update dialog (Ui answers only message boxes and file dialogs) with its buttons
    ' in the given order and keeps the message each one showed.
    Private Shared Function AnswerUpdateDialog(ByVal buttons As Queue(Of Boolean), ByVal seen As List(Of String)) As Timer
        ' Ticks arrive every 100 ms on the UI thread, but only while messages are pumped, as in a
        ' modal dialog's loop or Ui.WaitFor.
        Dim t As New Timer With {.Interval = 100, .Enabled = True}
        AddHandler t.Tick, Sub()
                               ' ToList copies the forms first, because a click closes a dialog
                               ' and changes OpenForms during the loop.
                               For Each d In Application.OpenForms.OfType(Of UpdateDialog).ToList
                                   ' A dialog that already has a result is still closing; skipping
                                   ' it keeps one dialog from taking two answers off the queue.
                                   If Not d.Modal OrElse d.DialogResult <> DialogResult.None Then Continue For
                                   seen.Add(d.UpdateMsgBrowser.DocumentText)
                                   ' Dequeue throws if more dialogs appear than answers were
                                   ' given.
                                   If buttons.Dequeue Then d.BtnYes.PerformClick() Else d.BtnNo.PerformClick()
                               Next
                           End Sub
        ' The caller must Dispose the timer, or it keeps answering dialogs in later tests on the
        ' same UI thread.
        Return t
    End Function

    <Fact>
    Public Sub UpdateIsDownloadedVerifiedAndStarted()
        Ui.Run(Sub()
                   Dim marker = TempFile(".ran")
                   Dim served = HarmlessExe(marker)
                   Dim target = TempFile("")
                   ' Yes answers the update question below, and the file dialog then gets the
                   ' target path.
                   Dim m = MainWithUpdate("msg=Schneller Bildabruf" & vbLf & "update_file=" & served)
                   Ui.Answers.Enqueue(DialogResult.Yes)
                   Ui.FileAnswer = target
                   ' The marker appears only once the saved copy has been started; on timeout, the
                   ' messages shown so far become the failure text.
                   Assert.True(Ui.WaitFor(Function() File.Exists(marker)), String.Join(" | ", Ui.Shown))
                   Assert.Contains("Schneller Bildabruf", Ui.Shown(0))
                   Assert.Contains("Der Download wurde erfolgreich abgeschlossen!", Ui.Shown.Last)
                   ' The program saved the download under the target plus ".exe", byte for byte
                   ' equal to the served file.
                   Assert.Equal(File.ReadAllBytes(served), File.ReadAllBytes(target & ".exe"))
                   Assert.False(m.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub UpdateThatFailsTheChecksumIsDeleted()
        Ui.Run(Sub()
                   Dim served = TempFile(".exe")
                   File.WriteAllText(served, "Version 99")
                   Dim target = TempFile(".exe")
                   ' With no msg setting, only the download is offered.
                   Dim m = MainWithUpdate("update_file=" & served)
                   ' The server's file changes after its checksum was sent, before the download.
                   AddHandler m.FileSaveDialog.FileOk, Sub() File.WriteAllText(served, "Version 99, beschädigt")
                   Ui.Answers.Enqueue(DialogResult.Yes)
                   Ui.FileAnswer = target
                   ' Three entries: the question, the file dialog with its typed path, then the
                   ' failure message.
                   Assert.True(Ui.WaitFor(Function() Ui.Shown.Count = 3), String.Join(" | ", Ui.Shown))
                   Assert.Contains("konnte nicht verifiziert werden", Ui.Shown(2))
                   ' The copy that failed the check must not remain.
                   Assert.False(File.Exists(target))
                   Assert.True(m.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub UpdateLaterLeavesTheLinkThatOffersItAgain()
        Ui.Run(Sub()
                   ' Without update_file, the message still appears, and declining leaves the
                   ' link.
                   Dim m = MainWithUpdate("msg=Neue Webcams")
                   Ui.Answers.Enqueue(DialogResult.No)
                   Assert.True(Ui.WaitFor(Function() m.UpdateLnk.Visible), String.Join(" | ", Ui.Shown))
                   ' Each entry is the box's title, ": ", then its text; this pins the exact
                   ' wording of the offer.
                   Assert.Equal({"W2B - Update verfügbar: Eine neue Version ist verfügbar!" & vbNewLine & vbNewLine & "Neue Webcams" & vbNewLine & vbNewLine & "Jetzt automatisch herunterladen?"}, Ui.Shown)
                   ' The link asks again; Yes, then Cancel in the file dialog, keeps the link.
                   m.UpdateLnk.Visible = False
                   Ui.Answers.Enqueue(DialogResult.Yes)
                   ' The click runs synchronously: its question and file dialog are modal and get
                   ' answered by Ui's timer inside their loops. That yields three entries: the
                   ' first No, this Yes, and a file dialog that is cancelled because FileAnswer is
                   ' Nothing.
                   ClickLink(m.UpdateLnk)
                   Assert.Equal(3, Ui.Shown.Count)
                   ' The link repeats the start's question word for word.
                   Assert.Equal(Ui.Shown(0), Ui.Shown(1))
                   Assert.True(m.UpdateLnk.Visible)
                   Assert.True(m.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub HtmlUpdateMessageShowsInTheUpdateDialog()
        Ui.Run(Sub()
                   Dim seen As New List(Of String)
                   ' False declines the first dialog (later); True accepts the one the link opens.
                   Dim answerer = AnswerUpdateDialog(New Queue(Of Boolean)({False, True}), seen)
                   Try
                       ' With update_msg_is_html set, the message goes to UpdateDialog instead of
                       ' a message box, so Ui.Shown stays empty.
                       Dim m = MainWithUpdate("msg=<b>Neue Webcams</b>" & vbLf & "update_msg_is_html=true")
                       Assert.True(Ui.WaitFor(Function() m.UpdateLnk.Visible))
                       Assert.Empty(Ui.Shown)
                       ' Mono's WebBrowser has no engine here and gives back no DocumentText.
                       If Type.GetType("Mono.Runtime") Is Nothing Then Assert.Contains("<b>Neue Webcams</b>", seen.Single) Else Assert.Single(seen)
                       ' Jetzt herunterladen leads to the file dialog; its Cancel keeps the link.
                       m.UpdateLnk.Visible = False
                       ClickLink(m.UpdateLnk)
                       ' The click opened the dialog a second time, and it was answered True.
                       Assert.Equal(2, seen.Count)
                       ' The only entry is the file dialog, cancelled because no FileAnswer was
                       ' set.
                       Assert.Single(Ui.Shown)
                       Assert.True(m.UpdateLnk.Visible)
                   Finally
                       answerer.Dispose()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub ProblemIsReportedFromCollectionAndDetails()
        Ui.Run(Sub()
                   Dim m = Ui.NewMain()
                   m.Tabs.SelectedTab = m.WebCamSammlungTab
                   ' Row 0 of the collection; row 2 is used later through the details window.
                   m.Cams.SelectedIndex = 0
                   ClickLink(m.WbCmProb)
                   ' NewMain set this default instance to Nothing, so this is the form the link
                   ' just opened.
                   Dim p = W2BRecoded.My.MyProject.Forms.CamProb
                   ' The field holds the webcam's location, " - ", then its address.
                   Assert.Equal("Deutschland, Berlin, Alexanderplatz - " & Ui.Server & "cams/alex.jpg", p.TxtWbcm.Text)
                   p.TxtProblem.Text = "Bild ist schwarz"
                   p.Button1.PerformClick()
                   Assert.Equal("Abgeschickt! Vielen Dank für deine Meldung.", p.InfoBox.Text)
                   ' VB strings have no escapes, so the kept line holds the four characters \r\n
                   ' literally between the address and the text.
                   Assert.Equal("w2b|Webcam: " & Ui.Server & "cams/alex.jpg\r\nBild ist schwarz", Kept("reports.txt").Last)
                   p.Close()
                   m.Cams.SelectedIndex = 2
                   m.WbcmSamDetailsBtn.PerformClick()
                   ClickLink(W2BRecoded.My.MyProject.Forms.CamInfoForm.WbCmProb)
                   p = W2BRecoded.My.MyProject.Forms.CamProb
                   Assert.Equal("Österreich, Wien, Stephansplatz - " & Ui.Server & "cams/wien.jpg", p.TxtWbcm.Text)
                   ' The ampersand checks that the report text reaches the server unaltered.
                   p.TxtProblem.Text = "Zeigt ein altes Bild & hängt"
                   p.Button1.PerformClick()
                   Assert.Equal("w2b|Webcam: " & Ui.Server & "cams/wien.jpg\r\nZeigt ein altes Bild & hängt", Kept("reports.txt").Last)
               End Sub)
    End Sub

    <Fact>
    Public Sub ProblemReportNeedsTextServerAndAKnownWebcam()
        Ui.Run(Sub()
                   Dim m = Ui.NewMain()
                   m.Tabs.SelectedTab = m.WebCamSammlungTab
                   m.Cams.SelectedIndex = 1
                   ClickLink(m.WbCmProb)
                   Dim p = W2BRecoded.My.MyProject.Forms.CamProb
                   ' Kept now, so the file can be written back after the folder trick below.
                   Dim before = Kept("reports.txt")
                   ' With an empty problem text, nothing is sent and the form asks for a
                   ' description.
                   p.Button1.PerformClick()
                   Assert.Equal("ACHTUNG: Bitte das Problem beschreiben!", p.InfoBox.Text)
                   ' The stand-in fails (500) when it cannot keep the report.
                   Dim reports = Path.Combine(Data, "reports.txt")
                   If File.Exists(reports) Then File.Delete(reports)
                   ' A folder with the file's name makes the server's write fail.
                   Directory.CreateDirectory(reports)
                   Try
                       p.TxtProblem.Text = "Kein Bild"
                       p.Button1.PerformClick()
                   Finally
                       Directory.Delete(reports)
                       ' Finally restores the reports file even if the click throws, so later
                       ' tests still see their earlier lines.
                       File.WriteAllLines(reports, before)
                   End Try
                   Assert.Equal("Kommunikationsfehler mit Server!", p.InfoBox.Text)
                   ' The text stays in the box after a failed send, so the user can send it again.
                   Assert.Equal("Kein Bild", p.TxtProblem.Text)
                   ' A webcam outside the collection offers no report in its details.
                   p.Close()
                   m.Tabs.SelectedTab = m.HauptTab
                   m.Turl.Text = Ui.Server & "cams/extra.jpg"
                   m.WbcmDetailsBtn.PerformClick()
                   ' The details window fills in the background; the flag tells when it is shown.
                   Assert.True(Ui.WaitFor(Function() Vars.CamInfoShown))
                   Assert.False(W2BRecoded.My.MyProject.Forms.CamInfoForm.WbCmProb.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub WebLinksGoToTheDesktopOpener()
        ' A logging xdg-open first in PATH stands for the desktop's opener.
        Dim bin = Path.Combine(Path.GetTempPath, "w2b-opener-" & Guid.NewGuid.ToString("N"))
        Dim opened = Path.Combine(bin, "opened.txt")
        Directory.CreateDirectory(bin)
        ' The script appends its first argument, the opened address, to opened.txt.
        File.WriteAllText(Path.Combine(bin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> " & opened & vbLf)
        ' The script must be executable before it is placed on PATH; WaitForExit ensures chmod is
        ' done.
        System.Diagnostics.Process.Start("chmod", "+x " & Path.Combine(bin, "xdg-open")).WaitForExit()
        Dim oldPath = Environment.GetEnvironmentVariable("PATH")
        ' The ":" separator puts bin first, so this xdg-open is found before the system's.
        Environment.SetEnvironmentVariable("PATH", bin & ":" & oldPath)
        Try
            Ui.Run(Sub()
                       Dim m = Ui.NewMain()
                       ClickLink(m.LinkLabel1)
                       ClickLink(m.LinkLabel2)
                       Ui.Raise(m.PictureBox1, "OnClick", EventArgs.Empty)
                       Ui.Raise(m.PictureBox2, "OnClick", EventArgs.Empty)
                       m.Turl.Text = Ui.Server & "cams/alex.jpg"
                       m.WbcmDetailsBtn.PerformClick()
                       Dim f = W2BRecoded.My.MyProject.Forms.CamInfoForm
                       Assert.True(Ui.WaitFor(Function() Vars.CamInfoShown))
                       ClickLink(f.WebCamHP)
                       Ui.Raise(f.BetrLogo, "OnClick", EventArgs.Empty)
                       ' Six clicks give six lines; each opener runs as its own process, so the
                       ' wait covers them all.
                       Assert.True(Ui.WaitFor(Function() File.Exists(opened) AndAlso File.ReadAllLines(opened).Length = 6))
                       Assert.False(m.IsDisposed)
                   End Sub)
            ' Sorting makes the check independent of the order in which the separate processes
            ' finished; two of the clicks open the server's start page.
            Assert.Equal({Ui.Server, Ui.Server, Ui.Server & "betreiber/stadtblick.html", Ui.Server & "feedback.html", Ui.Server & "homepage/alex.html", Ui.Server & "spenden.html"}, File.ReadAllLines(opened).OrderBy(Function(l) l))
        Finally
            ' PATH is process-wide, so it is restored even on failure, or later tests would still
            ' use the logging opener.
            Environment.SetEnvironmentVariable("PATH", oldPath)
        End Try
    End Sub

    <Fact>
    Public Sub SuggestedWebcamIsCheckedAndKept()
        Ui.Run(Sub()
                   Dim m = Ui.NewMain()
                   ClickLink(m.VorschlagenLink)
                   Dim n = W2BRecoded.My.MyProject.Forms.NewCam
                   n.TxtName.Text = "Max"
                   n.TxtEmail.Text = "max@example.org"
                   n.TxtWbcmName.Text = "Extra"
                   n.TxtWbcmHp.Text = "http://example.org/extra"
                   n.TxtWbcmInfos.Text = "Blick & Wetter, Sicht 10+ km"
                   ' This drops the first seven characters of the server address; the assertion
                   ' below shows the check puts them back.
                   n.TxtWbcmAddr.Text = Ui.Server.Substring(7) & "cams/extra.jpg?stil=tag&x=1"
                   ' Losing focus runs the address check, which completes the address and loads
                   ' the preview.
                   Ui.Raise(n.TxtWbcmAddr, "OnLostFocus", EventArgs.Empty)
                   Assert.Equal(Ui.Server & "cams/extra.jpg?stil=tag&x=1", n.TxtWbcmAddr.Text)
                   Assert.NotNull(n.PreviewBox.Image)
                   n.Button1.PerformClick()
                   ' The server keeps one line per suggestion, fields joined by "|" in this order;
                   ' "&" and "+" arrive unchanged.
                   Assert.Equal("Max|max@example.org|Extra|" & Ui.Server & "cams/extra.jpg?stil=tag&x=1|http://example.org/extra|Blick & Wetter, Sicht 10+ km", Kept("newcams.txt").Last)
                   Assert.Equal("Abgeschickt!", n.InfoBox.Text)
                   Assert.StartsWith("W2B - Vielen Dank: Vielen Dank für deinen Vorschlag!", Ui.Shown.Single)
                   ' The sender's name and email are kept for the next suggestion; all webcam
                   ' fields are cleared.
                   Assert.Equal({"Max", "max@example.org", "", "", "", ""}, {n.TxtName.Text, n.TxtEmail.Text, n.TxtWbcmName.Text, n.TxtWbcmAddr.Text, n.TxtWbcmHp.Text, n.TxtWbcmInfos.Text})
               End Sub)
    End Sub

    <Fact>
    Public Sub SuggestionNeedsAllFieldsAndACheckedImage()
        Ui.Run(Sub()
                   Dim m = Ui.NewMain()
                   ClickLink(m.VorschlagenLink)
                   Dim n = W2BRecoded.My.MyProject.Forms.NewCam
                   Dim before = Kept("newcams.txt").Count
                   n.TxtName.Text = "Max"
                   n.TxtEmail.Text = "max@example.org"
                   n.TxtWbcmName.Text = "Extra"
                   n.TxtWbcmHp.Text = "http://example.org/extra"
                   n.TxtWbcmAddr.Text = Ui.Server & "cams/extra.jpg"
                   Ui.Raise(n.TxtWbcmAddr, "OnLostFocus", EventArgs.Empty)
                   ' The infos field is still empty, so sending is refused.
                   n.Button1.PerformClick()
                   Assert.Equal("ACHTUNG: Bitte alle Felder ausfüllen!", n.InfoBox.Text)
                   n.TxtWbcmInfos.Text = "Blick"
                   ' Each check starts anew: an address that is no JPEG/BMP undoes the good one.
                   n.TxtWbcmAddr.Text = Ui.Server & "logos/stadtblick.png"
                   Ui.Raise(n.TxtWbcmAddr, "OnLostFocus", EventArgs.Empty)
                   Assert.Equal("Webcam-Bild muss JPEG oder BMP sein!", n.InfoBox.Text)
                   ' The failed check leaves the address marked bad, so sending reports the
                   ' address rather than the fields.
                   n.Button1.PerformClick()
                   Assert.Equal("ACHTUNG: Fehlerhafte Webcam-Adresse!", n.InfoBox.Text)
                   ' Cleared, so the next assertion shows the new check wrote the message itself.
                   n.InfoBox.Text = ""
                   ' An address the server has no image for fails the check too.
                   n.TxtWbcmAddr.Text = Ui.Server & "cams/fehlt.jpg"
                   Ui.Raise(n.TxtWbcmAddr, "OnLostFocus", EventArgs.Empty)
                   Assert.Equal("ACHTUNG: Fehlerhafte Webcam-Adresse!", n.InfoBox.Text)
                   n.Button1.PerformClick()
                   ' No refused attempt reached the server, and no thanks box was shown.
                   Assert.Equal(before, Kept("newcams.txt").Count)
                   Assert.Empty(Ui.Shown)
               End Sub)
    End Sub
End Class
