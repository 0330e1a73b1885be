''' <summary>
''' Starts the program twice and checks that it runs as the trial copy: the unregistered message box
''' appears, the title ends in the trial mark, the crossfade menu shows its sounds and the splash
''' text stays short; the second start runs from another working folder.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartsAsTrialWithTheSoundsInTheCrossfadeMenu()
        Using app As New Jukebox()
            Assert.Contains(app.Messages, Function(m) m.StartsWith("This computer is not registered"))
            Assert.EndsWith(" - Trial version", app.Form.Text)
            Dim sounds As String() = app.Form.MenuItem2.MenuItems.Cast(Of MenuItem)().Where(Function(m) m.Visible).Select(Function(m) m.Text).ToArray()
            Assert.Contains("Whoosh", sounds)
            Assert.Contains("Laser", sounds)
            Assert.Contains("Bell", sounds)
            Assert.True(Len(app.SplashStatus) <= 20, app.SplashStatus)
            Assert.DoesNotContain("Please check warnings", app.Messages)
        End Using
        Using app As New Jukebox(from:=Audio.NewFolder())   ' a shortcut that starts it elsewhere
            Assert.EndsWith(" - Trial version", app.Form.Text)
        End Using
    End Sub

End Class
