' Validates the settings form's input and keeps the autostart copy of the program in step with the
' running one. CheckProxySettings and CheckSettings read the proxy and authentication boxes and
' colour each label red or black by whether its box is filled. They write the accepted values into
' the shared Vars store and return whether the input is complete. CheckAutoStartAppVers copies the
' running executable over w2b.exe in Vars.AppDataPath when the file versions differ. It then
' points an existing W2B Run-key value at that copy and deletes the legacy W2B folder. The
' constructor relays the system network-availability event through the form's own event.
Imports Microsoft.Win32
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports System.Threading
Imports System.ComponentModel
Imports System.Net.NetworkInformation
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Net.Cache
Imports System.Net.WebProxy

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    Private IgnoredErrors As Integer = 0
    Private StartingUP As Boolean = True
    ''' <summary>
    ''' Switches CheckSettings between validating the boxes (True) and copying the authentication
    ''' values unchecked (False).
    ''' </summary>
    Private IsShow As Boolean = False
    Private CkNoUpdate As Boolean = False
    Private NoRegEdit = False
    Private UpdateAv As Boolean = False
    Private NewVersUpdatePath As String = Nothing
    Private ExitNoMsg As Boolean = False
    Private ExitNoSave As Boolean = False
    Private RestartApp As Boolean = False
    Private StartCloneArgs As String = Nothing
    Private VglWbCmReihe(0) As String
    Private ReiheCount As Integer = 0
    Private ErrTol As Integer = 1
    Private DwlWorkerRunning As Boolean = False
    Private PingerWorkerRunning As Boolean = False
    Private ServerAvCheckState As Boolean = True

    ''' <summary>
    ''' Raised for every network-availability change the constructor relays from
    ''' My.Computer.Network, so listeners only need a handler on the form.
    ''' </summary>
    Public Event NetworkAvailabilityChanged As Devices.NetworkAvailableEventHandler

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Public Sub New()
        InitializeComponent()
        ' Attached after InitializeComponent, so the relay exists once the controls are built.
        AddHandler My.Computer.Network.NetworkAvailabilityChanged, Sub(s, e) RaiseEvent NetworkAvailabilityChanged(s, e)
    End Sub


#Region "Custom Code"
    ''' <summary>
    ''' Each box is checked on its own, so every label shows its state even when an earlier box has
    ''' already failed; Vars always receives the current text, or Nothing for a rejected box.
    ''' </summary>
    Public Function CheckProxySettings()

        Dim Result As Boolean
        Dim PwOk As Boolean = False
        Dim UNameOk As Boolean = False
        Dim ProxyAdrOk As Boolean = False


        ' With AnonymProxy checked, an empty username still takes the Else branch, so the label
        ' turns black, UNameOk becomes True and Vars gets the empty text.
        If ProxyUserText.Text = Nothing And AnonymProxy.Checked = False Then
            Label6.ForeColor = Color.Red

            Vars.ProxyUsername = Nothing
        Else
            Label6.ForeColor = Color.Black
            Vars.ProxyUsername = ProxyUserText.Text
            UNameOk = True
        End If

        If ProxyPwText.Text = Nothing And AnonymProxy.Checked = False Then
            Label7.ForeColor = Color.Red

            Vars.ProxyPassword = Nothing
        Else
            Label7.ForeColor = Color.Black
            Vars.ProxyPassword = ProxyPwText.Text
            PwOk = True
        End If

        ' The address is required whether or not the proxy is anonymous.
        If ProxyAdresseText.Text = Nothing Then
            Label8.ForeColor = Color.Red

            Vars.ProxyAdresse = Nothing
        Else
            Label8.ForeColor = Color.Black

            Vars.ProxyAdresse = ProxyAdresseText.Text
            ProxyAdrOk = True
        End If

        'Logik!
        If UNameOk = True And PwOk = True And ProxyAdrOk = True And AnonymProxy.Checked = False Then
            ' For example, with anonymous checked, an address filled in and empty credentials, the
            ' first test fails on AnonymProxy and the ElseIf returns True.
            Result = True
        ElseIf ProxyAdrOk = True And AnonymProxy.Checked = True Then
            Result = True
        Else
            Result = False
        End If
        'Das Prüfergebnis als rückgabe wert zurückgeben!
        CheckProxySettings = Result
    End Function

    ''' <summary>
    ''' Returns True when every required box is filled; any empty required box sets the result to
    ''' False.
    ''' </summary>
    Public Function CheckSettings(ByVal NoAction As Boolean)
        Dim Fehler As Boolean = True
        Dim AuthCkOK As Boolean = True

        If IsShow = True Then
            If Tsek.Text = Nothing Then
                Label2.ForeColor = Color.Red
                Fehler = False
            Else
                Label2.ForeColor = Color.Black
            End If

            If Turl.Text = Nothing Then
                Label1.ForeColor = Color.Red
                Fehler = False
            Else
                Label1.ForeColor = Color.Black
            End If

            ' Missing credentials count against the result only while Cauth is checked; unchecked,
            ' both labels are reset and authentication is turned off.
            If Cauth.Checked = True Then
                If Tname.Text = Nothing Then
                    Label3.ForeColor = Color.Red
                    Fehler = False
                    AuthCkOK = False
                Else
                    Label3.ForeColor = Color.Black
                End If

                If Tpw.Text = Nothing Then
                    Label4.ForeColor = Color.Red
                    Fehler = False
                    AuthCkOK = False
                Else
                    Label4.ForeColor = Color.Black
                End If
            Else
                Label3.ForeColor = Color.Black
                Label4.ForeColor = Color.Black
                Vars.AuthCheck = False
                AuthCkOK = False
            End If


            ' Vars takes the credentials only when both are present, so AuthCheck is never True
            ' with half a login.
            If AuthCkOK = True Then
                'Nutzen nur setzen wenn Beide Daten vorhanden sind
                Vars.AuthUsername = Tname.Text
                Vars.AuthPassword = Tpw.Text
                Vars.AuthCheck = True
            Else
                Vars.AuthCheck = False
            End If

            ' If NoAction is True and validation fails, Autostart is unchecked rather than
            ' reporting the failure some other way.
            If NoAction = True AndAlso Fehler = False Then
                Autostart.Checked = False
            End If
        Else
            ' Without IsShow nothing is validated, Vars mirrors the boxes as they are, and the
            ' function returns True.
            Vars.AuthCheck = Cauth.Checked
            Vars.AuthUsername = Tname.Text
            Vars.AuthPassword = Tpw.Text
        End If

        CheckSettings = Fehler
    End Function

