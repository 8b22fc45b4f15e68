' Stand-in for one member of the Visual Basic runtime, compiled in only off Windows: under Mono,
' My.Computer.Network.DownloadFile with showUI:=True throws NullReferenceException in the runtime's
' progress dialog (MyProgressDialog). This Network shadows that overload and hands it on to the
' runtime's own DownloadFile without the progress dialog; everything else is the runtime's.
Namespace My
    Partial Friend Class MyComputer
        Private ReadOnly NetworkWithoutDialog As New NetworkWithoutProgressDialog

        Public Shadows ReadOnly Property Network As NetworkWithoutProgressDialog
            Get
                Return NetworkWithoutDialog
            End Get
        End Property
    End Class

    Friend Class NetworkWithoutProgressDialog
        Inherits Microsoft.VisualBasic.Devices.Network

        Public Shadows Sub DownloadFile(address As String, destinationFileName As String, userName As String, password As String, showUI As Boolean, connectionTimeout As Integer, overwrite As Boolean)
            MyBase.DownloadFile(address, destinationFileName, userName, password, False, connectionTimeout, overwrite)
        End Sub
    End Class
End Namespace
