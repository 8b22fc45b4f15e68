' Static WebClient helpers for an update check, string GET and POST, a binary download and an
' error report. The GET, POST and download methods choose a proxy the same way: the system proxy
' when Vars.UseSystemProxy is set, otherwise a proxy at ProxyS with either empty credentials or
' Vars.ProxyUsername plus ProxyP. Failures are caught inside each method and turned into return
' values instead of exceptions, and most methods also write them through AddIn.WriteLog.
' ReportError first installs the certificate check from InternalFunctions.
Imports System.Net
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates

Public Class NetWeb
	''' <summary>
	''' Returns a string code: "0" when skipped or no update, "1" when the user declined, "2" when
	''' the user accepted and WebAddress was opened, "3" when an update exists but OpenBrowser is
	''' False, and "-1" on any exception, which is logged.
	''' </summary>
	Public Shared Function CheckUpdate(CMDNoUpdate As Boolean, OpenBrowser As Boolean, AppName As String, AppVers As String, AppDisplayName As String, WebAddress As String, ProxyU As String, ProxyP As String, ProxyS As String) As Object
		Try
			' A file named NoUpdate in the current directory, or CMDNoUpdate, disables the check
			' and yields "0".
			If My.Computer.FileSystem.FileExists(My.Computer.FileSystem.CurrentDirectory & "\" & "NoUpdate") = False And CMDNoUpdate = False Then
				If My.Computer.Network.IsAvailable = True Then
					Dim H As New WebClient
					Dim Ncred As NetworkCredential = New NetworkCredential
					Dim WebProxy = New WebProxy
					' Comparing a String to Nothing with = is also true for an empty string, so a
					' blank user or server falls back to the system proxy.
					If ProxyU = Nothing Or ProxyS = Nothing Then
						H.Proxy = System.Net.WebRequest.GetSystemWebProxy()
					Else
						Ncred.UserName = ProxyU
						If ProxyP <> Nothing Then
							Ncred.Password = ProxyP
						End If
						WebProxy.Address = New Uri(ProxyS)
						WebProxy.Credentials = Ncred
						WebProxy.BypassProxyOnLocal = True
						H.Proxy = WebProxy
					End If
					' The server answers with the literal "true" when an update exists; for
					' AppName "X" and AppVers "1.2" the request ends in "?a=X&v=1.2".
					Dim CheckupH As String = H.DownloadString(Vars.GSON_Weblinks(3) & "?a=" & AppName & "&v=" & AppVers)
					H.Dispose()
					Dim Browser As New Process
					If CheckupH = "true" Then
						If OpenBrowser = True Then
							If MsgBox("Eine neue Version ist verfügbar!" & vbCrLf & vbCrLf & "Jetzt herunterladen?", MsgBoxStyle.YesNo, AppDisplayName) = vbYes Then
								' Starting the address as a process lets the shell open it with
								' its default handler.
								Browser.StartInfo.FileName = WebAddress
								Browser.StartInfo.WindowStyle = ProcessWindowStyle.Normal
								Browser.Start()
								Return "2"
							Else
								Return "1"
							End If
						Else
							Return "3"
						End If
					Else
						Return "0"
					End If
				Else
					Return "0"
				End If
			Else
				Return "0"
			End If
		Catch ex As Exception
			AddIn.WriteLog("UpdateQuest:" & vbCrLf & ex.ToString)
			Return "-1"
		End Try
	End Function
	''' <summary>
	''' Posts Query as a form-encoded body and returns the response text; on failure it logs the
	''' address and query and returns "ERR/" followed by the exception message, so callers can tell
	''' failures by that prefix.
	''' </summary>
	Public Shared Function HTTPStringPost(WebAddress As String, Query As String, ProxyU As String, ProxyP As String, ProxyS As String, ProxyAn As Boolean, ProxySy As Boolean, ForceDispose As Boolean) As Object
		Try
			Dim Web As New WebClient
			Dim Ncred As NetworkCredential = New NetworkCredential
			Dim WebProxy = New WebProxy
			Web.Headers.Clear()
			Web.Headers.Add("User-Agent", "W2B")
			Web.Headers.Add("Content-Type", "application/x-www-form-urlencoded")
			If Vars.UseSystemProxy = True Then
				Web.Proxy = System.Net.WebRequest.GetSystemWebProxy()
			Else
				' ProxyAn selects empty credentials; otherwise the user name comes from
				' Vars.ProxyUsername and the password from ProxyP, which stays unset when ProxyP
				' is empty.
				If ProxyAn = True Then
					Ncred.UserName = ""
					Ncred.Password = ""
				Else
					Ncred.UserName = Vars.ProxyUsername
					If ProxyP <> Nothing Then
						Ncred.Password = ProxyP
					End If
				End If
				WebProxy.Credentials = Ncred
				' New Uri throws on a null or malformed ProxyS, which lands in the Catch and
				' returns the "ERR/" string.
				WebProxy.Address = New Uri(ProxyS)
				WebProxy.BypassProxyOnLocal = True
				Web.Proxy = WebProxy
			End If
			If ForceDispose = True Then Web.Dispose()
			Return Web.UploadString(WebAddress, Query)
		Catch ex As Exception
			AddIn.WriteLog("HTTPPost:" & WebAddress & " | " & Query & vbCrLf & ex.ToString)
			Return "ERR/" & ex.Message
		End Try
	End Function
	''' <summary>
	''' Uses the same proxy and error handling as HTTPStringPost, but sends a GET to WebAddress with
	''' Query appended and returns the body as a string.
	''' </summary>
	Public Shared Function HTTPStringGet(WebAddress As String, Query As String, ProxyU As String, ProxyP As String, ProxyS As String, ProxyAn As Boolean, ProxySy As Boolean, ForceDispose As Boolean) As Object
		Try
			Dim Web As New WebClient
			Dim Ncred As NetworkCredential = New NetworkCredential
			Dim WebProxy = New WebProxy
			Dim FullWebAddress As String = WebAddress
			' Null or empty Query leaves the address without a "?".
			If Query <> Nothing Then
				FullWebAddress += "?" + Query
			End If
			Web.Headers.Clear()
			Web.Headers.Add("User-Agent", "W2B")
			If Vars.UseSystemProxy = True Then
				Web.Proxy = System.Net.WebRequest.GetSystemWebProxy()
			Else
				If ProxyAn = True Then
					Ncred.UserName = ""
					Ncred.Password = ""
				Else
					Ncred.UserName = Vars.ProxyUsername
					If ProxyP <> Nothing Then
						Ncred.Password = ProxyP
					End If
				End If
				WebProxy.Credentials = Ncred
				WebProxy.Address = New Uri(ProxyS)
				WebProxy.BypassProxyOnLocal = True
				Web.Proxy = WebProxy
			End If
			If ForceDispose = True Then Web.Dispose()
			Return Web.DownloadString(FullWebAddress)
		Catch ex As Exception
			AddIn.WriteLog("HTTPGet:" & WebAddress & " | " & Query & vbCrLf & ex.ToString)
			Return "ERR/" & ex.Message
		End Try
	End Function
	''' <summary>
	''' Downloads raw bytes under the same proxy rules as the string methods, and returns Nothing
	''' instead of an error string when anything fails.
	''' </summary>
	Public Shared Function HTTPGetFileStream(WebAddress As String, Query As String, Auth As Boolean, AuthU As String, AuthP As String, ProxyU As String, ProxyP As String, ProxyS As String, ProxyAn As Boolean, ProxySy As Boolean, ForceDispose As Boolean) As Byte()
		Try
			Dim Web As New WebClient
			Dim Ncred As NetworkCredential = New NetworkCredential
			Dim WebProxy = New WebProxy
			Dim FullWebAddress As String = WebAddress
			If Query <> Nothing Then
				FullWebAddress += "?" + Query
			End If
			Web.Headers.Clear()
			Web.Headers.Add("User-Agent", "W2B")
			If Vars.UseSystemProxy = True Then
				Web.Proxy = System.Net.WebRequest.GetSystemWebProxy()
			Else
				If ProxyAn = True Then
					Ncred.UserName = ""
					Ncred.Password = ""
				Else
					Ncred.UserName = Vars.ProxyUsername
					If ProxyP <> Nothing Then
						Ncred.Password = ProxyP
					End If
				End If
				WebProxy.Credentials = Ncred
				WebProxy.Address = New Uri(ProxyS)
				WebProxy.BypassProxyOnLocal = True
				Web.Proxy = WebProxy
			End If
			' Auth adds credentials for the target server itself, separate from the proxy
			' credentials set above.
			If Auth = True Then
				Web.Credentials = New NetworkCredential(AuthU, AuthP)
			End If
			If ForceDispose = True Then Web.Dispose()
			Return Web.DownloadData(FullWebAddress)
		Catch ex As Exception
			AddIn.WriteLog("HTTPFile:" & WebAddress & " | " & Query & vbCrLf & ex.ToString)
			Return Nothing
		End Try
	End Function
	''' <summary>
	''' Sends AppName and RepError, each escaped with Uri.EscapeDataString, as a form post to
	''' Vars.GSON_Weblinks(10) through the system proxy. It returns "1" even when no network is
	''' available and nothing was sent; an exception gives "-1" without logging.
	''' </summary>
	Public Shared Function ReportError(AppName As String, RepError As String) As Object
		Try
			If My.Computer.Network.IsAvailable = True Then
				InternalFunctions.SetCertCheck()
				Dim wc As New WebClient
				wc.Proxy = System.Net.WebRequest.GetSystemWebProxy()
				wc.Headers.Add("Content-Type", "application/x-www-form-urlencoded")
				wc.UploadString(Vars.GSON_Weblinks(10), "n=" & Uri.EscapeDataString(AppName) & "&e=" & Uri.EscapeDataString(RepError))
			End If
			Return "1"
		Catch ex As Exception
			Return "-1"
		End Try
	End Function
	''' <summary>
	''' Swaps ?, = and &amp; for marker tokens so the text can sit inside a query value, e.g.
	''' "a?b=c&amp;d" becomes "a!!&lt;q&gt;!!b!!&lt;&gt;!!c!!&lt;a&gt;!!d". The tokens contain none
	''' of the three characters, so later replacements leave earlier ones intact. A null url throws.
	''' </summary>
	Public Shared Function URLEncode(url As String) As String
		url = url.Replace("?", "!!<q>!!")
		url = url.Replace("=", "!!<>!!")
		url = url.Replace("&", "!!<a>!!")
		Return url
	End Function
End Class
