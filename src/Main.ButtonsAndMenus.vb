' Handles this form's buttons, links, tray menu items and option controls, plus its Dispose
' override. The largest handler looks up the typed webcam URL on the server, fills the shared
' WebCamStrings array from the reply, downloads a preview image and hands off to CamInfoForm. The
' other handlers mostly copy control state into shared fields (ErrTol, BetrCode, ResetErrOnOk,
' PicDestPath) or start other routines. These include the pinger worker, series import/export,
' update and uninstall. The pinger is driven by a timer tick, and the worker's completion clears
' PingerWorkerRunning.
Imports System.IO
Imports System.Management
Imports System.ComponentModel
Imports System.Security
Imports Microsoft.Win32
Imports System.Windows.Forms
Imports System.Drawing

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the URL in the server's webcam collection and shows its details with a preview
    ''' image. Any failure, including a non-numeric WebCamStrings(6) or a failed download, ends in
    ''' the error-code-10 message box.
    ''' </summary>
    Private Sub WbcmDetailsBtn_Click(sender As Object, e As EventArgs) Handles WbcmDetailsBtn.Click
        Try
            ' Without the server nothing can be looked up, so the status line reports that instead
            ' of showing an error.
            If Not ServerAv Then
                ChangeStatusText("Nicht möglich! Server nicht erreichbar!", True, False)

                Exit Sub
            End If

            If Turl.Text = Nothing Then Exit Sub

            Dim UrlExists As Byte = 0

            If Turl.Text.Contains("http") Then UrlExists = 1

            If Turl.Text.Contains("https") Then UrlExists += 1

            If UrlExists < 1 Then
                Turl.Text = "http://" & Turl.Text
            End If

            ' Slot 6 is kept aside here because the lookup below replaces the whole array. It is
            ' written back at the end, after the info form has read the looked-up value.
            Dim MinIntvTemp As Integer = CType(WebCamStrings(6), Integer)

            Dim CamDetails As String = HTTPStringGet(GSON_Weblinks(2), "v=" & AppVersInfo & "&id=url&url=" & URLEncode(Turl.Text), ProxyUsername, ProxyPassword, ProxyAdresse, ProxyAnonym, UseSystemProxy, True)

            Dim ImgData As Byte()

            ' An empty reply means the URL is unknown. All eight slots are filled with placeholder
            ' text and zeros so the info form still has every index, and the preview is taken from
            ' the URL itself.
            If CamDetails = Nothing Then
                WebCamStrings(0) = "Kein Titel gefunden"
                WebCamStrings(1) =
                    "Diese Webcam wurde leider nicht in der Webcamsammlung gefunden." & vbNewLine & vbNewLine &
                    "Daher ist keine Beschreibung verfügbar!"
                WebCamStrings(2) = Turl.Text
                WebCamStrings(3) = GSON_Weblinks(1)
                WebCamStrings(4) = "0"
                WebCamStrings(5) = "0"
                WebCamStrings(6) = "0"

                WebCamStrings(7) = "0"

                ImgData = HTTPGetFileStream(WebCamStrings(2), Nothing, AuthCheck, AuthUsername, AuthPassword,
                                                            ProxyUsername, ProxyPassword, ProxyAdresse, ProxyAnonym, _
                                                            False, True)
            Else
                ' A found webcam arrives as one semicolon-separated record. Its slots 2 and 7 are
                ' passed to GetThumbUrl, so the preview comes from a thumbnail address rather than
                ' the raw URL.
                WebCamStrings = CamDetails.Split(";"c)

                ImgData = HTTPGetFileStream(GetThumbUrl(WebCamStrings(2), WebCamStrings(7)), Nothing, AuthCheck,
                                                        AuthUsername, AuthPassword, ProxyUsername, ProxyPassword,
                                                        ProxyAdresse,
                                                        ProxyAnonym, False, True)
            End If


            ' A missing image is turned into an exception so the catch block reports it like any
            ' other failure.
            If ImgData Is Nothing Then Throw New Exception("Webcambild kann nicht heruntergeladen werden!")

            Dim MemStream As Stream = New MemoryStream(ImgData)

            ' Copying into a new Bitmap detaches the picture from the stream, so the stream can be
            ' closed on the next line while Preview keeps a usable image.
            Preview.Image = New Bitmap(Image.FromStream(MemStream))
            MemStream.Close()

            ' On first use the form is shown; once it is already shown it only reloads its data
            ' from WebCamStrings.
            If Not CamInfoShown Then
                CamInfoForm.Show()
            Else
                CamInfoForm.LoadCamInfo()
            End If

            WebCamStrings(6) = CStr(MinIntvTemp)
        Catch ex As Exception
            MsgBox(ex.Message & Environment.NewLine & Environment.NewLine & "Fehlercode 10", MsgBoxStyle.Critical, PrgName)

            ' Beta builds additionally show the full exception text, including the stack trace.
            If IsBeta Then MsgBox(ex.ToString, MsgBoxStyle.Information, "W2B - Fehlercode 10 - DEGUB")
        End Try
    End Sub

    Private Sub UpdateLnk_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) _
        Handles UpdateLnk.LinkClicked
        ' The flag is set before DoUpdate, so the update routine runs with an update already
        ' marked as available.
        UpdateAv = True
        DoUpdate()
    End Sub

    Private Sub Pinger_DoWork(sender As Object, e As DoWorkEventArgs) Handles Pinger.DoWork
        ' Runs on the BackgroundWorker thread, so the connectivity check does not block the UI.
        CheckInetAV(False)
    End Sub

    Private Sub Pinger_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) _
        Handles Pinger.RunWorkerCompleted
        ' Raised after DoWork has finished, whether it succeeded or threw, so the running flag is
        ' always cleared.
        PingerWorkerRunning = False
    End Sub

    Private Sub PingerTimer_Tick(sender As Object, e As EventArgs) Handles PingerTimer.Tick
        RunPingerWorker()
    End Sub

    Private Sub ErrorTolleranz_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles ErrorTolleranz.SelectedIndexChanged
        ' Integer.Parse throws if the selected text is not a whole number.
        ErrTol = Integer.Parse(ErrorTolleranz.Text)
    End Sub

    Private Sub SeriesImportBtn_Click(sender As Object, e As EventArgs) Handles SeriesImportBtn.Click
        If FileOpenDialog.ShowDialog = DialogResult.OK Then
            LoadW2Bseries(FileOpenDialog.FileName)
        End If
    End Sub

    Private Sub SeriesExportBtn_Click(sender As Object, e As EventArgs) Handles SeriesExportBtn.Click
        ' The save dialog is shared. Its name, filter and extension setting are saved here and
        ' restored afterwards so other save actions keep their own settings.
        Dim FnBefore As String = FileSaveDialog.FileName
        Dim FtBefore As String = FileSaveDialog.Filter
        Dim AeBefore As Boolean = FileSaveDialog.AddExtension

        FileSaveDialog.FileName = Nothing
        FileSaveDialog.Filter = "W2B Reihenkonfiguration (*.wbr) | *.wbr"
        FileSaveDialog.AddExtension = True


        If FileSaveDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            SaveW2Bseries(FileSaveDialog.FileName)
        End If

        FileSaveDialog.FileName = FnBefore
        FileSaveDialog.Filter = FtBefore
        FileSaveDialog.AddExtension = AeBefore
    End Sub

    Private Sub TxtBetrCode_TextChanged(sender As Object, e As EventArgs) Handles TxtBetrCode.TextChanged
        ' Only a code of exactly 32 characters is accepted and enables its use. Any other length,
        ' including empty, clears the stored code and turns the text black again.
        If TxtBetrCode.Text.Length = 32 Then
            BetrCode = TxtBetrCode.Text
            UseBetrCode = True

            TxtBetrCode.ForeColor = Color.Green
        Else
            BetrCode = ""
            UseBetrCode = False

            TxtBetrCode.ForeColor = Color.Black
        End If
    End Sub

    Private Sub BtnDwlFolder_Click(sender As Object, e As EventArgs) Handles BtnDwlFolder.Click
        ' The dialog result is ignored. Cancelling leaves SelectedPath as it was, and the checks
        ' below only reject an empty or non-existing path.
        FolderBrowserDwl.ShowDialog()

        If FolderBrowserDwl.SelectedPath = Nothing Then Exit Sub

        If Directory.Exists(FolderBrowserDwl.SelectedPath) Then
            ' The picture always goes to a file named W2B.jpg inside the chosen folder.
            PicDestPath = FolderBrowserDwl.SelectedPath & "\W2B.jpg"

            TxtDwlFolder.Text = PicDestPath
        End If
    End Sub

    Private Sub WbCmProb_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) _
        Handles WbCmProb.LinkClicked
        CamProb.Show()
    End Sub

    Private Sub OeffnenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OeffnenToolStripMenuItem.Click
        Show()
    End Sub

    Private Sub NaechsteWebcamToolStripMenuItem_Click(sender As Object, e As EventArgs) _
        Handles NaechsteWebcamToolStripMenuItem.Click
        ' Switching to the next webcam only applies to an active series. Otherwise a tray balloon
        ' explains this for 10 seconds.
        If ReiheCheckBox.Checked Then
            RunChBgWorker()
        Else
            TaskIcon.BalloonTipTitle = "W2B-Benachrichtigung"
            TaskIcon.BalloonTipText = """Nächste Webcam"" funktioniert nur zusammen mit aktivierter Reihe!"
            TaskIcon.BalloonTipIcon = ToolTipIcon.Info
            TaskIcon.ShowBalloonTip(10000)
        End If
    End Sub

    Private Sub BeendenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BeendenToolStripMenuItem.Click
        Close()
    End Sub

    Private Sub btnShortCut_Click(sender As Object, e As EventArgs) Handles btnShortCut.Click
        If CreateDesktopShortcut() Then
            MsgBox("Verknüpfung auf dem Desktop angelegt!", MsgBoxStyle.Information, "W2B Verknüpfung anlegen")
        Else
            MsgBox("Verknüpfung anlegen fehlgeschlagen!", MsgBoxStyle.Information, "W2B Verknüpfung anlegen")
        End If
    End Sub

    Private Sub chkErrThreshold_CheckedChanged(sender As Object, e As EventArgs) _
        Handles chkErrThreshold.CheckedChanged
        ' Mirrors the checkbox into ResetErrOnOk.
        If chkErrThreshold.Checked Then
            ResetErrOnOk = True
        Else
            ResetErrOnOk = False
        End If
    End Sub

    Private Sub btnUninstall_Click(sender As Object, e As EventArgs) Handles btnUninstall.Click
        ' Nothing happens unless the user answers Yes.
        Select Case MsgBox("Hiermit wird W2B komplett deinstalliert!" & vbCrLf & vbCrLf &
                                               "Damit werden sämtliche Einstellungen und der automatische Start gelöscht. " &
                                               "Führst du W2B nicht automatisch aus, bleibt die ausführbare Datei erhalten." _
                                               & vbCrLf & vbCrLf & "Fortfahren?", MsgBoxStyle.YesNo,
                                               "Deinstallation - W2B")
            Case MsgBoxResult.Yes

                ' Each file is deleted only if present, so a partly removed configuration does not
                ' throw here.
                If File.Exists(AppDataPath & "\config.ini") Then File.Delete(AppDataPath & "\config.ini")
                If File.Exists(AppDataPath & "\fts.w2b") Then File.Delete(AppDataPath & "\fts.w2b")
                If File.Exists(AppDataPath & "\series.w2b") Then File.Delete(AppDataPath & "\series.w2b")
                If File.Exists(AppDataPath & "\w2b.log") Then File.Delete(AppDataPath & "\w2b.log")

                ' Unchecking the control goes through its own handler, the same as a manual
                ' change.
                Autostart.Checked = False

                ' For an automatically started instance only the configuration is removed.
                ' Explorer is opened on AppDataPath so the user can delete the remaining
                ' executable by hand.
                If isAutoStarted Then
                    MsgBox(
                        "W2B wurde automatisch gestartet. Die Konfiguration ist gelöscht, jedoch muss die ausführbare Datei manuell entfernt werden." & vbCrLf &
                        "Mit dem Klick auf OK wird W2B beendet und der Dateibrowser im entsprechenden Ordner geöffnet, woraus anschließend die verbliebene Datei gelöscht werden kann.",
                        MsgBoxStyle.Information, "Deinstallation - W2B")

                    Dim ShowInExp As New Process
                    ShowInExp.StartInfo.FileName = Environment.GetFolderPath(Environment.SpecialFolder.Windows) & "\explorer.exe"
                    ShowInExp.StartInfo.Arguments = AppDataPath

                    ShowInExp.Start()
                Else
                    ' Otherwise the executable and the whole AppDataPath folder, with all
                    ' contents, are removed.
                    If File.Exists(AppDataPath & "\w2b.exe") Then File.Delete(AppDataPath & "\w2b.exe")
                    If Directory.Exists(AppDataPath) Then Directory.Delete(AppDataPath, True)

                    MsgBox("W2B wurde vollständig deinstalliert! W2B wird beendet.", MsgBoxStyle.Information,
                           "Deinstallation durchgeführt - W2B")
                End If

                ' Both flags are set before Close, so the closing code sees them.
                ExitNoMsg = True
                ExitNoSave = True
                Close()

        End Select
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the component
        ' list throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