#End Region


#Region "Autostart and Proxy"
    ''' <summary>
    ''' Any exception in either step ends in the message box below, so a registry failure also skips
    ''' the folder deletion.
    ''' </summary>
    Private Sub CheckAutoStartAppVers()
        Try
            'Prüfung ob Autostart App vorhanden ist
            If IO.File.Exists(Vars.AppDataPath & "\w2b.exe") And Vars.isAutoStarted = False Then
                Dim AutostartVersInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(Vars.AppDataPath & "\w2b.exe")

                ' A differing FileVersion in either direction triggers the copy; matching versions
                ' leave the file untouched.
                If Vars.AppVersInfo <> AutostartVersInfo.FileVersion Then
                    'Neue Version kopieren
                    'Hier in Schleife da das Kopieren ab einem gewissen Punkt zu Fehlern führt, vermutlich zugriff nicht schnell genug möglich da ALE jedesmal versuchen mit der App zu laden!
                    Dim i As Integer = 0
                    ' Up to six attempts: i runs from 0 to 5, each failure waits 200 ms, and after
                    ' the sixth failure the loop ends without an error.
                    Do
                        Try
                            IO.File.Copy(Application.ExecutablePath, Vars.AppDataPath & "\w2b.exe", True)
                            Exit Do
                        Catch ex As Exception
                            'Kopiervorgang abwarten
                            System.Threading.Thread.Sleep(200)
                        End Try
                        i = i + 1
                    Loop Until i > 5
                End If
            End If

            'Version 3.3.1.1 Erweiterung, Prüfung ob der Programmordner im Application Data noch exisitiert, dieser wird nicht mehr benötigt!
            If IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\W2B") Then
                ' The "W2B" value read here is the one rewritten below (Mono's registry matches value
                ' names case-sensitively). An empty value counts as absent. A missing Run key or any
                ' registry error ends in the Catch below.
                Dim RunKey As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
                If RunKey.GetValue("W2B") <> Nothing Then
                    'Dieser Ordner wird nicht mehr benötigt, die Exe wird per Default unter AppData gespeichert, 2. Aktualisieren des Eintrages im Windows Start (USERS)
                    Dim StartPfad As String = Vars.AppDataPath & "\w2b.exe /hide"
                    ' The value is overwritten with the AppData path plus the /hide switch, and
                    ' the executable is then copied there so the entry has a file to start.
                    RunKey.SetValue("W2B", StartPfad)

                    'Kopieren und Einträge ersetzen
                    IO.File.Copy(Application.ExecutablePath, Vars.AppDataPath & "\w2b.exe", True)
                End If
                RunKey.Close()

                ' Deleted recursively, and only after the Run key has been updated and closed.
                IO.Directory.Delete(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\W2B", True)
            End If

        Catch ex As Exception
            ' The short message always appears; the full exception text is shown as well when
            ' Vars.IsBeta is True.
            MsgBox(ex.Message & "" + vbNewLine + vbNewLine + "Fehlercode 1", MsgBoxStyle.Critical, Vars.PrgName)
            If Vars.IsBeta = True Then
                MsgBox(ex.ToString, MsgBoxStyle.Information, "W2B - Fehlercode 1 - DEGUB")
            End If
        End Try


    End Sub


#End Region

End Class
