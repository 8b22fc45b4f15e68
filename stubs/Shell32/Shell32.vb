' Stand-in for the Windows Shell COM library (Shell32 interop), which does not exist off Windows.
' It holds only what WindowsMods.CreateShortcut calls. ShellLinkObject.Save writes the link's
' fields as "key=value" text lines into the link file instead of the binary .lnk format.

Public Class Shell
    Public Function [NameSpace](ByVal vDir As Object) As Folder
        If Not System.IO.Directory.Exists(CStr(vDir)) Then Return Nothing
        Return New Folder(CStr(vDir))
    End Function
End Class

Public Class Folder
    Private ReadOnly FolderPath As String

    Public Sub New(ByVal FolderPath As String)
        Me.FolderPath = FolderPath
    End Sub

    Public Function Items() As FolderItems
        Return New FolderItems(FolderPath)
    End Function
End Class

Public Class FolderItems
    Private ReadOnly FolderPath As String

    Public Sub New(ByVal FolderPath As String)
        Me.FolderPath = FolderPath
    End Sub

    Public Function Item(ByVal index As Object) As FolderItem
        Dim ItemPath As String = System.IO.Path.Combine(FolderPath, CStr(index))
        If Not System.IO.File.Exists(ItemPath) Then Return Nothing
        Return New FolderItem(ItemPath)
    End Function
End Class

Public Class FolderItem
    Private ReadOnly ItemPath As String

    Public Sub New(ByVal ItemPath As String)
        Me.ItemPath = ItemPath
    End Sub

    Public ReadOnly Property GetLink As ShellLinkObject
        Get
            Return New ShellLinkObject(ItemPath)
        End Get
    End Property
End Class

Public Class ShellLinkObject
    Private ReadOnly LinkFile As String
    Public Property Arguments As String = ""
    Public Property Description As String = ""
    Public Property WorkingDirectory As String = ""
    Public Property Path As String = ""

    Public Sub New(ByVal LinkFile As String)
        Me.LinkFile = LinkFile
    End Sub

    Public Sub Save()
        System.IO.File.WriteAllLines(LinkFile, {"Path=" & Path, "Arguments=" & Arguments, "Description=" & Description, "WorkingDirectory=" & WorkingDirectory})
    End Sub
End Class
