' Wraps two Windows desktop actions: setting the wallpaper through the User32 SystemParametersInfo
' call, and creating a shortcut through Shell32 automation objects.
Imports System.IO
Imports System.Runtime.InteropServices
Imports Shell32

Public Class WindowsMods
	Public Declare Sub SystemParametersInfo Lib "User32.dll" Alias "SystemParametersInfoA" (ByVal action As Int32, ByVal iparam As Int32, ByVal vparam As String, ByVal opt As Int32)
	Public Shared SPI_SETDESKTOPWALLPAPER As Int32 = 20
	Public Shared SPIF_UPDATEINIFILE As Int32 = &H1
	Public Shared SPIF_SENDWININICHANGE As Int32 = &H2
	Public Shared Function BGchange(ByVal Picture As String) As Object
		Try
			' The two flags combine to 3, which saves the wallpaper to the user profile and
			' broadcasts the change; the API result is not read, so 1 only means no exception
			' occurred.
			SystemParametersInfo(SPI_SETDESKTOPWALLPAPER, 0, Picture, SPIF_UPDATEINIFILE Or SPIF_SENDWININICHANGE)
			Return 1
		Catch ex As Exception
			Return 0
		End Try
	End Function
	Public Shared Function CreateShortcut(sLinkFile As String, sTargetFile As String, Optional sArguments As String = "", Optional sDescription As String = "", Optional sWorkingDir As String = "") As Boolean
		Dim Placed As Boolean = False
		Try
			Dim wsh As New Shell32.Shell
			' Splits the path at the last backslash, e.g. "C:\Temp\a.lnk" gives "C:\Temp" and
			' "a.lnk"; a path without one throws, and the method returns False.
			Dim sFolder As String = sLinkFile.Substring(0, sLinkFile.LastIndexOf("\"))
			Dim sName As String = sLinkFile.Substring(sLinkFile.LastIndexOf("\") + 1)
			Dim FileNum As Short
			' An empty file must exist first so the shell folder can return it as an item whose
			' link can be edited; Placed lets the Catch delete that file.
			FileNum = FreeFile()
			FileOpen(FileNum, sLinkFile, OpenMode.Output)
			FileClose(FileNum)
			Placed = True
			Dim Link As Shell32.ShellLinkObject
			Link = wsh.NameSpace(sFolder).Items.Item(sName).GetLink
			' set the shortcut arguments, if any
			If sArguments.Length > 0 Then
				Link.Arguments = sArguments
			End If
			If sDescription.Length > 0 Then
				Link.Description = sDescription
			End If
			If sWorkingDir.Length > 0 Then
				Link.WorkingDirectory = sWorkingDir
			End If
			Link.Path = sTargetFile
			Link.Save()
			Link = Nothing
			wsh = Nothing
			Return True
		Catch ex As Exception
			If Placed AndAlso IO.File.Exists(sLinkFile) Then Kill(sLinkFile)
			Return False
		End Try
	End Function
End Class
