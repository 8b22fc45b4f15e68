' Test helper: runs test code on one Windows Forms thread, where the program's default form
' instances (My.Forms) live, and answers the message boxes and file dialogs that the code opens.
Public Module Ui
    Private Host As Form
    Public ReadOnly Shown As New List(Of String)
    Public ReadOnly Answers As New Queue(Of DialogResult)
    ' The path typed into the next file dialog; Nothing cancels it.
    Public FileAnswer As String = Nothing

    Public Sub Run(ByVal body As Action)
        If Host Is Nothing Then
            Dim ready As New Threading.ManualResetEvent(False)
            Dim t As New Threading.Thread(Sub()
                                              Host = New Form With {.ShowInTaskbar = False}
                                              Dim h = Host.Handle
                                              Dim answerer As New Timer With {.Interval = 100, .Enabled = True}
                                              AddHandler answerer.Tick, AddressOf AnswerDialogs
                                              ready.Set()
                                              Application.Run()
                                          End Sub)
            t.SetApartmentState(Threading.ApartmentState.STA)
            t.IsBackground = True
            t.Start()
            ready.WaitOne()
        End If
        Dim err As Exception = Nothing
        Host.Invoke(Sub()
                        Try
                            body()
                        Catch ex As Exception
                            err = ex
                        End Try
                    End Sub)
        If err IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(err).Throw()
    End Sub

    ' A new Main window as the program starts it (default instance, Load and Shown run), with a
    ' fresh settings folder that holds the given config.ini and series.w2b.
    Public Function NewMain(Optional ByVal config As String = Nothing, Optional ByVal series As String = Nothing) As Main
        With W2BRecoded.My.MyProject.Forms
            .CamInfoForm = Nothing
            .CamSearch = Nothing
            .LiveWebcam = Nothing
            .NewCam = Nothing
            .CamProb = Nothing
        End With
        Vars.CamInfoShown = False
        Vars.CamSearchShown = False
        Vars.WebCamStrings = New String(7) {}
        ServerIni("")
        Shown.Clear()
        Answers.Clear()
        FileAnswer = Nothing
        Vars.AppDataPath = Path.Combine(Path.GetTempPath, "w2b-test-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Vars.AppDataPath)
        If config IsNot Nothing Then File.WriteAllText(Path.Combine(Vars.AppDataPath, "config.ini"), config)
        If series IsNot Nothing Then File.WriteAllText(Path.Combine(Vars.AppDataPath, "series.w2b"), series)
        Vars.PicDestPath = Nothing
        Vars.BetrCode = ""
        Vars.UseBetrCode = False
        Vars.UseHtmlUpdateMsg = False
        Vars.ChosenCamBefore = Nothing
        Return ShowMain()
    End Function

    ' Main started again on the current settings folder, as the next program start would.
    Public Function ShowMain() As Main
        With W2BRecoded.My.MyProject.Forms
            ' Mono doesn't dispose a form's tray icon with the form; a left one crashes the run's end.
            If .m_Main IsNot Nothing Then .m_Main.TaskIcon.Dispose()
            .Main = Nothing
        End With
        Dim m = W2BRecoded.My.MyProject.Forms.Main
        m.Show()
        Assert.True(WaitFor(Function() m.Text.StartsWith("W2B - Webcam to Background")), "Main_Shown did not finish: " & String.Join(" | ", Shown))
        Return m
    End Function

    ' Raises a control's or timer's event the way Windows Forms does, through its protected On... method.
    Public Sub Raise(ByVal target As Object, ByVal method As String, ByVal e As EventArgs)
        target.GetType.GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {e.GetType}, Nothing).Invoke(target, {e})
    End Sub

    ' The server stand-in that tests/run.sh started, and its settings file (read at each request).
    Public ReadOnly Server As String = Environment.GetEnvironmentVariable("W2B_SERVER")

    Public Sub ServerIni(ByVal settings As String)
        File.WriteAllText(Path.Combine(Environment.GetEnvironmentVariable("W2B_SERVER_DATA"), "server.ini"), settings)
    End Sub

    ' Pumps messages until the condition holds, so background workers can report back.
    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 15) As Boolean
        Dim until = Date.Now.AddSeconds(seconds)
        Do Until condition()
            If Date.Now > until Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return True
    End Function

    Private Sub AnswerDialogs(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If Not f.Modal Then Continue For
            Dim textField = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If textField IsNot Nothing Then
                Shown.Add(f.Text & ": " & CStr(textField.GetValue(f)))
                f.DialogResult = If(Answers.Count > 0, Answers.Dequeue, DialogResult.OK)
            End If
            Dim owner = f.GetType.GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If owner IsNot Nothing AndAlso TypeOf owner.GetValue(f) Is FileDialog Then
                Dim dialog = owner.GetValue(f)
                Dim field = Function(name As String) GetType(FileDialog).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(dialog)
                Shown.Add(f.Text & ": " & FileAnswer)
                If FileAnswer Is Nothing Then
                    DirectCast(field("cancelButton"), Button).PerformClick()
                Else
                    DirectCast(field("fileNameComboBox"), ComboBox).Text = FileAnswer
                    FileAnswer = Nothing
                    DirectCast(field("openSaveButton"), Button).PerformClick()
                End If
            End If
        Next
    End Sub
End Module
