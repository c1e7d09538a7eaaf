' Start, stored settings, language, panorama width, blur settings.
Public Class StartTests
    Implements IDisposable

    ''' <summary>
    ''' Quit after each test, so the next Start begins with no program running.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Quit()
    End Sub

    ''' <summary>
    ''' Each row starts with cleared settings under a locale and expects the language and texts that
    ''' locale leads to; Label1 shows "Make" in both.
    ''' </summary>
    <Theory>
    <InlineData("en_US.UTF-8", "english", "Settings", "read EXIF source", "Panorama Height 3000 px.  (OK.)")>
    <InlineData("de_DE.UTF-8", "deutsch", "Einstellungen", "EXIF Quelle lesen", "Panoramahöhe 3000 px.  (OK.)")>
    Public Sub FirstStartFollowsTheCountry(ByVal locale As String, ByVal language As String, ByVal tab7 As String, ByVal button1 As String, ByVal label23 As String)
        Start(locale)
        Ui(Sub()
               Assert.Equal(language, Main.ListLanguage.SelectedItem)
               Assert.Equal(tab7, Main.TabControl.TabPages(7).Text)
               Assert.Equal(button1, Main.Button1.Text)
               Assert.Equal(label23, Main.Label23.Text)
               Assert.Equal("Make", Main.Label1.Text)
               Assert.Equal("Status: " & If(language = "english", "ready", "bereit"), Main.StatusStatus.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub ClosingSavesTheSettingsAndTheNextStartShowsThem()
        ' Start clears the stored settings, so anything read after the restart comes from this
        ' run.
        Start()
        Ui(Sub()
               Main.Left = 40
               Main.Top = 30
               Main.ListLanguage.SelectedIndex = 1
               Main.Label31.Text = "/usr/bin/exiftool"
               Main.TextBoxBreite.Text = "8000"
               Main.CheckDelWork.Checked = True
               Main.CheckDelOrig.Checked = True
               Main.CheckRight.Checked = False
               Main.TextBoxArtist.Text = "Ann"
               Main.TextBoxDescr.Text = "Lake"
               Main.TextBox86.Text = "50"
               Main.TextBox87.Text = "60"
               Main.TextBox88.Text = "30"
               Main.TextBox89.Text = "5"
               ' korrform is set directly to check that it comes back unchanged after a restart.
               Init.korrform = {0, 11, 12, 990, 520}
           End Sub)
        ' Quit closes the main window as a user does, and Start(clean:=False) keeps what was
        ' stored.
        Quit()
        Start(clean:=False)
        Ui(Sub()
               Assert.Equal({40, 30}, {Main.Left, Main.Top})
               ' Language index 1, stored before the restart, shows the tab's German text.
               Assert.Equal("Einstellungen", Main.TabControl.TabPages(7).Text)
               Assert.Equal("/usr/bin/exiftool", Main.Label31.Text)
               Assert.Equal("8000", Main.TextBoxBreite.Text)
               Assert.Equal({True, True, False}, {Main.CheckDelWork.Checked, Main.CheckDelOrig.Checked, Main.CheckRight.Checked})
               Assert.Equal({"Ann", "Lake"}, {Main.TextBoxArtist.Text, Main.TextBoxDescr.Text})
               Assert.Equal({"50", "60", "30", "5"}, {Main.TextBox86.Text, Main.TextBox87.Text, Main.TextBox88.Text, Main.TextBox89.Text})
               Assert.Equal({0, 11, 12, 990, 520}, Init.korrform)
           End Sub)
    End Sub

    <Fact>
    Public Sub ChoosingALanguageSwitchesAllTexts()
        Start()
        Ui(Sub()
               ' The texts change as soon as the index changes, and change back for index 0.
               Main.ListLanguage.SelectedIndex = 1
               Assert.Equal({"Schieben", "Himmel oben", "Breite"}, {Main.TabControl.TabPages(1).Text, Main.Button23.Text, Main.Label86.Text})
               Main.ListLanguage.SelectedIndex = 0
               Assert.Equal({"Move", "Upper Sky", "Width"}, {Main.TabControl.TabPages(1).Text, Main.Button23.Text, Main.Label86.Text})
           End Sub)
    End Sub

    <Fact>
    Public Sub PanoramaWidthSetsHeightAndMarksItsRange()
        Start()
        Ui(Sub()
               ' The height is half the width; 8000 gives 4000 with OK in black, while 5000 and
               ' 12002 are shown in red.
               Main.TextBoxBreite.Text = "8000"
               Assert.Equal("Panorama Height 4000 px.  (OK.)", Main.Label23.Text)
               Assert.Equal(Color.Black, Main.Label23.ForeColor)
               Main.TextBoxBreite.Text = "5000"
               Assert.Equal("Panorama Height 2500 px.", Main.Label23.Text)
               Assert.Equal(Color.Red, Main.Label23.ForeColor)
               Main.TextBoxBreite.Text = "12002"
               Assert.Equal(Color.Red, Main.Label23.ForeColor)
           End Sub)
    End Sub

    <Fact>
    Public Sub BlurSettingsAreKeptInRangeAndStandardRestoresThem()
        Start()
        Ui(Sub()
               Choose(7)
               ' Leaving a field after typing into it.
               Dim type = Sub(t As TextBox, v As String)
                              t.Text = v
                              Raise(t, "OnLostFocus", EventArgs.Empty)
                          End Sub
               ' Typing 45 comes back as 44.
               type(Main.TextBox86, "45")
               Assert.Equal("44", Main.TextBox86.Text)
               type(Main.TextBox86, "3")
               type(Main.TextBox87, "201")
               type(Main.TextBox88, "0")
               type(Main.TextBox89, "12")
               ' Out-of-range values are replaced on leaving the field: 3 becomes 4, 201 becomes
               ' 200, 0 becomes 1, and 12 becomes 9.
               Assert.Equal({"4", "200", "1", "9"}, {Main.TextBox86.Text, Main.TextBox87.Text, Main.TextBox88.Text, Main.TextBox89.Text})
               ' The standard button sets all four fields to 40, 80, 40 and 3.
               Main.ButtonBlurS.PerformClick()
               Assert.Equal({"40", "80", "40", "3"}, {Main.TextBox86.Text, Main.TextBox87.Text, Main.TextBox88.Text, Main.TextBox89.Text})
           End Sub)
    End Sub
End Class
