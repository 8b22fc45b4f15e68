' Lets the user filter the main window's camera list by country, region and free text, preview a
' chosen camera and hand its URL back to the main window. Load fills both dropdowns from the
' comma-separated entries of Main.Cams, with "Alle" at index 0 meaning no filter. The search runs
' three filter passes over arrays indexed like Main.Cams, so each hit keeps its original position.
' Selecting a hit fetches that camera's details into the shared WebCamStrings, which the
' double-click handler then reads. CamSearchShown is set while the form is shown and cleared when
' it closes.
Imports System.IO
Public Class CamSearch

    Private Sub CamSearch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Laender As New List(Of String)
        Dim Gebiete As New List(Of String)
        For Each Element In Main.Cams.Items
            ' Field 0 is the country and field 1 the region with its first character dropped by
            ' Mid, so "X, Y" yields "X" and "Y"; an entry with no comma has no field 1 and throws
            ' here.
            Dim aktelement() As String = Element.ToString.Split(",")
            If (Laender.Contains(aktelement(0)) = False) Then
                Laender.Add(aktelement(0))
            End If
            If (Gebiete.Contains(Mid(aktelement(1), 2)) = False) Then
                Gebiete.Add(Mid(aktelement(1), 2))
            End If
        Next
        Laender.Sort()
        Gebiete.Sort()
        ' "Alle" is inserted after sorting so it always sits at index 0, which the search treats
        ' as no filter.
        Laender.Insert(0, "Alle")
        Gebiete.Insert(0, "Alle")
        For Each l In Laender
            Cland.Items.Add(l)
        Next
        For Each g In Gebiete
            Cgebiet.Items.Add(g)
        Next
        Cland.SelectedIndex = 0
        Cgebiet.SelectedIndex = 0
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' count is the last index, so each array has one slot per Main.Cams item; with an empty
        ' list count is -1 and no loop runs.
        Dim count As Integer = Main.Cams.Items.Count - 1
        Dim arr(count) As String
        Dim haupt(count) As String
        Dim akt(count) As String
        Dim cl As String = Cland.SelectedItem
        cl = cl.ToLower
        Dim cg As String = Cgebiet.SelectedItem
        cg = cg.ToLower
        Dim s As String = Tsearch.Text
        s = s.ToLower
        Cams.Items.Clear()

        ' Entries and all three filter terms are lowercased, which makes every match
        ' case-insensitive.
        For i = 0 To count
            arr(i) = Main.Cams.Items(i)
            arr(i) = arr(i).ToLower
        Next

        ' Contains looks at the whole entry, not only the country field, so a country term found
        ' in a region or name also matches.
        If (cl <> Nothing And Cland.SelectedIndex <> 0) Then
            For i = 0 To count
                If (arr(i).Contains(cl)) Then
                    haupt(i) = arr(i)
                End If
            Next
        Else
            For i = 0 To count
                haupt(i) = arr(i)
            Next
        End If

        ' Slots left Nothing by the country pass are skipped, so akt holds only entries passing
        ' both filters.
        If (cg <> Nothing And Cgebiet.SelectedIndex <> 0) Then
            For i = 0 To count
                If (haupt(i) <> Nothing) Then
                    If (haupt(i).Contains(cg)) Then
                        akt(i) = haupt(i)
                    End If
                End If
            Next
        Else
            For i = 0 To count
                If (haupt(i) <> Nothing) Then
                    akt(i) = haupt(i)
                End If
            Next
        End If

        ' VB compares strings to Nothing as to "", so empty search text counts as no filter; hits
        ' are added from Main.Cams in their original casing.
        If (s <> Nothing) Then
            For i = 0 To count
                If (akt(i) <> Nothing) Then
                    If (akt(i).Contains(s)) Then
                        Cams.Items.Add(Main.Cams.Items(i))
                    End If
                End If
            Next
        Else
            For i = 0 To count
                If (akt(i) <> Nothing) Then
                    Cams.Items.Add(Main.Cams.Items(i))
                End If
            Next
        End If
    End Sub

    Private Sub Cams_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Cams.SelectedIndexChanged
        Try
            If (Cams.SelectedIndex <> -1) Then
                ' IndexOf returns the first equal item, so duplicate entries map to the first
                ' one's WebCamId; the reply is split on ";" and fields 2 and 7 build the thumbnail
                ' URL.
                Dim CamNum As Integer = WebCamId(Main.Cams.Items.IndexOf(Cams.SelectedItem))
                WebCamStrings = CStr(NetWeb.HTTPStringGet(GSON_Weblinks(2), "v=" & AppVersInfo & "&id=" & CamNum, ProxyUsername, ProxyPassword, ProxyAdresse, ProxyAnonym, UseSystemProxy, True)).Split(";")
                Dim stream As Stream = New MemoryStream(NetWeb.HTTPGetFileStream(Main.GetThumbUrl(WebCamStrings(2), WebCamStrings(7)), Nothing, AuthCheck, AuthUsername, AuthPassword, ProxyUsername, ProxyPassword, ProxyAdresse, ProxyAnonym, False, True))
                ' Copying into a new Bitmap frees the image from the stream, which is disposed a
                ' few lines below.
                Preview.Image = New Bitmap(Image.FromStream(stream))
                Main.Preview.Image = Preview.Image
                Main.Cams.SelectedItem = Cams.SelectedItem
                stream.Dispose()
                If CamInfoShown Then
                    CamInfoForm.LoadCamInfo()
                End If
            End If
        Catch ex As Exception
            ' Any failure in the lookup, download or image decoding ends here with code 11; beta
            ' builds also show the full exception.
            MsgBox(ex.Message + vbNewLine + vbNewLine + "Fehlercode 11", MsgBoxStyle.Critical, PrgName)
            If (IsBeta) Then
                MsgBox(ex.ToString, MsgBoxStyle.Information, "W2B - Fehlercode 11 - DEGUB")
            End If
        End Try
    End Sub

    Private Sub Cams_DoubleClick(sender As Object, e As EventArgs) Handles Cams.DoubleClick
        If (Cams.SelectedIndex <> -1) Then
            ' Reads WebCamStrings as last set by Cams_SelectedIndexChanged; field 2 is the camera
            ' URL.
            Main.Turl.Text = WebCamStrings(2)
            ChosenCamBefore = WebCamStrings(2)
            Main.Tabs.SelectedIndex = 0
            Me.Close()
        End If
    End Sub

    Private Sub Preview_Click(sender As Object, e As EventArgs) Handles Preview.Click
        If (Cams.SelectedIndex <> -1) Then
            CamInfoForm.Show()
        End If
    End Sub

    Private Sub Tsearch_KeyDown(sender As Object, e As KeyEventArgs) Handles Tsearch.KeyDown
        If (e.KeyCode = Keys.Enter) Then
            ' Enter runs the same search as the button.
            Button1_Click(sender, e)
        End If
    End Sub

    Private Sub CamSearch_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        CamSearchShown = True
    End Sub

    Private Sub CamSearch_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        CamSearchShown = False
    End Sub
End Class
