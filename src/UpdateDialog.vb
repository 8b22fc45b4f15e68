''' <summary>
''' Shows the server's update message as HTML. "Jetzt herunterladen" answers DialogResult.Yes,
''' "Später" DialogResult.No.
''' </summary>
Public Class UpdateDialog
    Public Sub New(ByVal UpdateMsg As String)
        InitializeComponent()
        UpdateMsgBrowser.DocumentText = UpdateMsg
    End Sub
End Class
