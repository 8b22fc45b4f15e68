' Stand-in for W2B's own web server (collection, app info, update, ping, thumbnails, suggestions,
' error reports, webcam images) so the program runs here. This part draws the webcam images,
' thumbnails and operator logos with System.Drawing.

Module Bilder

    Private Count As Integer = 0

    ' A landscape in colours taken from the title, with the title, the current time and a running
    ' number, so every fetch gives a different picture. Returns JPEG bytes.
    Function CamImage(Title As String, W As Integer, H As Integer) As Byte()
        Dim Nr As Integer = Interlocked.Increment(Count)
        Dim Seed As Integer = 0
        For Each C As Char In Title
            Seed = (Seed * 31 + AscW(C)) And &HFFFFFF
        Next
        Dim Sky As Color = Color.FromArgb(60 + Seed Mod 100, 110 + (Seed >> 8) Mod 100, 200)
        Using Bmp As New Bitmap(W, H), G As Graphics = Graphics.FromImage(Bmp)
            Using SkyBrush As New LinearGradientBrush(New Rectangle(0, 0, W, H), Sky, Color.White, LinearGradientMode.Vertical)
                G.FillRectangle(SkyBrush, 0, 0, W, H)
            End Using
            ' The sun wanders with the seconds.
            G.FillEllipse(Brushes.Gold, CSng(W * Now.Second / 60), H / 8.0F, W / 8.0F, W / 8.0F)
            Using Ground As New SolidBrush(Color.FromArgb(40 + (Seed >> 16) Mod 80, 120, 50))
                G.FillRectangle(Ground, 0, H * 2 \ 3, W, H - H * 2 \ 3)
            End Using
            Using Big As New Font(FontFamily.GenericSansSerif, W / 28.0F, FontStyle.Bold), Small As New Font(FontFamily.GenericSansSerif, W / 40.0F)
                G.DrawString(Title, Big, Brushes.Black, New RectangleF(W / 40.0F, H / 40.0F, W * 0.95F, H / 2.0F))
                G.FillRectangle(Brushes.Black, 0, H - H \ 8, W, H \ 8)
                G.DrawString(Now.ToString("dd.MM.yyyy HH:mm:ss") & "   Bild " & Nr, Small, Brushes.White, W / 40.0F, H - H / 9.0F)
            End Using
            Return Encode(Bmp, ImageFormat.Jpeg)
        End Using
    End Function

    ' A small framed logo with the operator's name. Returns PNG bytes.
    Function Logo(Name As String) As Byte()
        Using Bmp As New Bitmap(120, 40), G As Graphics = Graphics.FromImage(Bmp)
            G.Clear(Color.White)
            G.DrawRectangle(Pens.DarkBlue, 0, 0, 119, 39)
            Using F As New Font(FontFamily.GenericSansSerif, 10, FontStyle.Bold)
                G.DrawString(Name, F, Brushes.DarkBlue, 6, 11)
            End Using
            Return Encode(Bmp, ImageFormat.Png)
        End Using
    End Function

    Private Function Encode(Bmp As Bitmap, Format As ImageFormat) As Byte()
        Using MS As New MemoryStream
            Bmp.Save(MS, Format)
            Return MS.ToArray()
        End Using
    End Function

End Module
