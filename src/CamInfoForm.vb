' Shows details for the webcam held in the shared WebCamStrings array and lets the user adopt it.
' LoadCamInfo runs on Load; it fills labels from fixed array positions, may download a logo, and
' resizes the info text around that logo. Shown and FormClosed keep CamInfoShown in step with
' whether the form is open. Links open only absolute http or https addresses, and Button1 hands
' the camera address back to Main.
Imports System.Windows.Forms.LinkLabel
Public Class CamInfoForm
    Public Sub LoadCamInfo()

        ' Without a network the form closes at once, and Exit Sub stops it from filling controls
        ' on a form that is closing.
        If Not NetworkAv Then
            MsgBox("Nicht möglich! Keine Netzwerkverbindung! Bitte überprüfen.", MsgBoxStyle.Critical)
            Me.Close()
            Exit Sub
        End If
        PreviewInfoBox.Image = Main.Preview.Image
        PreviewInfoTxt.Text = WebCamStrings(1)
        PreViewTitle.Text = WebCamStrings(0)
        ' A stored "0" at position 6 is displayed as 5.
        If WebCamStrings(6) = "0" Then
            MinIntDisp.Text = "5"
        Else
            MinIntDisp.Text = WebCamStrings(6)
        End If
        Try
            ' "0" marks a missing logo address; with a logo the info text shrinks from 154 to 109
            ' pixels to make room for it.
            If WebCamStrings(4) <> "0" Then

                Dim picData As Byte() = NetWeb.HTTPGetFileStream(WebCamStrings(4), Nothing, AuthCheck, AuthUsername, AuthPassword, ProxyUsername, ProxyPassword, ProxyAdresse, ProxyAnonym, False, True)
                If picData Is Nothing Then
                    Throw New System.Exception("Webcambild kann nicht heruntergeladen werden!")
                End If
                Dim stream As New IO.MemoryStream(picData)
                ' Copying into a new Bitmap lets the stream be disposed right away, since an image
                ' loaded by FromStream needs its stream kept open.
                BetrLogo.Image = New Bitmap(Image.FromStream(stream))
                stream.Dispose()

                BetrLogo.Visible = True
                PreviewInfoTxt.Height = 109

            Else

                BetrLogo.Visible = False
                PreviewInfoTxt.Height = 154
            End If


            ' This placeholder title means no real webcam data, so the homepage and problem links
            ' are hidden; they show again for the next webcam loaded into this window.
            WebCamHP.Visible = WebCamStrings(0) <> "Kein Titel gefunden"
            WbCmProb.Visible = WebCamHP.Visible


        Catch ex As System.Exception
            ' A failed download or decode lands here, and the form stays open with the fields set
            ' before the failure.
            MsgBox(ex.Message + vbNewLine + vbNewLine + "Fehlercode 10.1", MsgBoxStyle.Critical, PrgName)
            If IsBeta Then
                MsgBox(ex.ToString, MsgBoxStyle.Information, "W2B - Fehlercode 10.1 - DEGUB")
            End If
        End Try

    End Sub


    Private Sub CamInfoForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        LoadCamInfo()
    End Sub

    Private Sub WebCamHP_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles WebCamHP.LinkClicked
        OpenWebPage(WebCamStrings(3))
    End Sub

    Private Shared Sub OpenWebPage(address As String)
        Dim target As Uri = Nothing
        ' Addresses that are not absolute, or use any scheme other than http or https, are ignored
        ' silently and never reach Process.Start.
        If Uri.TryCreate(address, UriKind.Absolute, target) AndAlso (target.Scheme = Uri.UriSchemeHttp OrElse target.Scheme = Uri.UriSchemeHttps) Then
            Process.Start(target.AbsoluteUri)
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The chosen camera's address goes both into Main's URL box and into ChosenCamBefore, then
        ' the first tab is selected.
        Main.Turl.Text = WebCamStrings(2)
        ChosenCamBefore = WebCamStrings(2)
        Main.Tabs.SelectedIndex = 0
        Me.Close()
    End Sub

    Private Sub BetrLogo_Click(sender As Object, e As EventArgs) Handles BetrLogo.Click
        ' "0" means the logo has no link, so clicks on it do nothing.
        If WebCamStrings(5) <> "0" Then
            OpenWebPage(WebCamStrings(5))
        End If
    End Sub

    Private Sub CamInfoForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        CamInfoShown = True
    End Sub

    Private Sub CamInfoForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        CamInfoShown = False
    End Sub

    Private Sub PreviewInfoBox_DoubleClick(sender As Object, e As EventArgs) Handles PreviewInfoBox.DoubleClick
        LiveWebcam.Show()
    End Sub

    Private Sub LiveView_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LiveView.LinkClicked
        LiveWebcam.Show()
    End Sub

    Private Sub WbCmProb_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles WbCmProb.LinkClicked
        CamProb.Show()
    End Sub
End Class
