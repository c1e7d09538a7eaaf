' The window that corrects stitching mistakes.
Public Class KorrTests
    Implements IDisposable

    ''' <summary>
    ''' Quit closes the main window and waits for the program's run to end, so each test gets a
    ''' program of its own from Open.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Quit()
    End Sub

    ''' <summary>The Korr window as the program reaches it; only on the UI thread.</summary>
    Private Shared ReadOnly Property K As Global.PanoExif.Korr
        Get
            ' Read through the project's default form instance, which is the Korr object the main
            ' window's button shows; default instances belong to a thread, so this is read only
            ' inside Ui calls.
            Return Global.PanoExif.My.MyProject.Forms.Korr
        End Get
    End Property

    ''' <summary>A field of Korr's frame (ko): li, mi, re, ob, un, kr ...</summary>
    Private Shared Function Frame(ByVal name As String) As Integer
        ' ko is a private instance field of Korr, read through Field; the frame's own fields are
        ' found by the plain GetField(name), and the Object value converts implicitly to Integer
        ' on return.
        Dim ko = Field(K, "ko")
        Return ko.GetType().GetField(name).GetValue(ko)
    End Function

    ''' <summary>Loads a 2000 x 1000 picture of 10 px bands and opens Korr as the EXIF tab's button does.</summary>
    Private Shared Function Open() As String
        ' y runs 0, 20, ... 980, giving 50 dark blue bands 10 px tall on a yellow ground, so a
        ' vertical bend shows up as changed pixels along any column.
        Dim path = Picture("korr.jpg", 2000, 1000, Sub(g)
                                                       g.Clear(Color.FromArgb(200, 200, 60))
                                                       For y = 0 To 990 Step 20
                                                           g.FillRectangle(Brushes.DarkBlue, 0, y, 2000, 10)
                                                       Next
                                                   End Sub)
        ' Start makes a new program, so it must come before Load and the click, which act on its
        ' main window.
        Start()
        Load(path)
        Ui(Sub() Main.Button5.PerformClick())
        Return path
    End Function

    ''' <summary>New frame, then its right bend handle dragged 30 px down.</summary>
    Private Shared Sub Bend()
        K.Button1.PerformClick()
        ' mi is an image coordinate; subtracting the horizontal scroll turns it into a point on
        ' KorrPic, and +10 puts it 10 px right of mi.
        Dim x = Frame("mi") - K.HScrollB.Value + 10
        ' The on-screen vertical middle of the frame is the mean of ob and un minus the vertical
        ' scroll, using integer division.
        Dim y = (Frame("ob") + Frame("un")) \ 2 - K.VScrollB.Value
        Drag(K.KorrPic, x, y, x, y + 30)
    End Sub

    <Fact>
    Public Sub NewFrameBendsStraightResetAndCancel()
        Open()
        Ui(Sub()
               Dim plain As New Bitmap(K.KorrPic.Image)
               K.Button1.PerformClick()
               ' A new frame is centred in the visible part, so with the scroll at 0 and a 800 px
               ' wide picture box, mi would be 400.
               Assert.Equal(K.HScrollB.Value + K.KorrPic.Width \ 2, Frame("mi"))
               ' Up to 1 px off is allowed, since halving an odd height or an odd ob + un sum
               ' loses half a pixel.
               Assert.InRange((Frame("ob") + Frame("un")) / 2 - K.VScrollB.Value - K.KorrPic.Height / 2, -1, 1)
               Dim framed As New Bitmap(K.KorrPic.Image)
               Dim x = Frame("mi") - K.HScrollB.Value
               Dim y = (Frame("ob") + Frame("un")) \ 2 - K.VScrollB.Value
               Drag(K.KorrPic, x + 10, y, x + 10, y + 30)
               ' kr follows the drag: 30 px down gives 30.
               Assert.Equal(30, Frame("kr"))
               ' The column holds 160 samples from 80 rows above to 80 rows below the middle, 20
               ' px right of mi, as ARGB integers so the arrays compare by value.
               Dim column = Function(b As Bitmap) Enumerable.Range(y - 80, 160).Select(Function(r) b.GetPixel(x + 20, r).ToArgb()).ToArray()
               Assert.NotEqual(column(framed), column(New Bitmap(K.KorrPic.Image)))
               Assert.Equal(framed.GetPixel(50, 50), New Bitmap(K.KorrPic.Image).GetPixel(50, 50))
               ' Button2 sets kr back to 0 and redraws the column exactly as it was right after
               ' the new frame.
               K.Button2.PerformClick()
               Assert.Equal(0, Frame("kr"))
               Assert.Equal(column(framed), column(New Bitmap(K.KorrPic.Image)))
               ' Dragging the right edge 40 px outward, then reset.
               Drag(K.KorrPic, x + 200, y + 60, x + 240, y + 60)
               ' The drag starts 200 px right of mi, where re lay, so a 40 px move puts re at mi +
               ' 240.
               Assert.Equal(Frame("mi") + 240, Frame("re"))
               ' Button3 puts re back at mi + 200, the new-frame geometry.
               K.Button3.PerformClick()
               Assert.Equal(Frame("mi") + 200, Frame("re"))
               ' Button4 leaves mi at -1 and the picture's column as before Button1.
               K.Button4.PerformClick()
               Assert.Equal(-1, Frame("mi"))
               Assert.Equal(column(plain), column(New Bitmap(K.KorrPic.Image)))
           End Sub)
    End Sub

    <Fact>
    Public Sub OkBendsTheImageInsideTheFrameAndRevertRestoresIt()
        Open()
        Ui(Sub()
               ' A copy is taken, so later comparisons see what Button5 wrote into the loaded
               ' image.
               Dim before As New Bitmap(Init.LoadImage)
               Bend()
               ' The bounds are read before OK, so the checks below use the geometry the bend was
               ' made with.
               Dim li = Frame("li"), mi = Frame("mi"), re = Frame("re"), ro = Frame("ro"), ru = Frame("ru")
               K.Button5.PerformClick()
               Assert.Equal("1 / 100", K.KorrCount.Text)
               ' OK leaves no file with zmap in its name in Init.tempdir.
               Assert.Empty(IO.Directory.GetFiles(Init.tempdir, "*zmap*"))
               Dim after As New Bitmap(Init.LoadImage)
               ' diff samples every 5th column and every 3rd row, so it counts sampled points, not
               ' pixels.
               Dim diff = Function(a As Bitmap, b As Bitmap, x0 As Integer, x1 As Integer, y0 As Integer, y1 As Integer)
                              Dim n = 0
                              For x = x0 To x1 Step 5
                                  For y = y0 To y1 Step 3
                                      If a.GetPixel(x, y) <> b.GetPixel(x, y) Then n += 1
                                  Next
                              Next
                              Return n
                          End Function
               ' Inside the frame, right of mi and 40 px clear of ro and ru, between 100 and 10000
               ' sampled points must change.
               Assert.InRange(diff(before, after, mi + 2, mi + 60, ro + 40, ru - 40), 100, 10000)
               ' Left of li, right of re, and below ru between li and re, nothing may change.
               Assert.Equal(0, diff(before, after, 0, li - 1, 0, 999))
               Assert.Equal(0, diff(before, after, re + 1, 1999, 0, 999))
               Assert.Equal(0, diff(before, after, li, re, ru + 1, 999))
               ' Button6 undoes the last OK, bringing the count back to 0 and the image back to
               ' the one before it, point for point.
               K.Button6.PerformClick()
               Assert.Equal("0 / 100", K.KorrCount.Text)
               Assert.Equal(0, diff(before, New Bitmap(Init.LoadImage), 0, 1999, 0, 999))
               ' Past 100 corrections the oldest can no longer be undone; the newest still can.
               For i = 1 To 101
                   Bend()
                   K.Button5.PerformClick()
               Next
               ' After 101 OKs the count stops at 100.
               Assert.Equal("100 / 100", K.KorrCount.Text)
               ' This snapshot is taken after 101 OKs; one more OK then one undo must return
               ' exactly to it, with the count at 99.
               Dim last As New Bitmap(Init.LoadImage)
               Bend()
               K.Button5.PerformClick()
               K.Button6.PerformClick()
               Assert.Equal("99 / 100", K.KorrCount.Text)
               Assert.Equal(0, diff(last, New Bitmap(Init.LoadImage), 0, 1999, 0, 999))
           End Sub)
    End Sub

    <Fact>
    Public Sub SavePictureAsKeepsTheOldFileAsBak()
        ' Open returns the JPEG's path, so its bytes are kept before any save to compare with the
        ' backup.
        Dim path = Open()
        Dim old = IO.File.ReadAllBytes(path)
        Dim bent As Bitmap = Nothing
        Ui(Sub()
               Bend()
               K.Button5.PerformClick()
               bent = New Bitmap(Init.LoadImage)
               K.Button9.PerformClick()
           End Sub)
        ' The backup is named by putting _bak before .jpg, for example korr.jpg becomes
        ' korr_bak.jpg, and it must match the old bytes exactly.
        Assert.Equal(old, IO.File.ReadAllBytes(path.Replace(".jpg", "_bak.jpg")))
        Using saved As New Bitmap(New IO.MemoryStream(IO.File.ReadAllBytes(path))), original As New Bitmap(New IO.MemoryStream(old))
            ' The new file shows the bend: along a column inside the frame it is far nearer the bent
            ' image than the old one (JPEG leaves small differences at the band edges).
            Dim far = Function(a As Bitmap, b As Bitmap) Enumerable.Range(300, 400).Average(Function(y) Math.Abs(0 + a.GetPixel(1010, y).B - b.GetPixel(1010, y).B))
            ' far is the mean blue difference along column 1010 over rows 300 to 699; 0 + makes
            ' the sum Integer, so subtracting two Byte values may go negative without overflow.
            Assert.True(far(saved, bent) * 3 < far(saved, original), far(saved, bent) & " / " & far(saved, original))
        End Using
        ' Saving again writes the new bend and keeps the first backup.
        Dim first = IO.File.ReadAllBytes(path)
        Ui(Sub()
               Bend()
               K.Button5.PerformClick()
               K.Button9.PerformClick()
           End Sub)
        ' The second save changes the file while the backup still holds the very first bytes.
        Assert.NotEqual(first, IO.File.ReadAllBytes(path))
        Assert.Equal(old, IO.File.ReadAllBytes(path.Replace(".jpg", "_bak.jpg")))
    End Sub

    <Fact>
    Public Sub ZoomKeepsThePointUnderTheMouseAndDraggingEmptySpacePans()
        Open()
        Ui(Sub()
               ' zoom is a private field, read anew at each call.
               Dim zoom = Function() CInt(Field(K, "zoom"))
               Dim ox = K.HScrollB.Value, oy = K.VScrollB.Value
               ' A wheel step of +120 at (100, 50) doubles zoom from 1 to 2.
               Mouse(K.KorrPic, "Wheel", 100, 50, 120)
               Assert.Equal(2, zoom())
               ' The image point under the mouse stays put; with ox = 0, the scroll must become
               ' 100 so that (100 + 100) \ 2 = 100.
               Assert.Equal({ox + 100, oy + 50}, {(K.HScrollB.Value + 100) \ 2, (K.VScrollB.Value + 50) \ 2})
               Assert.EndsWith("Zoom = 2 x", K.Text)
               ' Doubling from 2 reaches 32 after four clicks, and the test expects the two
               ' further clicks to leave it at 32.
               For i = 1 To 6
                   K.Button10.PerformClick()
               Next
               Assert.Equal(32, zoom())
               Mouse(K.KorrPic, "Wheel", 100, 50, -120)
               Assert.Equal(16, zoom())
               ' Halving from 16 reaches 1 after four clicks, and the test expects it to stay at
               ' 1.
               For i = 1 To 6
                   K.Button8.PerformClick()
               Next
               Assert.Equal(1, zoom())
               ox = K.HScrollB.Value
               oy = K.VScrollB.Value
               ' Dragging by (-50, -40) on empty space at zoom 1 raises both scroll values by 50
               ' and 40.
               Drag(K.KorrPic, 300, 200, 250, 160)
               Assert.Equal({ox + 50, oy + 40}, {K.HScrollB.Value, K.VScrollB.Value})
           End Sub)
    End Sub

    <Fact>
    Public Sub ClosingRefreshesThePreviewAndKeepsTheGeometry()
        Open()
        Ui(Sub()
               ' WorkMap(0) is copied before the bend so the refresh on closing can be compared
               ' with it.
               Dim preview As New Bitmap(Init.WorkMap(0))
               Bend()
               K.Button5.PerformClick()
               ' The size is set before Close, which stores it at positions 3 and 4 of
               ' Init.korrform.
               K.Width = 1000
               K.Height = 520
               K.Close()
               Assert.Equal({1000, 520}, {Init.korrform(3), Init.korrform(4)})
               ' Of 140 rows in column 404, between 20 and 140 must differ, while the point (100,
               ' 200) must not.
               Dim changed = Enumerable.Range(130, 140).Count(Function(y) preview.GetPixel(404, y) <> Init.WorkMap(0).GetPixel(404, y))
               Assert.InRange(changed, 20, 140)
               Assert.Equal(preview.GetPixel(100, 200), Init.WorkMap(0).GetPixel(100, 200))
               ' Opening Korr again takes its size from the stored geometry.
               Main.Button5.PerformClick()
               Assert.Equal({1000, 520}, {K.Width, K.Height})
           End Sub)
    End Sub
End Class
