' The edit tabs, the unsaved-change guard, the ToDo list and the replay of every recorded step in
' the saved panorama.
Public Class EditTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a fresh instance of the class for each test and disposes it afterwards, so Quit
    ''' runs once after every test, whether it passed or failed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Quit()
    End Sub

    ''' <summary>
    ''' Shared with the drawing in Scene so the asserts compare against the exact colours painted;
    ''' Grey is neutral, so a change to a single channel shows plainly (128 to 160 on red, for
    ''' example).
    ''' </summary>
    Private Shared ReadOnly Sky As Color = Color.FromArgb(100, 150, 230)
    Private Shared ReadOnly Ground As Color = Color.FromArgb(110, 80, 50)
    Private Shared ReadOnly Grey As Color = Color.FromArgb(128, 128, 128)

    ''' <summary>
    ''' 800 x 400, the preview's own size: black rows 0-9, cloud rows 10-79, sky to row 199, ground,
    ''' grey rows 340-389, black rows 390-399; a red column at x 400-419, a green one at 760-779 and
    ''' 1 px black and white stripes in x 500-699, y 210-329.
    ''' </summary>
    Private Shared Function Scene() As String
        ' Fills run in order and later ones paint over earlier ones, so the red and green columns
        ' cross every band, the black rows included. The stripe loop steps x by 2 from 500 to 698,
        ' painting white at even x and black at odd x, which gives 100 pairs that end at x 699.
        Return Picture("scene.png", 800, 400, Sub(g)
                                                  g.Clear(Color.Black)
                                                  g.FillRectangle(New SolidBrush(Color.FromArgb(235, 235, 235)), 0, 10, 800, 70)
                                                  g.FillRectangle(New SolidBrush(Sky), 0, 80, 800, 120)
                                                  g.FillRectangle(New SolidBrush(Ground), 0, 200, 800, 140)
                                                  g.FillRectangle(New SolidBrush(Grey), 0, 340, 800, 50)
                                                  g.FillRectangle(New SolidBrush(Color.FromArgb(220, 30, 30)), 400, 0, 20, 400)
                                                  g.FillRectangle(New SolidBrush(Color.FromArgb(30, 200, 30)), 760, 0, 20, 400)
                                                  For x = 500 To 698 Step 2
                                                      g.FillRectangle(Brushes.White, x, 210, 1, 120)
                                                      g.FillRectangle(Brushes.Black, x + 1, 210, 1, 120)
                                                  Next
                                              End Sub)
    End Function

    ''' <summary>
    ''' Adding 0 widens each Byte channel to Integer before subtracting, so a negative difference
    ''' such as 100 - 110 gives -10 instead of overflowing Byte. Every channel must lie within the
    ''' tolerance, 3 by default, and the failure message shows both colours.
    ''' </summary>
    Private Shared Sub Near(ByVal want As Color, ByVal got As Color, Optional ByVal tolerance As Integer = 3)
        Assert.True(Math.Abs(0 + want.R - got.R) <= tolerance And Math.Abs(0 + want.G - got.G) <= tolerance And Math.Abs(0 + want.B - got.B) <= tolerance, want.ToString() & " <> " & got.ToString())
    End Sub

    ''' <summary>Saves the panorama 60 px wide (30 rows) from the EXIF tab.</summary>
    Private Shared Sub SaveNarrow()
        ' Gives the save an ExifTool location, as the other save tests do. A width of 60 keeps the
        ' 2:1 shape at 30 rows, so the slider extremes used before it reach the top and bottom
        ' rows.
        Main.Label31.Text = "/usr/bin/exiftool"
        Main.TextBoxBreite.Text = "60"
        Choose(0)
        Main.Button4.PerformClick()
    End Sub

    <Fact>
    Public Sub MoveDragShowsDegreesBackResetsAndOkRecordsTheMove()
        Start()
        Load(Scene())
        Ui(Sub()
               Choose(1)
               ' The preview is 800 px for a full 360° turn, so 100 px gives 360 × 100 / 800 =
               ' 45°.
               Drag(Main.Foto1, 300, 200, 400, 200)
               Assert.Equal("+45°", Main.LabelS2.Text)
               ' Button10 returns the label to 0°, and the second drag below starts again from
               ' that point.
               Main.Button10.PerformClick()
               Assert.Equal("0°", Main.LabelS2.Text)
               Drag(Main.Foto1, 300, 200, 400, 200)
               Main.Button19.PerformClick()
               ' The OK on Button19 stores the step in history(1) as type "M" with sx 45, the same
               ' degrees the label showed.
               Assert.Equal({"M", "45"}, {Init.history(1).td, CStr(Init.history(1).sx)})
               ' Moved 100 px to the right; the green column wraps round to the left edge.
               Near(Color.FromArgb(220, 30, 30), Init.WorkMap(1).GetPixel(510, 250))
               ' x 410 now holds what was at x 310, which lies between the columns, so it is plain
               ' ground.
               Near(Ground, Init.WorkMap(1).GetPixel(410, 250))
               ' The green column at 760-779, moved by 100, reaches 860-879; less 800, that is
               ' 60-79, so x 70 falls inside it.
               Near(Color.FromArgb(30, 200, 30), Init.WorkMap(1).GetPixel(70, 250))
           End Sub)
    End Sub

    <Fact>
    Public Sub DetectHorizonShiftsTheEdgeOntoTheMiddle()
        Start()
        Load(Picture("horizon.png", 800, 400, Sub(g)
                                                  g.Clear(Color.FromArgb(40, 30, 20))
                                                  g.FillRectangle(New SolidBrush(Color.FromArgb(120, 170, 240)), 0, 0, 800, 120)
                                                  ' A black column whose only blue lies in the bottom rows.
                                                  g.FillRectangle(Brushes.Black, 0, 0, 10, 400)
                                                  ' The sky band ends at row 120. With the result
                                                  ' below, the other columns set the horizon.
                                                  g.FillRectangle(New SolidBrush(Color.FromArgb(120, 170, 240)), 0, 397, 10, 3)
                                              End Sub))
        Ui(Sub()
               Choose(1)
               Main.Button15.PerformClick()
               Assert.True(Main.Enabled)
               ' The edge moves from row 120 to row 200, the middle of 400 rows. If 400 rows span
               ' 180°, then 80 rows is 180 × 80 / 400 = 36°.
               Assert.Equal("+36°", Main.LabelS3.Text)
               ' Rows 197 and 203 lie just above and just below row 200, where the edge should now
               ' be.
               Near(Color.FromArgb(120, 170, 240), Init.WorkMap(9).GetPixel(100, 197))
               Near(Color.FromArgb(40, 30, 20), Init.WorkMap(9).GetPixel(100, 203))
           End Sub)
    End Sub

    <Fact>
    Public Sub SunIsDrawnAtTheHourOfTheTimeField()
        Start()
        Load(Scene())
        Ui(Sub()
               Choose(1)
               Main.TextBox14.Text = "15:00:00"
               Main.CheckSun.Checked = True
               ' 15:00 is a quarter turn before noon, drawn at x 100.
               Assert.Equal(Color.Yellow.ToArgb(), Init.WorkMap(9).GetPixel(100, 300).ToArgb())
               Assert.Equal(Color.Yellow.ToArgb(), Init.WorkMap(9).GetPixel(100, 10).ToArgb())
               Main.CheckSun.Checked = False
               Main.TextBox14.Text = ""
               Main.CheckSun.Checked = True
               ' With the time field empty, the check box does not stay ticked.
               Assert.False(Main.CheckSun.Checked)
               ' Row 370 is back to grey, so no yellow from the earlier tick is left in the
               ' preview.
               Near(Grey, Init.WorkMap(9).GetPixel(100, 370))
           End Sub)
    End Sub

    <Fact>
    Public Sub SkyEnhanceColorizeBordersColoursAndOk()
        ' Kept in a variable because the name of the saved file is built from it at the end of the
        ' test.
        Dim scenePath = Scene()
        Start()
        Load(scenePath)
        Ui(Sub()
               Choose(2)
               Main.Button25.PerformClick()
               ' Button25 sets the three sliders from the scene. Leaving the tab and returning
               ' puts them back to 300, 350 and 250, so the values found there are not kept.
               Assert.Equal({389, 387, 337}, {Main.TrackBar3.Value, Main.TrackBar1.Value, Main.TrackBar2.Value})
               Choose(0)
               Choose(2)
               Assert.Equal({300, 350, 250}, {Main.TrackBar3.Value, Main.TrackBar1.Value, Main.TrackBar2.Value})
               ' Enhance fills rows 0-100 with row 100's colour, the rest stays.
               Main.CheckSkyOben.Checked = True
               Near(Sky, Init.WorkMap(9).GetPixel(100, 40))
               Near(Sky, Init.WorkMap(9).GetPixel(100, 5))
               Near(Ground, Init.WorkMap(9).GetPixel(100, 250))
               Main.CheckSkyOben.Checked = False
               ' Colorize: rows 0-50 run from the upper to the lower sky colour, rows 50-150 blend into the photo.
               Main.CheckSkyFarb.Checked = True
               Near(Color.FromArgb(129, 171, 254), Init.WorkMap(9).GetPixel(100, 20))
               Near(Sky, Init.WorkMap(9).GetPixel(100, 160))
               Near(Ground, Init.WorkMap(9).GetPixel(100, 250))
               ' Taken before the pick so the button's colour can be compared with it. Foto2 at
               ' (100, 120) must map to the same pixel of the 800 × 400 WorkMap(9).
               Dim picked = Init.WorkMap(9).GetPixel(100, 120)
               Main.Button23.PerformClick()
               Mouse(Main.Foto2, "Down", 100, 120)
               Assert.Equal(picked, Main.Button23.BackColor)
               Main.Button24.PerformClick()
               ' Button24 opens the blue panel. A click in PictureBlau takes MixBlau's colour and
               ' closes the panel again.
               Assert.True(Main.BlauPanel.Visible)
               Mouse(Main.PictureBlau, "Down", 5, 5)
               Assert.Equal(Main.MixBlau(), Main.Button24.BackColor)
               Assert.False(Main.BlauPanel.Visible)
               ' The picked colours are those the sky is now coloured with.
               Near(picked, Init.WorkMap(9).GetPixel(100, 1))
               Main.Button29.PerformClick()
               ' The OK on Button29 records the step as "H", with co 125 and cu 375 in history(1).
               Assert.Equal({"H", "125", "375"}, {Init.history(1).td, CStr(Init.history(1).co), CStr(Init.history(1).cu)})
               ' Both sliders at their lowest on a 60 px wide panorama: the blend has no row there.
               Scroll(Main.TrackBar1, 15)
               Scroll(Main.TrackBar2, 5)
               Main.Button29.PerformClick()
               SaveNarrow()
           End Sub)
        ' The only check after saving with the sliders at their lowest is that the "_ppp.jpg" file
        ' beside the source was written.
        Assert.True(Made(scenePath.Replace(".png", "_ppp.jpg")))
    End Sub

    <Fact>
    Public Sub GroundEnhanceColorizeBordersColoursAndOk()
        Dim scenePath = Scene()
        Start()
        Load(scenePath)
        Ui(Sub()
               Choose(3)
               Main.Button55.PerformClick()
               Assert.Equal({10, 12, 62}, {Main.TrackBar7.Value, Main.TrackBar9.Value, Main.TrackBar8.Value})
               Choose(0)
               Choose(3)
               ' As on the sky tab, leaving and returning drops the values that Button55 found.
               Assert.Equal({100, 50, 150}, {Main.TrackBar7.Value, Main.TrackBar9.Value, Main.TrackBar8.Value})
               ' Enhance fills rows 300-399 with row 300's colour.
               Main.CheckEarthUnten.Checked = True
               Near(Ground, Init.WorkMap(9).GetPixel(100, 370))
               Near(Ground, Init.WorkMap(9).GetPixel(100, 395))
               Near(Sky, Init.WorkMap(9).GetPixel(100, 150))
               Main.CheckEarthUnten.Checked = False
               ' Colorize: rows 350-399 run from the upper to the lower ground colour, rows 250-350 blend.
               Main.CheckEarthFarb.Checked = True
               Near(Color.FromArgb(49, 50, 13), Init.WorkMap(9).GetPixel(100, 375))
               Near(Ground, Init.WorkMap(9).GetPixel(100, 240))
               Near(Sky, Init.WorkMap(9).GetPixel(100, 150))
               ' Row 200 is the first ground row of the scene, so the pick takes its colour.
               Dim picked = Init.WorkMap(9).GetPixel(100, 200)
               Main.Button53.PerformClick()
               Mouse(Main.Foto3, "Down", 100, 200)
               Assert.Equal(picked, Main.Button53.BackColor)
               Main.Button54.PerformClick()
               ' Tone 150 (slider 209) lies halfway through its 60-wide segment, so its ramped channel is 128.
               Scroll(Main.TrackBraunTon, 209)
               Scroll(Main.TrackBraunHell, 0)
               Scroll(Main.TrackBraunSatt, 0)
               Mouse(Main.PictureBraun, "Down", 5, 5)
               Assert.Equal(Main.MixBraun(), Main.Button54.BackColor)
               ' With brightness and saturation both at 0, the mix is exactly (0, 255, 128).
               Assert.Equal(Color.FromArgb(0, 255, 128), Main.Button54.BackColor)
               ' Row 399, the bottom row, takes the lower colour that was just picked from the
               ' panel.
               Near(Main.MixBraun(), Init.WorkMap(9).GetPixel(100, 399))
               Main.Button59.PerformClick()
               ' The ground step is recorded as "G", with co 625 and cu 875.
               Assert.Equal({"G", "625", "875"}, {Init.history(1).td, CStr(Init.history(1).co), CStr(Init.history(1).cu)})
               ' Both sliders at their lowest on a 60 px wide panorama: the gradient is one row there and the blend none.
               Scroll(Main.TrackBar8, 15)
               Scroll(Main.TrackBar9, 5)
               Main.Button59.PerformClick()
               SaveNarrow()
           End Sub)
        Assert.True(Made(scenePath.Replace(".png", "_ppp.jpg")))
    End Sub

    <Fact>
    Public Sub ColorSlidersChangeThePreviewOkRecordsBackRestores()
        Start()
        Load(Scene())
        Ui(Sub()
               Choose(4)
               ' Reads column 100 of whichever work map wmapz points to, so the check follows the
               ' current preview.
               Dim at = Function(y As Integer) Init.WorkMap(Init.wmapz).GetPixel(100, y)
               ' Each entry is a slider, a value, the row to check (370 is grey, 150 is sky) and
               ' the colour expected. Red at 1.25 times, for example, turns grey 128 into 160.
               Dim tries = New Object()() {
                   New Object() {Main.TrackR, 64, 370, Color.FromArgb(160, 128, 128)},
                   New Object() {Main.TrackG, 64, 370, Color.FromArgb(128, 160, 128)},
                   New Object() {Main.TrackB, 64, 370, Color.FromArgb(128, 128, 160)},
                   New Object() {Main.TrackH, 64, 370, Color.FromArgb(192, 192, 192)},
                   New Object() {Main.TrackS, -255, 150, Color.FromArgb(141, 141, 141)},
                   New Object() {Main.TrackK, 64, 150, Color.FromArgb(86, 162, 255)},
                   New Object() {Main.TrackGam, 64, 370, Color.FromArgb(108, 108, 108)}}
               For Each t In tries
                   Scroll(t(0), t(1))
                   ' Tolerance 6 instead of 3 leaves room for rounding in the colour arithmetic.
                   Near(t(3), at(t(2)), 6)
                   ' Button30 resets the slider, so each try starts from the unchanged preview and
                   ' the next slider is checked alone.
                   Main.Button30.PerformClick()
                   Near(If(t(2) = 370, Grey, Sky), at(t(2)))
               Next
               Scroll(Main.TrackR, 64)
               Main.Button39.PerformClick()
               Assert.Equal({"F", "1250", "1000"}, {Init.history(1).td, CStr(Init.history(1).ro), CStr(Init.history(1).gr)})
               Near(Color.FromArgb(160, 128, 128), at(370))
           End Sub)
    End Sub

    <Fact>
    Public Sub BlurAreasArePlacedResizedDeletedBlurredAndDropped()
        Start()
        Load(Scene())
        Ui(Sub()
               Choose(5)
               Main.Button42.PerformClick()
               ' The area placed here starts at x 630, with half-width 20, as the step list in the
               ' last test shows. Its right edge is therefore at 650.
               Mouse(Main.Foto5, "Move", 630, 270)
               Mouse(Main.Foto5, "Down", 630, 270)
               Mouse(Main.Foto5, "Up", 630, 270)
               ' Dragging the right edge 20 px outward keeps the left edge.
               Drag(Main.Foto5, 650, 270, 670, 270)
               ' The left edge stays at 630 - 20 = 610 and the right edge moves to 670, giving a
               ' centre of (610 + 670) / 2 = 640 and a half-width of 30.
               Assert.Equal({1, 640, 270, 30, 40, 0}, {Init.blure(0, 0), Init.blure(1, 1), Init.blure(1, 2), Init.blure(1, 3), Init.blure(1, 4), Init.blure(1, 5)})
               Main.Button43.PerformClick()
               Mouse(Main.Foto5, "Move", 200, 300)
               Mouse(Main.Foto5, "Down", 200, 300)
               Mouse(Main.Foto5, "Up", 200, 300)
               Assert.Equal({2, 200, 1}, {Init.blure(0, 0), Init.blure(2, 1), Init.blure(2, 5)})
               Main.Button47.PerformClick()
               Mouse(Main.Foto5, "Move", 220, 300)
               Mouse(Main.Foto5, "Down", 220, 300)
               Mouse(Main.Foto5, "Up", 220, 300)
               ' After Button47 and a click inside area 2, one area is left, as the label and the
               ' recorded step both show.
               Assert.Equal("1 / 9", Main.LabelER.Text)
               Main.Button49.PerformClick()
               Assert.Equal({"B", "1: E:x=640,y=270,a=30,b=40,"}, {Init.history(1).td, Init.history(1).el})
               ' Inside the area the stripes are blurred; outside it nothing changed.
               Dim row = Function(m As Bitmap, x0 As Integer) Enumerable.Range(x0, 8).Select(Function(x) CInt(m.GetPixel(x, 270).R))
               Assert.InRange(row(Init.WorkMap(1), 636).Max() - row(Init.WorkMap(1), 636).Min(), 0, 60)
               ' Row 215 lies above the area, which spans 270 ± 40, so the stripes there are
               ' untouched.
               Assert.Equal(Init.WorkMap(0).GetPixel(510, 215), Init.WorkMap(1).GetPixel(510, 215))
               Assert.Equal(Init.WorkMap(0).GetPixel(100, 270), Init.WorkMap(1).GetPixel(100, 270))
               Main.Button40.PerformClick()
               Assert.Equal(Init.WorkMap(0).GetPixel(638, 270), Init.WorkMap(1).GetPixel(638, 270))
               Assert.Equal({1, 0}, {Init.wmapz, Init.history(0).ro})
               Choose(6)
               Assert.Empty(Main.ToDoList.Items)
           End Sub)
    End Sub

    <Fact>
    Public Sub LeavingATabWithAChangeAsksFirst()
        Start()
        Load(Scene())
        Ui(Sub()
               Choose(4)
               Scroll(Main.TrackR, 64)
               Choose(2)
               ' The change on tab 4 is not confirmed, so switching tabs shows the question panel
               ' in place of the tabs.
               Assert.True(Main.ErrorPanel.Visible)
               Assert.False(Main.TabControl.Visible)
               Assert.Equal({"Picture has been changed.", "discard changes", "stay here"}, {Main.ErrorLabel.Text, Main.DiscButton.Text, Main.StayButton.Text})
               Main.StayButton.PerformClick()
               Assert.Equal(4, Main.TabControl.SelectedIndex)
               Assert.True(Main.TabControl.Visible)
               ' Staying keeps the change, which the status bar marks.
               Assert.Equal("Bitmap 1 (changed)", Main.StatusBitmap.Text)
               Choose(2)
               Main.DiscButton.PerformClick()
               Assert.Equal(2, Main.TabControl.SelectedIndex)
               Assert.False(Main.ErrorPanel.Visible)
               ' Discarding drops the change, so the status bar no longer marks it.
               Assert.Equal("Bitmap 1", Main.StatusBitmap.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub EveryStepIsListedInOrderAndReplayedInTheSavedPanorama()
        Dim scenePath = Scene()
        Start()
        Load(scenePath)
        Ui(Sub()
               Main.Label31.Text = "/usr/bin/exiftool"
               Main.TextBoxBreite.Text = "800"
               Choose(1)
               Drag(Main.Foto1, 300, 200, 400, 200)
               Main.Button19.PerformClick()
               Choose(2)
               Main.CheckSkyOben.Checked = True
               Main.Button29.PerformClick()
               Choose(5)
               Main.Button42.PerformClick()
               Mouse(Main.Foto5, "Move", 630, 270)
               Mouse(Main.Foto5, "Down", 630, 270)
               Main.Button49.PerformClick()
               Choose(4)
               Scroll(Main.TrackR, 64)
               Main.Button39.PerformClick()
               Choose(6)
               ' Each item is cut off just after "col=", so the comparison does not depend on the
               ' colour text that follows. The blur area here was not resized, so a is still 20.
               Assert.Equal({" 1. Move: horz=45°", " 2. Sky: enh=25% upp=-.1% low=-.1% col=", " 3. Blur:1: E:x=630,y=270,a=20,b=40,", " 4. Col: ro=1250"},
                            Main.ToDoList.Items.Cast(Of String).Select(Function(t) If(t.Contains("col="), t.Substring(0, t.IndexOf("col=") + 4), t)))
               Choose(0)
               Main.Button4.PerformClick()
           End Sub)
        Dim ppp = scenePath.Replace(".png", "_ppp.jpg")
        Assert.True(Made(ppp))
        ' The file is read into memory first, so the Bitmap does not hold the saved file open.
        Using m As New Bitmap(New IO.MemoryStream(IO.File.ReadAllBytes(ppp)))
            Assert.Equal(New Size(800, 400), m.Size)
            ' Move: the red column is 100 px to the right.
            Assert.InRange(m.GetPixel(510, 250).R - m.GetPixel(510, 250).G, 120, 255)
            ' Sky: the clouds took the sky's colour.
            Assert.InRange(m.GetPixel(100, 40).B - m.GetPixel(100, 40).R, 90, 200)
            ' Blur: no stripes inside the area, stripes outside it.
            Dim spread = Function(x0 As Integer, y As Integer) Enumerable.Range(x0, 8).Max(Function(x) CInt(m.GetPixel(x, y).G)) - Enumerable.Range(x0, 8).Min(Function(x) CInt(m.GetPixel(x, y).G))
            ' After the move the stripes cover x 600-799, so 626-633 had stripes before the blur.
            ' They also lie inside the area's x range of 610-650.
            Assert.InRange(spread(626, 270), 0, 60)
            ' x 700-707 is striped after the move, and y 325 is below the area's rows 230-310, so
            ' the contrast must remain.
            Assert.InRange(spread(700, 325), 120, 255)
            ' Colors: red raised by a quarter on the grey rows.
            Assert.InRange(m.GetPixel(100, 370).R - m.GetPixel(100, 370).G, 20, 45)
        End Using
    End Sub
End Class
