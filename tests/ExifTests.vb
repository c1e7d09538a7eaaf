' ExifTool location, read EXIF, select panorama, manipulate EXIF, save panorama.
Public Class ExifTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit disposes each test's instance after the test, so Quit runs after every test method.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Quit()
    End Sub

    ''' <summary>
    ''' 2000 × 1000, at 2:1. Rows 0-499 are sky blue and the rest is brown, so the top and bottom
    ''' halves are easy to tell apart in the preview.
    ''' </summary>
    Private Shared Function Panorama(ByVal name As String) As String
        Return Picture(name, 2000, 1000, Sub(g)
                                             g.Clear(Color.FromArgb(60, 40, 20))
                                             g.FillRectangle(New SolidBrush(Color.FromArgb(120, 170, 240)), 0, 0, 2000, 500)
                                         End Sub)
    End Function

    <Fact>
    Public Sub ExifToolLocationIsPickedInADialog()
        Start()
        ' Tab 7 is the one Button1 switches to when no ExifTool location is set.
        Ui(Sub() Main.TabControl.SelectedIndex = 7)
        Answer(Sub() Click(Main.Label31), "/usr/bin/exiftool")
        Assert.Equal("/usr/bin/exiftool", Ui(Function() Main.Label31.Text))
    End Sub

    <Fact>
    Public Sub ReadExifFillsTheFieldsFromExifTool()
        Dim cam = Picture("cam.jpg", 64, 48, Sub(g) g.Clear(Color.Gray))
        ' The tags are written with ExifTool itself before the program starts. A latitude of 48.5°
        ' is 48° 30′ and a longitude of 11.25° is 11° 15′, which the expected field texts show.
        ExifTool("-q", "-overwrite_original", "-Make=Canon", "-Model=EOS 5D", "-GPSLatitude=48.5", "-GPSLatitudeRef=N", "-GPSLongitude=11.25", "-GPSLongitudeRef=W", "-GPSAltitude=520", "-GPSAltitudeRef=0", "-CreateDate=2024:05:01 12:34:56", "-ImageDescription=Alps", cam)
        Start()
        Ui(Sub() Main.Label31.Text = "/usr/bin/exiftool")
        Answer(Sub() Main.Button1.PerformClick(), cam)
        Ui(Sub()
               Assert.Equal({"Canon", "EOS 5D", "North", "48 deg 30' 0.00"" N", "West", "11 deg 15' 0.00"" W", "Above Sea Level", "520 m Above Sea Level", "2024:05:01", "12:34:56", "Alps"},
                            {Main.TextBox1.Text, Main.TextBox2.Text, Main.TextBox6.Text, Main.TextBox7.Text, Main.TextBox8.Text, Main.TextBox9.Text, Main.TextBox11.Text, Main.TextBox12.Text, Main.TextBox13.Text, Main.TextBox14.Text, Main.TextBox15b.Text})
               Assert.Equal({"ü", "ï"}, {Main.Todo1.Text, Main.Todo2.Text})
           End Sub)
        ' A second picture without GPS, date and description shows none of the first one's.
        Dim plain = Picture("plain.jpg", 64, 48, Sub(g) g.Clear(Color.Gray))
        ExifTool("-q", "-overwrite_original", "-Make=Nikon", "-Model=D750", plain)
        Answer(Sub() Main.Button1.PerformClick(), plain)
        ' Every field the second file lacks must be empty, so no field keeps a value from the
        ' earlier read.
        Ui(Sub() Assert.Equal({"Nikon", "D750", "", "", "", "", "", "", "", "", ""},
                              {Main.TextBox1.Text, Main.TextBox2.Text, Main.TextBox6.Text, Main.TextBox7.Text, Main.TextBox8.Text, Main.TextBox9.Text, Main.TextBox11.Text, Main.TextBox12.Text, Main.TextBox13.Text, Main.TextBox14.Text, Main.TextBox15b.Text}))
    End Sub

    <Fact>
    Public Sub ReadExifWithoutExifToolLocationOpensSettings()
        Start()
        Ui(Sub()
               ' Label31 is never set in this test, so there is no ExifTool location.
               Main.Button1.PerformClick()
               Assert.Equal(7, Main.TabControl.SelectedIndex)
           End Sub)
    End Sub

    <Fact>
    Public Sub SelectPanoramaShowsPreviewAndSizes()
        Dim pano = Panorama("pano.jpg")
        Start()
        Answer(Sub() Main.Button2.PerformClick(), pano)
        Ui(Sub()
               ' The preview is 800 × 400, a scale of 2.5, so preview rows 100 and 300 come from
               ' source rows 250 and 750, one in each half.
               Assert.Equal({"2000", "1000", "aspect ratio 2 : 1", "2000x1000 --> 6000x3000"}, {Main.TextBox3.Text, Main.TextBox4.Text, Main.LabelSV.Text, Main.ResizeResult.Text})
               Assert.Equal(New Size(800, 400), Init.WorkMap(0).Size)
               Assert.InRange(Init.WorkMap(0).GetPixel(400, 100).B, 220, 255)
               Assert.InRange(Init.WorkMap(0).GetPixel(400, 300).B, 0, 40)
               Choose(1)
               Assert.Equal(1, Main.TabControl.SelectedIndex)
           End Sub)
    End Sub

    <Fact>
    Public Sub ManipulateExifFillsTheRicohDefaults()
        Start()
        Ui(Sub()
               Main.TextBoxBreite.Text = "8000"
               Main.TextBoxArtist.Text = "Ann"
               Main.TextBoxDescr.Text = "Lake"
               Main.Button3.PerformClick()
               ' The height of 4000 is half the width of 8000.
               Assert.Equal({"RICOH", "RICOH THETA S", "8000", "4000", "Ann", "Lake"}, {Main.TextBox1.Text, Main.TextBox2.Text, Main.TextBox3.Text, Main.TextBox4.Text, Main.TextBox15a.Text, Main.TextBox15b.Text})
           End Sub)
    End Sub

    ''' <summary>Loads the panorama, fills the EXIF fields and the Settings tab, and presses save Panorama.</summary>
    Private Shared Sub Save(ByVal pano As String, ByVal rights As Boolean, ByVal delete As Boolean, Optional ByVal tool As String = "/usr/bin/exiftool")
        Start()
        Load(pano)
        Ui(Sub()
               Main.Label31.Text = tool
               ' A width of 1200 keeps 2:1, so the ExifTool check later expects an ImageHeight of
               ' 600.
               Main.TextBoxBreite.Text = "1200"
               Main.CheckRight.Checked = rights
               Main.CheckDelWork.Checked = delete
               Main.CheckDelOrig.Checked = delete
               Main.TextBox1.Text = "Canon"
               Main.TextBox2.Text = "EOS 5D"
               Main.TextBox6.Text = "N"
               ' The coordinates are entered as decimals and read back with -n, so they compare as
               ' 48.5 and 11.25.
               Main.TextBox7.Text = "48.5"
               Main.TextBox8.Text = "E"
               Main.TextBox9.Text = "11.25"
               Main.TextBox12.Text = "520"
               Main.TextBox13.Text = "2024:05:01"
               Main.TextBox14.Text = "12:34:56"
               Main.TextBox15a.Text = "Ann"
               Main.TextBox15b.Text = "Alps"
               Main.Button4.PerformClick()
           End Sub)
    End Sub

    <Fact>
    Public Sub SavePanoramaWritesTheExifIntoThePppFile()
        ' The space in the name makes sure the save works with a path that is not one word.
        Dim pano = Panorama("my pano.jpg")
        Save(pano, True, False)
        Dim ppp = pano.Replace(".jpg", "_ppp.jpg")
        Assert.True(Made(ppp))
        ' -s2 prints lines as "Tag: value" and -n gives plain numbers, which is the form the
        ' expected strings use.
        Dim tags = ExifTool("-s2", "-n", "-Make", "-Model", "-GPSLatitude", "-GPSLongitude", "-GPSAltitude", "-DateTimeOriginal", "-Artist", "-ImageDescription", "-Rights", "-ImageWidth", "-ImageHeight", ppp)
        For Each t In {"Make: Canon", "Model: EOS 5D", "GPSLatitude: 48.5", "GPSLongitude: 11.25", "GPSAltitude: 520", "DateTimeOriginal: 2024:05:01 12:34:56", "Artist: Ann", "ImageDescription: Alps", "Rights: " & Init.crecom, "ImageWidth: 1200", "ImageHeight: 600"}
            Assert.Contains(t, tags)
        Next
        ' With deleting off, the original and both work files are kept.
        Assert.True(IO.File.Exists(pano))
        Assert.True(IO.File.Exists(IO.Path.Combine(Init.tempdir, "panotool.bat")))
        Assert.True(IO.File.Exists(Init.tempdir & "ppptemp.jpg"))
    End Sub

    <Fact>
    Public Sub SavePanoramaDeletesWhatTheOptionsName()
        Dim pano = Panorama("pano.jpg")
        Dim other = IO.Path.Combine(IO.Path.GetDirectoryName(pano), "other.jpg")
        IO.File.Copy(pano, other)
        ' An ExifTool that takes two seconds still finds its work files.
        Dim slow = IO.Path.Combine(IO.Path.GetDirectoryName(pano), "slowtool")
        IO.File.WriteAllText(slow, "#!/bin/sh" & vbLf & "sleep 2" & vbLf & "exec exiftool ""$@""" & vbLf)
        ' The script must be executable to be run as the ExifTool location.
        Process.Start("chmod", "+x " & slow).WaitForExit()
        Save(pano, False, True, slow)
        Dim ppp = pano.Replace(".jpg", "_ppp.jpg")
        Assert.True(Made(ppp))
        Assert.DoesNotContain("Rights", ExifTool("-s2", "-Rights", ppp))
        Assert.False(IO.File.Exists(pano))
        ' Only the original named in the save is deleted. Another file in the same folder stays.
        Assert.True(IO.File.Exists(other))
        Assert.False(IO.File.Exists(IO.Path.Combine(Init.tempdir, "panotool.bat")))
        Assert.False(IO.File.Exists(Init.tempdir & "ppptemp.jpg"))
    End Sub
End Class
