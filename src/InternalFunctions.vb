' Installs a process-wide certificate check for .NET web requests that accepts a server
' certificate only when the handshake reported no SSL policy errors.
Imports System.Net
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports System.Windows.Forms

Friend Class InternalFunctions
	Public Shared Function AcceptValidCert(ByVal sender As Object, ByVal cert As X509Certificate, ByVal chain As X509Chain, ByVal errors As SslPolicyErrors) As Boolean
		Return errors = SslPolicyErrors.None
	End Function
	Public Shared Sub SetCertCheck()
		ServicePointManager.ServerCertificateValidationCallback = AddressOf AcceptValidCert
	End Sub
End Class
