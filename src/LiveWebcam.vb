' Shows one camera's image in a window and reloads it on a timer. The fields copy title, interval
' and URL from WebCamStrings as the form is constructed, so WebCamStrings must already hold the
' chosen camera. Load starts the timer and fetches the first image; each tick calls GetImage,
' which downloads through the system or configured proxy and shows the result as the background
' image. Double-click toggles a borderless maximized view and Escape closes the form.
Imports System.IO
Imports System.Net

Public Class LiveWebcam
    Private Titel As String = WebCamStrings(0)
    ''' <summary>
    ''' Field 6 is converted to Integer here, so text that is not a number throws when the form is
    ''' created.
    ''' </summary>
    Private Intervall As Integer = WebCamStrings(6)
    Private URL As String = WebCamStrings(2)
    Private Maximzd As Boolean = False


	Private Sub LiveWebcam_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		' Zero falls back to 60000 ms; otherwise the value is seconds, so 15 gives 15000 ms.
		If Intervall = 0 Then
			AktTimer.Interval = 60000
		Else
			AktTimer.Interval = Intervall * 1000
		End If
		AktTimer.Enabled = True
		GetImage()
	End Sub

	Private Sub GetImage()
		Dim hwresponse As HttpWebResponse = Nothing
		Try

			Dim hwrequest As HttpWebRequest
            Dim hwproxy As New WebProxy
            Dim networkCred As New NetworkCredential
            hwrequest = WebRequest.Create(URL)
            ' Without the system proxy, New Uri throws on an empty or malformed address and the
            ' catch below reports it; the password is set only when one exists.
            If Vars.UseSystemProxy Then
                hwrequest.Proxy = WebRequest.GetSystemWebProxy()
            Else
                If Main.AnonymProxy.Checked Then
                    networkCred.UserName = ""
                    networkCred.Password = ""
                Else
                    networkCred.UserName = Vars.ProxyUsername
                    If Vars.ProxyPassword <> Nothing Then networkCred.Password = Vars.ProxyPassword
                End If

                hwproxy.Credentials = networkCred
                hwproxy.Address = New Uri(Vars.ProxyAdresse)
                hwproxy.BypassProxyOnLocal = True
                hwrequest.Proxy = hwproxy
            End If

			hwrequest.Method = "GET"
            hwrequest.UserAgent = "W2B-Live"

			hwresponse = hwrequest.GetResponse
			Me.BackgroundImage = Image.FromStream(hwresponse.GetResponseStream)
			hwresponse.Close()
		Catch ex As Exception
			' An answer that is no image still holds its connection until it is closed.
			If hwresponse IsNot Nothing Then hwresponse.Close()
			' Since every tick calls GetImage, a camera that keeps failing shows this box once per
			' interval.
			MsgBox(ex.Message + vbNewLine + vbNewLine + "Fehlercode 12", MsgBoxStyle.Critical, Vars.PrgName)
			If Vars.IsBeta Then
				MsgBox(ex.ToString, MsgBoxStyle.Information, "W2B - Fehlercode 12 - DEGUB")
			End If
		End Try
	End Sub

    Private Sub LiveWebcam_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Me.Text = "W2B - Live Webcam: " + Titel
    End Sub

    Private Sub LiveWebcam_DoubleClick(sender As Object, e As EventArgs) Handles MyBase.DoubleClick
		If Me.FormBorderStyle = FormBorderStyle.Sizable Then
			Me.FormBorderStyle = FormBorderStyle.None
			' Restoring to Normal first makes the following Maximized take effect under the new
			' borderless style; Maximzd remembers whether the window was maximized before.
			If (Me.WindowState = FormWindowState.Maximized) Then
				Maximzd = True
				Me.WindowState = FormWindowState.Normal
			Else
				Maximzd = False
			End If
			Me.WindowState = FormWindowState.Maximized
		Else
			Me.FormBorderStyle = FormBorderStyle.Sizable
			' Leaving full view only goes back to Normal if the window was not maximized
			' beforehand.
			If (Maximzd = False) Then
				Me.WindowState = FormWindowState.Normal
			End If
		End If
	End Sub

    Private Sub LiveWebcam_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If (e.KeyCode = Keys.Escape) Then
            Me.Close()
        End If
    End Sub

	Private Sub AktTimer_Tick(sender As Object, e As EventArgs) Handles AktTimer.Tick
		GetImage()
	End Sub
End Class
