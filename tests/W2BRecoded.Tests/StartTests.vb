''' <summary>
''' Starts Main through Ui.NewMain, checks its five tabs and that no box was shown, then clicks
''' start with no address and expects the box asking for one.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub MainStartsAndShowsItsTabs()
        Ui.Run(Sub()
                   Dim m = Ui.NewMain()
                   Assert.Equal(5, m.Tabs.TabPages.Count)
                   Assert.Empty(Ui.Shown)
                   m.Bstart.PerformClick()
                   Assert.True(Ui.WaitFor(Function() Ui.Shown.Count > 0))
                   Assert.Contains("Bitte zuerst eine Webcam-Adresse eingeben!", Ui.Shown(0))
               End Sub)
    End Sub
End Class
