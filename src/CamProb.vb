''' <summary>
''' Reports a problem with the webcam whose details were loaded last (WebCamStrings) to the server.
''' </summary>
Public Class CamProb

    Dim WbcmUrl As String = Nothing

    Private Sub CamProb_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        WbcmUrl = WebCamStrings(2)
        TxtWbcm.Text = WebCamStrings(0) & " - " & WbcmUrl
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If TxtProblem.Text = Nothing Then
            InfoBox.Text = "ACHTUNG: Bitte das Problem beschreiben!"
            Exit Sub
        End If

        If NetWeb.ReportError(IntAppName, "Webcam: " & WbcmUrl & vbNewLine & TxtProblem.Text) = "1" Then
            InfoBox.Text = "Abgeschickt! Vielen Dank für deine Meldung."
            TxtProblem.Text = Nothing
        Else
            InfoBox.Text = "Kommunikationsfehler mit Server!"
        End If
    End Sub
End Class
