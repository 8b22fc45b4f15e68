Imports System.Net

Public Class NewCam

    ''' <summary>
    ''' Links the two handlers: reset at the start of every check and set only after the preview
    ''' image decodes.
    ''' </summary>
    Dim WbcmUriOK As Boolean = False

    Private Sub TxtWbcmAddr_LostFocus(sender As Object, e As EventArgs) Handles TxtWbcmAddr.LostFocus
        Dim Resp As HttpWebResponse = Nothing
        Try
            WbcmUriOK = False
            ' Substring test anywhere in the text, so "cam.jpg?size=2" passes as well.
            If Not TxtWbcmAddr.Text.Contains(".jpg") And Not TxtWbcmAddr.Text.Contains(".jpeg") And Not TxtWbcmAddr.Text.Contains(".bmp") Then
                InfoBox.Text = "Webcam-Bild muss JPEG oder BMP sein!"
                Exit Sub
            End If
            If Not (TxtWbcmAddr.Text.Contains("http://")) And Not (TxtWbcmAddr.Text.Contains("https://")) Then TxtWbcmAddr.Text = "http://" & TxtWbcmAddr.Text

            ' Exiting here leaves WbcmUriOK False, which blocks submission while offline.
            If Not Vars.NetworkAv = True Then
                InfoBox.Text = "!Keine Netzwerkverbindung! Kann nicht prüfen!"
                Exit Sub
            End If

            Dim WebProxy As New WebProxy
            Dim ProxyCredentials As New NetworkCredential
            Dim Req As HttpWebRequest
            Req = HttpWebRequest.Create(TxtWbcmAddr.Text)
            ' Either the system proxy, or an explicit proxy built from Vars with empty credentials
            ' when the anonymous option in Main is checked.
            If Vars.UseSystemProxy = True Then
                Req.Proxy = WebRequest.GetSystemWebProxy
            Else
                If Main.AnonymProxy.Checked = True Then
                    ProxyCredentials.UserName = ""
                    ProxyCredentials.Password = ""
                Else
                    ProxyCredentials.UserName = Vars.ProxyUsername
                    If Not Vars.ProxyPassword = Nothing Then ProxyCredentials.Password = Vars.ProxyPassword
                End If
                WebProxy.Credentials = ProxyCredentials
                ' An unparsable proxy address throws here and is reported below as a faulty webcam
                ' address.
                WebProxy.Address = New Uri(Vars.ProxyAdresse)
                WebProxy.BypassProxyOnLocal = True
                Req.Proxy = WebProxy
            End If
            Req.Method = "GET"
            Resp = Req.GetResponse
            ' Non-image content makes decoding throw, so success needs both an HTTP response and a
            ' readable image.
            PreviewBox.Image = Bitmap.FromStream(Resp.GetResponseStream)
            Resp.Close()
            WbcmUriOK = True
        Catch ex As Exception
            ' Closes the response when the failure came after it was obtained.
            If Resp IsNot Nothing Then Resp.Close()
            InfoBox.Text = "ACHTUNG: Fehlerhafte Webcam-Adresse!"
            WbcmUriOK = False
        End Try

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Not Vars.ServerAv = True Then
            MsgBox("Im Moment leider nicht möglich! Verbindung zu Server kann nicht hergestellt werden!" & vbNewLine & vbNewLine & "Bitte prüfe die Verbindung ins Internet bzw. versuche es später noch einmal.", vbCritical + vbOKOnly, "W2B - Verbindung zu Server")
            Exit Sub
        End If

        ' In VB an empty string equals Nothing, so blank fields are caught too.
        If TxtEmail.Text = Nothing Or TxtName.Text = Nothing Or TxtWbcmAddr.Text = Nothing Or TxtWbcmHp.Text = Nothing Or TxtWbcmName.Text = Nothing Or TxtWbcmInfos.Text = Nothing Then
            InfoBox.Text = "ACHTUNG: Bitte alle Felder ausfüllen!"
            Exit Sub
        End If

        If WbcmUriOK = False Then
            InfoBox.Text = "ACHTUNG: Fehlerhafte Webcam-Adresse!"
            Exit Sub
        End If

        Try
            ' Each value is escaped so "&" or "=" typed by the user cannot split the form body;
            ' only a reply starting with "OK" counts as accepted.
            If CStr(NetWeb.HTTPStringPost(Vars.GSON_Weblinks(9), "uname=" & Uri.EscapeDataString(TxtName.Text) & "&uemail=" & Uri.EscapeDataString(TxtEmail.Text) & "&wbcmname=" & Uri.EscapeDataString(TxtWbcmName.Text) & "&wbcmaddr=" & Uri.EscapeDataString(TxtWbcmAddr.Text) & "&wbcmhp=" & Uri.EscapeDataString(TxtWbcmHp.Text) & "&wbcminfo=" & Uri.EscapeDataString(TxtWbcmInfos.Text), Vars.ProxyUsername, Vars.ProxyPassword, Vars.ProxyAdresse, Vars.ProxyAnonym, Vars.UseSystemProxy, True)).StartsWith("OK") Then
                InfoBox.Text = "Abgeschickt!"
                MsgBox("Vielen Dank für deinen Vorschlag!" & vbNewLine & "Die Webcam wird geprüft und anschließend ggf. hinzugefügt. Dieser Vorgang kann allerding eine Zeit dauern." & vbNewLine & vbNewLine & "Dir wurde eine E-Mail zugeschickt, in der alles nochmal zusammengefasst wird.", vbInformation + vbOKOnly, "W2B - Vielen Dank")
                ' Name and e-mail are kept for a further proposal.
                TxtWbcmAddr.Text = Nothing
                TxtWbcmHp.Text = Nothing
                TxtWbcmName.Text = Nothing
                TxtWbcmInfos.Text = Nothing
            Else
                InfoBox.Text = "Kommunikationsfehler mit Server!"
                MsgBox("Die Kommunikation mit dem Server ist fehlgeschlagen! Bitte versuche es später erneut.", vbCritical + vbOKOnly, "W2B - Fehler bei der Übertragung")
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & vbNewLine & "Fehlercode 13", vbCritical + vbOKOnly, Vars.PrgName)
            ' The full exception text is shown only in beta builds.
            If Vars.IsBeta = True Then MsgBox(ex.ToString, vbInformation + vbOKOnly, "W2B - Fehlercode 13 - DEGUB")
        End Try


    End Sub
End Class
