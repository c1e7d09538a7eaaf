' Handles the form's shift preview, sky-colour panel and ground-colour panel, all drawing into
' WorkMap bitmaps. Mouse moves on Foto1 update shift offsets, and Display1 renders the shifted
' WorkMap(0) into the scratch bitmap WorkMap(9) with compass marks; Button19 then commits the
' shift into WorkMap(1) and history. Sky controls flow through Hsetvalues into the shared himmel
' record, which himmelfarb turns into a fill and a gradient over the top of an image. Display2
' previews that in WorkMap(9), and Button29 writes it into WorkMap(wmapz) and history. Flag.movehv
' acts as a shared mode: H or V while dragging, O or U while a colour pick is pending, empty for
' none.
Option Strict Off
Option Explicit On

Imports System
Imports System.Math
Imports Microsoft.VisualBasic.FileIO
Imports System.Diagnostics
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Partial Public Class MiriDex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' While a drag mode is set, turns the pointer position into a shift offset relative to
    ''' shift.xm or shift.ym and redraws. H mode uses only x and V mode only y. Positions at or
    ''' beyond the picture edges (0, pw, ph) are ignored. Flag.busy drops moves that arrive while
    ''' Display1 is still drawing.
    ''' </summary>
    Private Sub Foto1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Foto1.MouseMove
        If Flag.movehv = "" Then Exit Sub
        If Flag.busy Then Exit Sub
        If Flag.movehv = "H" And e.X > 0 And e.X < pw Then shift.xp = e.X - shift.xm
        If Flag.movehv = "V" And e.Y > 0 And e.Y < ph Then shift.yp = e.Y - shift.ym
        If Not Flag.busy Then Display1()
    End Sub

    ''' <summary>
    ''' CheckedChanged also fires when the button is cleared. So only the newly checked button
    ''' switches the cursor to the move shape, and only with an image loaded.
    ''' </summary>
    Private Sub RadioH_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioH.CheckedChanged
        If fo = "" Then Exit Sub
        If Not Flag.imgload Then Exit Sub
        If Not RadioH.Checked Then Exit Sub
        Foto1.Cursor = Cursors.SizeAll
    End Sub

    ''' <summary>
    ''' Mirrors RadioH_CheckedChanged for vertical moves.
    ''' </summary>
    Private Sub RadioV_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioV.CheckedChanged
        If fo = "" Then Exit Sub
        If Not Flag.imgload Then Exit Sub
        If Not RadioV.Checked Then Exit Sub
        Foto1.Cursor = Cursors.SizeAll
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click     'Reset Buton
        Reset1()
        Display1()
    End Sub
    ''' <summary>
    ''' Commits the current shift. It records the shift as an M step in history(1) and marks the
    ''' state for saving. It then makes WorkMap(1) the working map and renders the shifted
    ''' WorkMap(0) into it. The sky panel later reads WorkMap(wmapz - 1), so it relies on wmapz
    ''' being at least 1.
    ''' </summary>
    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        history(1).sx = shift.xg                                                            ' Shift übernehmen
        history(1).sy = shift.yg
        history(1).td = "M"
        Flag.change = "SAVE"
        aktstatus()
        wmapz = 1
        history(0).ro = wmapz
        schieben(0, 1)
    End Sub
    ''' <summary>
    ''' Copies WorkMap(orig) into WorkMap(ziel), moved by shift.xg degrees across and shift.yg
    ''' degrees down. The target width counts as 360 degrees and its height as 180. Horizontally the
    ''' image wraps: it is drawn twice, one copy a full width to the side. Vertically nothing wraps,
    ''' so uncovered rows stay black from the Clear.
    ''' </summary>
    Public Sub schieben(ByVal orig As Integer, ByVal ziel As Integer)
        Dim b, h As Integer
        Dim xd As Integer
        Dim yd As Integer
        b = WorkMap(ziel).Width
        h = WorkMap(ziel).Height
        'schieben
        xd = Int(0.5 + shift.xg * b / 360)
        yd = Int(0.5 + shift.yg * h / 180)
        Using g As Graphics = Graphics.FromImage(WorkMap(ziel))
            g.Clear(Color.Black)
            ' The second copy goes on the side the image moved away from. That is to the left for
            ' a positive shift, and to the right for zero or negative.
            If xd > 0 Then
                g.DrawImage(WorkMap(orig), xd - b, yd)
                g.DrawImage(WorkMap(orig), xd, yd)
            Else
                g.DrawImage(WorkMap(orig), xd, yd)
                g.DrawImage(WorkMap(orig), xd + b, yd)
            End If
            g.Flush(CType(-1, FlushIntention))
        End Using
    End Sub


    Private Sub CheckSun_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckSun.CheckedChanged
        Display1()
    End Sub

    ''' <summary>
    ''' Builds the shift preview. It renders the shifted WorkMap(0) into WorkMap(9), then draws a
    ''' horizon guide, an optional sun marker, the moving zero-degree line, fixed quarter lines and
    ''' compass letters. It shows the result in Foto1 and updates the shift labels. Flag.busy is
    ''' held for the whole run, so Foto1_MouseMove does not start another redraw.
    ''' </summary>
    Public Sub Display1()
        Dim b, w As Integer
        Dim x As Integer
        Dim sunx As Single
        Dim fnt As New Font("arial", 20)

        If fo = "" Then Exit Sub
        Flag.busy = True
        Dim sz As String = TextBox14.Text
        ' The sun option needs TextBox14 to hold more than five characters, read as two hour
        ' digits, a separator and two minute digits. Otherwise the box is unchecked and the label
        ' keeps msg 27 up to and including its first carriage return (nothing if there is none).
        If Len(sz) > 5 Then
            CheckSun.Text = msg(27, lang) + sz
        Else
            CheckSun.Checked = False
            sz = msg(27, lang)
            x = InStr(sz, vbCr)
            CheckSun.Text = sz.Substring(0, x)
        End If

        ' -999 means no sun; only values above -1 are drawn.
        sunx = -999
        If CheckSun.Checked Then
            sunx = Val(sz.Substring(0, 2)) + Val(sz.Substring(3, 2)) / 60
            ' The 24 hours span the full width, with 0:00 at x 400, the position of the south
            ' letter. For example, with pw 800, 12:30 gives 12.5 * 800 / 24 + 400, about 816.7,
            ' which wraps to about 16.7.
            sunx = sunx * pw / 24 + 400
            If sunx > pw Then sunx = sunx - pw
        End If

        calcmove(pw)
        schieben(0, 9)                                  ' schieben
        x = shift.xg

        Using g As Graphics = Graphics.FromImage(WorkMap(9))
            g.CompositingQuality = CompositingQuality.HighQuality
            g.InterpolationMode = InterpolationMode.HighQualityBicubic
            g.SmoothingMode = SmoothingMode.HighQuality

            ' Fixed horizon guide at row 200.
            b = 200
            g.DrawLine(Pens.Blue, 0, b, pw, b)

            ' Draws a 30-pixel disc at the top, centred on the sun's x, and a vertical line from y
            ' 20 down.
            If sunx > -1 Then
                b = sunx
                g.FillEllipse(Brushes.Yellow, Int(b - 15), 1, 30, 30)             'sun
                g.DrawLine(System.Drawing.Pens.Yellow, b, 20, b, ph)             'sun
            End If

            ' The zero-degree line starts at x 400 and moves with the shift converted to pixels. A
            ' negative result wraps once: pw 800 and xg -270 give 400 - 600 = -200, drawn at 600.
            ' Three one-pixel lines side by side make it three pixels wide.
            b = 400 + Int(0.5 + shift.xg * pw / 360)
            If b < 0 Then b = b + pw
            For w = -1 To +1
                g.DrawLine(Pens.Green, b + w, 0, b + w, ph)                  ' 0 grad
            Next

            ' Red lines at a quarter, half and three quarters of the width start at y 30, below
            ' the letters.
            For w = 1 To 3
                b = w * 0.25 * pw
                g.DrawLine(Pens.Red, b, 30, b, ph)
            Next

            ' Each letter is taken by position from msg 69 and centred on its x by subtracting
            ' half its measured width. The last one is right-aligned at pw and drawn again at x
            ' -1, so it shows at both ends of the wrapping panorama.
            sz = Mid(msg(69, lang), 3, 1)   ' norden
            b = 200 - g.MeasureString(sz, fnt).Width / 2                   ' width
            g.DrawString(sz, fnt, Brushes.Red, b, 0)
            sz = Mid(msg(69, lang), 1, 1)   ' süden
            b = 400 - g.MeasureString(sz, fnt).Width / 2                   ' width
            g.DrawString(sz, fnt, Brushes.Red, b, 0)
            sz = Mid(msg(69, lang), 4, 1)   ' osten
            b = 600 - g.MeasureString(sz, fnt).Width / 2                   ' width
            g.DrawString(sz, fnt, Brushes.Red, b, 0)
            sz = Mid(msg(69, lang), 2, 1)   ' westen
            b = pw - g.MeasureString(sz, fnt).Width + 1                   ' width
            g.DrawString(sz, fnt, Brushes.Red, b, 0)
            g.DrawString(sz, fnt, Brushes.Red, -1, 0)                   ' width


            g.Flush(CType(-1, FlushIntention))
        End Using
        fnt.Dispose()
        ' WorkMap(9) is scratch shared by Display1, Display2 and Display3; each one overwrites it
        ' before showing it.
        Foto1.Image = WorkMap(9)
        aktstatus()
        LabelS2.Text = shift.xt
        LabelS3.Text = shift.yt
        Flag.busy = False
    End Sub

#Region "Panel2"
    ''' <summary>
    ''' Returns the sky panel to defaults: colours from himmo and himmu, both options off, and reset
    ''' and save disabled. Setting Value in code raises no Scroll event, so the 10-unit spacing rule
    ''' is not applied here; the defaults 350 and 250 already keep it. The -1 values make himmelfarb
    ''' skip both the fill and the gradient.
    ''' </summary>
    Public Sub Reset2()
        skyo = himmo
        skyu = himmu
        Button23.BackColor = skyo
        Button24.BackColor = skyu
        Button20.Enabled = False
        Button29.Enabled = False
        CheckSkyOben.Checked = False
        CheckSkyFarb.Checked = False
        TrackBar1.Value = 350
        TrackBar2.Value = 250
        TrackBar3.Value = 300
        himmel.ho = -1
        himmel.hu = -1
        himmel.eh = -1
        Reset()
        Display2()
    End Sub
    ''' <summary>
    ''' Previews the sky settings: himmelfarb renders the working map into WorkMap(9), then guide
    ''' lines are drawn over it. Trackbar values count up from the bottom, so each becomes the row
    ''' ph minus the value. The magenta lines mark the gradient band (TrackBar1, TrackBar2) and the
    ''' green one marks the fill row (TrackBar3).
    ''' </summary>
    Public Sub Display2()
        Dim b As Integer
        If fo = "" Then Exit Sub
        himmelfarb(WorkMap(wmapz), WorkMap(9))
        Using g As Graphics = Graphics.FromImage(WorkMap(9))
            b = ph - TrackBar1.Value
            g.DrawLine(Pens.Magenta, 0, b, pw, b)
            b = ph - TrackBar2.Value
            g.DrawLine(Pens.Magenta, 0, b, pw, b)
            b = ph - TrackBar3.Value
            g.DrawLine(Pens.ForestGreen, 0, b, pw, b)
            g.Flush(CType(-1, FlushIntention))
        End Using
        Foto2.Image = WorkMap(9)
        aktstatus()
    End Sub
    Private Sub Button25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button25.Click
        Dim out As Integer
        Dim col As Color
        Dim b, i, j As Integer

        ' The scan reads WorkMap(9) after himmelfarb, so it sees the image with the current sky
        ' settings applied.
        himmelfarb(WorkMap(wmapz), WorkMap(9))

        j = 0
        Do
            b = 0
            i = 0
            Do
                col = WorkMap(9).GetPixel(i, j)
                out = 0 + col.R + col.G + col.B
                If out < 200 Then                                   ' schwarz
                    b = 1
                    ' Setting i to pw ends the row scan at its first dark pixel.
                    i = pw
                End If
                i = i + 1
            Loop While i <= pw - 1
            If (j < 3) Or (j > 398) Then b = 1
            If b = 0 Then
                TrackBar3.Value = ph - (j + 1)
                TrackBar1.Value = TrackBar3.Value - 2
                TrackBar2.Value = TrackBar1.Value - 50
                j = ph
            End If
            j = j + 1
        Loop While j <= ph - 1
        Display2()
    End Sub
    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button20.Click                   ' reset himmmel
        Reset2()
    End Sub
    ''' <summary>
    ''' Searches every combination of the three blue trackbars, in order of tone, lightness, then
    ''' saturation. It stops at the first combination whose H-mode colour is within 1 of co in each
    ''' channel and moves the trackbars there. Setting all three loop variables to 999 leaves every
    ''' loop at once when the maxima are below 999. Without a match the trackbars keep their
    ''' positions. The cost grows with the product of the three ranges.
    ''' </summary>
    Public Sub GuessHimmel(ByVal co As Color)
        Dim out As Color
        Dim ty, th, ts As Integer
        For ty = TrackBlauTon.Minimum To TrackBlauTon.Maximum
            For th = TrackBlauHell.Minimum To TrackBlauHell.Maximum
                For ts = TrackBlauSatt.Minimum To TrackBlauSatt.Maximum
                    out = hls2rgb("H", ty, th, ts)
                    ' Adding 0 widens the Byte channels to Integer, so the difference can go
                    ' negative before Abs.
                    If Math.Abs(0 + out.R - co.R) < 2 And Math.Abs(0 + out.G - co.G) < 2 And Math.Abs(0 + out.B - co.B) < 2 Then
                        TrackBlauTon.Value = ty
                        TrackBlauHell.Value = th
                        TrackBlauSatt.Value = ts
                        ty = 999
                        th = 999
                        ts = 999
                    End If
                Next
            Next
        Next

    End Sub

    ''' <summary>
    ''' Builds a colour from a tone tt, a lightness th and a saturation ts. The tone sets a pure
    ''' colour, th blends it toward white or black, and ts moves each channel relative to the
    ''' mid-grey of the current max and min. In E mode, tt is a hue in degrees split into six
    ''' 60-degree steps. For example, tt 90 gives red 255 - 127.5, stored as 128, green 255 and blue
    ''' 0. A tt outside 0 to 359 calls Debugger.Break and leaves all channels at 0.
    ''' </summary>
    Public Function hls2rgb(ByVal eh As String, ByVal tt As Integer, ByVal th As Integer, ByVal ts As Integer) As Color    'eh  "H" oder "E"
        Dim rot, gruen, blau As Integer
        Dim lum As Single
        Dim cmax, cmin As Integer

        If eh = "H" Then
            ' In "H" mode blue is fixed at 255; tt above 0 raises red (tt 25 gives 96), tt 0 or
            ' below raises green (tt -50 gives about 128).
            If tt > 0 Then
                rot = 192 * tt / 50                          ' >0
                gruen = 0
                blau = 255
            Else
                gruen = 255 * tt / -100
                rot = 0
                blau = 255
            End If
        Else
            rot = 0
            gruen = 0
            blau = 0
            Select Case tt
                Case 0 To 59
                    rot = 255
                    gruen = 255 * tt / 60
                Case 60 To 119
                    rot = 255 - 255 * (tt - 60) / 60
                    gruen = 255
                Case 120 To 179
                    gruen = 255
                    blau = 255 * (tt - 120) / 60
                Case 180 To 239
                    gruen = 255 - 255 * (tt - 180) / 60
                    blau = 255
                Case 240 To 299
                    blau = 255
                    rot = 255 * (tt - 240) / 60
                Case 300 To 359
                    blau = 255 - 255 * (tt - 300) / 60
                    rot = 255
                Case Else
                    Debugger.Break()
            End Select
        End If

        ' Positive th blends toward white, negative toward black; e.g. rot 96 with th 50 becomes
        ' about 176, with th -50 it becomes 48.
        If th > 0 Then
            rot = rot + (255 - rot) * th / 100
            gruen = gruen + (255 - gruen) * th / 100
            blau = blau + (255 - blau) * th / 100
        Else
            rot = rot * (100 + th) / 100
            gruen = gruen * (100 + th) / 100
            blau = blau * (100 + th) / 100
        End If

        ' cmax and cmin are the largest and smallest channel after the lightness step.
        cmax = rot
        cmin = rot
        If gruen > cmax Then cmax = gruen
        If blau > cmax Then cmax = blau
        If gruen < cmin Then cmin = gruen
        If blau < cmin Then cmin = blau

        ' lum is the midpoint of cmax and cmin, rounded to nearest. Negative ts pulls each channel
        ' toward it, with -100 giving pure grey; positive ts pushes channels away. For example,
        ' 96, 0, 255 gives lum 128, and ts -50 turns the colour into 112, 64, 192.
        lum = Int(((cmax + cmin) * 255 + 255) / 510)
        rot = rot + (lum - rot) * ts / -100
        gruen = gruen + (lum - gruen) * ts / -100
        blau = blau + (lum - blau) * ts / -100

        ' Positive ts can push a channel past 255, which is capped here.
        If rot > 255 Then rot = 255
        If gruen > 255 Then gruen = 255
        If blau > 255 Then blau = 255

        Return Color.FromArgb(255, rot, gruen, blau)
    End Function

    Private Sub HCheckSkyOben_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckSkyOben.CheckedChanged
        Hsetvalues()
    End Sub
    Private Sub HCheckSkyFarb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckSkyFarb.CheckedChanged
        Hsetvalues()
    End Sub

    ''' <summary>
    ''' Keeps TrackBar2 at least 10 below TrackBar1. The lower gradient row then stays about 10 rows
    ''' under the upper one, and himmelfarb's blend span sp stays positive.
    ''' </summary>
    Private Sub HTrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        If TrackBar2.Value > TrackBar1.Value - 10 Then TrackBar2.Value = TrackBar1.Value - 10
        Hsetvalues()
    End Sub
    ''' <summary>
    ''' The mirror rule: dragging TrackBar2 up pushes TrackBar1 along with it.
    ''' </summary>
    Private Sub HTrackBar2_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar2.Scroll
        If TrackBar1.Value < TrackBar2.Value + 10 Then TrackBar1.Value = TrackBar2.Value + 10
        Hsetvalues()
    End Sub
    Private Sub HTrackBar3_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar3.Scroll
        Hsetvalues()
    End Sub
    ''' <summary>
    ''' Copies the sky panel's controls into the shared himmel record. Rows are stored as
    ''' thousandths of the height measured from the top, so himmelfarb can scale them to whatever
    ''' bitmap it draws into. For example, ph 400 and TrackBar3 at 300 give eh 250. An unchecked
    ''' option stores -1, which himmelfarb turns into a row of 0 or less and skips. Either checked
    ''' option enables reset and save and marks the state as changed.
    ''' </summary>
    Public Sub Hsetvalues()
        If CheckSkyOben.Checked Then
            himmel.eh = (ph - TrackBar3.Value) * 1000 / ph
            Button20.Enabled = True
            Button29.Enabled = True
            Flag.change = "CHAN"
        Else
            himmel.eh = -1
        End If

        If CheckSkyFarb.Checked Then                                                            'farbverlauf
            himmel.ho = (ph - TrackBar1.Value) * 1000 / ph
            himmel.hu = (ph - TrackBar2.Value) * 1000 / ph
            himmel.fo = skyo
            himmel.fu = skyu

            Button20.Enabled = True                                                        'button reset  enabled
            Button29.Enabled = True                                                        ' button save enabled
            Flag.change = "CHAN"
        Else                                                                 'keine konvertierung
            himmel.ho = -1
            himmel.hu = -1
        End If
        aktstatus()
        Display2()
    End Sub

    ''' <summary>
    ''' Opens the picker for the upper sky colour, with the blue trackbars preset to match the
    ''' current colour. Flag.movehv becomes O, so the next click on Foto2 or PictureBlau sets skyo.
    ''' The ? on the label marks the pending pick until buttoncolcorr restores the text.
    ''' </summary>
    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click
        GuessHimmel(Button23.BackColor)
        Flag.movehv = "O"
        Foto2.Cursor = Cursors.Cross
        BlauPanel.Visible = True
        Button23.Text = Button23.Text + "?"
        ShowBlau()
    End Sub
    ''' <summary>
    ''' Same as Button23_Click, for the lower colour skyu with mode U.
    ''' </summary>
    Private Sub Button24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button24.Click
        GuessHimmel(Button24.BackColor)
        Flag.movehv = "U"
        Foto2.Cursor = Cursors.Cross
        BlauPanel.Visible = True
        Button24.Text = Button24.Text + "?"
        ShowBlau()
    End Sub

    ''' <summary>
    ''' Takes the clicked pixel of WorkMap(9), the preview currently shown, as the colour for the
    ''' pending mode. The colour therefore includes any gradient or guide line drawn there. The mode
    ''' is cleared after one pick.
    ''' </summary>
    Private Sub Foto2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Foto2.MouseDown
        If fo = "" Then Exit Sub
        If Flag.movehv = "" Then Exit Sub

        If Flag.movehv = "O" Then                                                       ' oberer Himmel
            skyo = WorkMap(9).GetPixel(e.X, e.Y)
            Button23.BackColor = skyo
            Flag.movehv = ""
            Foto2.Cursor = Cursors.Default
        End If

        If Flag.movehv = "U" Then                                                       ' unterer Himmel
            skyu = WorkMap(9).GetPixel(e.X, e.Y)
            Button24.BackColor = skyu
            Flag.movehv = ""
            Foto2.Cursor = Cursors.Default
        End If
        ' Hsetvalues copies the new colour into himmel only while CheckSkyFarb is checked.
        buttoncolcorr()
        BlauPanel.Visible = False
        Hsetvalues()
        Display2()
    End Sub

    Private Sub TrackBlauTon_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBlauTon.Scroll
        ShowBlau()
    End Sub
    Private Sub TrackBlauHell_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBlauHell.Scroll
        ShowBlau()
    End Sub
    Private Sub TrackBlauSatt_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBlauSatt.Scroll
        ShowBlau()
    End Sub
    ''' <summary>
    ''' Accepts the colour mixed from the blue trackbars instead of an image pixel. With no pick
    ''' pending, it still restores the labels, hides the panel and redraws.
    ''' </summary>
    Private Sub PictureBlau_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBlau.MouseDown
        If Flag.movehv = "O" Then                                                       ' oberer Himmel
            skyo = MixBlau()
            Button23.BackColor = skyo
            Flag.movehv = ""
            Foto2.Cursor = Cursors.Default
        End If
        If Flag.movehv = "U" Then                                                       ' unterer Himmel
            skyu = MixBlau()
            Button24.BackColor = skyu
            Flag.movehv = ""
            Foto2.Cursor = Cursors.Default
        End If
        buttoncolcorr()
        BlauPanel.Visible = False
        Hsetvalues()
        Display2()
    End Sub
    Public Function MixBlau() As Color
        MixBlau = hls2rgb("H", TrackBlauTon.Value, TrackBlauHell.Value, TrackBlauSatt.Value)
    End Function
    Public Sub ShowBlau()
        ' A new bitmap is made on every call and filled with the mixed colour; the one it replaces
        ' is released.
        Dim bild As New Bitmap(PictureBlau.Width, PictureBlau.Height)

        Using g As Graphics = Graphics.FromImage(bild)
            g.Clear(MixBlau())
            g.Flush()
        End Using
        If PictureBlau.Image IsNot Nothing Then PictureBlau.Image.Dispose()
        PictureBlau.Image = bild
    End Sub

    ''' <summary>
    ''' Applies the current gradient: the trackbar rows and colours go into himmel, and himmelfarb
    ''' renders WorkMap(wmapz - 1) into WorkMap(wmapz). The form is disabled with a wait cursor
    ''' meanwhile. The render is skipped if Flag.busy is already held. himmel.eh keeps whatever
    ''' Hsetvalues last set.
    ''' </summary>
    Private Sub Hfaerben()
        If fo = "" Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Me.Enabled = False
        himmel.ho = (ph - TrackBar1.Value) * 1000 / ph
        himmel.hu = (ph - TrackBar2.Value) * 1000 / ph
        himmel.fo = skyo
        himmel.fu = skyu

        If Not Flag.busy Then
            Flag.busy = True
            himmelfarb(WorkMap(wmapz - 1), WorkMap(wmapz))
            Display2()
            Flag.busy = False
        End If

        Me.Cursor = Cursors.Default
        Me.Enabled = True
        Flag.change = "CHAN"
        aktstatus()
        Button20.Enabled = True                                                        'button reset  enabled
        Button29.Enabled = True                                                        ' button save enabled
        aktstatus()
    End Sub

    ''' <summary>
    ''' Renders Orig into Ziel using the himmel settings, in up to three passes. First it makes a
    ''' plain copy. If the fill row is positive, it paints each column from the top down to row ey
    ''' in that column's own colour at ey. If the upper gradient row is positive, it draws a
    ''' gradient over rows 0 to oy, then a fade into the image below.
    ''' </summary>
    Private Sub himmelfarb(ByVal Orig As Bitmap, ByVal Ziel As Bitmap)
        Dim irot, igruen, iblau As Integer
        Dim urot, ugruen, ublau As Integer
        Dim p As Single
        Dim out As Color
        Dim xr, xg, xb As Integer
        Dim xbreit As Integer               'breite
        Dim ygrad As Integer                'BildHöhe 180 Grad
        Dim oy As Integer                   ' Ypos oberer Himmel
        Dim uy As Integer                   ' Ypos Unterer Himmel
        Dim ey As Integer                   ' Ypos EckStange
        Dim zz, sp, x, y, j As Integer

        xbreit = Ziel.Width
        ygrad = Ziel.Height
        ' Thousandths become rows of Ziel: 250 on a 400-row bitmap is row 100. A disabled option's
        ' -1 becomes 0 or below.
        oy = himmel.ho * ygrad / 1000                    'pixel oberer Himmel
        uy = himmel.hu * ygrad / 1000                    'pixel unterer Himmel
        ey = himmel.eh * ygrad / 1000                    'pixel Eck
        If fo = "" Then Exit Sub
        ' Clamping uy keeps the fade loop's last row inside the bitmap.
        If uy > ygrad - 1 Then uy = ygrad - 1

        xr = himmel.fo.R
        xg = himmel.fo.G
        xb = himmel.fo.B
        urot = himmel.fu.R
        ugruen = himmel.fu.G
        ublau = himmel.fu.B
        sp = uy - oy                                                 'spanne

        Using g As Graphics = Graphics.FromImage(Ziel)
            g.DrawImage(Orig, 0, 0)
            g.Flush(CType(-1, FlushIntention))
        End Using

        If ey > 0 Then                                               'eckstange
            Using g As Graphics = Graphics.FromImage(Ziel)
                For x = 0 To xbreit - 1
                    ' The pen colour is read from Ziel after the copy, so each column is filled
                    ' with its own image pixel at row ey.
                    Using p1 As New Pen(Ziel.GetPixel(x, ey))
                        g.DrawLine(p1, x, 0, x, ey)
                    End Using
                Next
                g.Flush(CType(-1, FlushIntention))
            End Using
        End If

        If oy > 0 Then                                              ' oberer teil
            Using g As Graphics = Graphics.FromImage(Ziel)
                ' p runs from 0 at row 0 to 1 at row oy, so row 0 gets fo and row oy gets fu. For
                ' example, fo red 200, fu red 100 and oy 50 give 150 at row 25.
                For j = 0 To oy
                    p = j / oy
                    irot = xr + (urot - xr) * p
                    igruen = xg + (ugruen - xg) * p
                    iblau = xb + (ublau - xb) * p
                    Using p2 As New Pen(Color.FromArgb(255, irot, igruen, iblau))
                        g.DrawLine(p2, 0, j, xbreit, j)
                    End Using
                Next
                g.Flush(CType(-1, FlushIntention))
            End Using

            ' Rows oy to uy - 1 fade from fu into the original pixels: zz 0 is pure fu, and row uy
            ' (zz = sp) would stay unchanged, so with uy = oy no row is blended. GetPixel and
            ' SetPixel per pixel make this the slow part.
            For zz = 0 To sp - 1
                y = oy + zz
                For x = 0 To xbreit - 1
                    out = Ziel.GetPixel(x, y)
                    irot = out.R
                    igruen = out.G
                    iblau = out.B
                    ' With sp 20 and zz 5, the row keeps a quarter of the image: fu 100 and pixel
                    ' 200 give 75 + 50 = 125.
                    irot = urot * (sp - zz) / sp + (irot * zz) / sp
                    igruen = ugruen * (sp - zz) / sp + (igruen * zz) / sp
                    iblau = ublau * (sp - zz) / sp + (iblau * zz) / sp
                    Ziel.SetPixel(x, y, Color.FromArgb(255, irot, igruen, iblau))
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Saves the sky step as an H entry in history(wmapz) and records wmapz in history(0).ro. It
    ''' then renders WorkMap(wmapz - 1) into WorkMap(wmapz), so the working map matches the saved
    ''' settings. Save stays disabled until Hsetvalues or Hfaerben enables it again.
    ''' </summary>
    Private Sub Button29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button29.Click
        ' save in history
        history(wmapz).td = "H"                                             'hintergrundfarben
        history(wmapz).co = himmel.ho
        history(wmapz).cu = himmel.hu
        history(wmapz).fo = himmel.fo
        history(wmapz).fu = himmel.fu
        history(wmapz).he = himmel.eh
        history(0).ro = wmapz
        himmelfarb(WorkMap(wmapz - 1), WorkMap(wmapz))
        Button29.Enabled = False
        Flag.change = "SAVE"
        aktstatus()
        Flag.conv = 2
    End Sub

    ''' <summary>
    ''' Chooses white or black text by each colour button's HSL brightness (0 to 1), so the label
    ''' stays readable. It then reloads the four labels from msg, which also removes the ? added
    ''' while a pick is pending.
    ''' </summary>
    Public Sub buttoncolcorr()
        If Button23.BackColor.GetBrightness < 0.5 Then
            Button23.ForeColor = Color.White
        Else
            Button23.ForeColor = Color.Black
        End If
        If Button24.BackColor.GetBrightness < 0.5 Then
            Button24.ForeColor = Color.White
        Else
            Button24.ForeColor = Color.Black
        End If
        If Button53.BackColor.GetBrightness < 0.5 Then
            Button53.ForeColor = Color.White
        Else
            Button53.ForeColor = Color.Black
        End If
        If Button54.BackColor.GetBrightness < 0.5 Then
            Button54.ForeColor = Color.White
        Else
            Button54.ForeColor = Color.Black
        End If
        Button23.Text = msg(61, lang)
        Button24.Text = msg(62, lang)
        Button53.Text = msg(91, lang)
        Button54.Text = msg(92, lang)
    End Sub
#End Region

#Region "Panel3 Erdfarben"
    ''' <summary>
    ''' Ground counterpart of Reset2: colours from erdo and erdu, guides to 100, 150 and 50, both
    ''' options off. It writes -1 into the same himmel fields the sky panel uses, so either reset
    ''' clears both panels' pending settings.
    ''' </summary>
    Public Sub Reset3()
        eartho = erdo
        earthu = erdu
        Button53.BackColor = eartho
        Button54.BackColor = earthu
        buttoncolcorr()
        Button50.Enabled = False
        Button59.Enabled = False
        CheckEarthUnten.Checked = False
        CheckEarthFarb.Checked = False
        TrackBar7.Value = 100
        TrackBar8.Value = 150
        TrackBar9.Value = 50
        himmel.ho = -1
        himmel.hu = -1
        himmel.eh = -1
        Reset()
        Display3()
    End Sub

    ''' <summary>
    ''' Same as Display2 for the ground: erdfarb renders into WorkMap(9), magenta marks TrackBar9
    ''' and TrackBar8, green marks TrackBar7, and the result goes to Foto3.
    ''' </summary>
    Public Sub Display3()
        Dim b As Integer
        If fo = "" Then Exit Sub
        erdfarb(WorkMap(wmapz), WorkMap(9))
        Using g As Graphics = Graphics.FromImage(WorkMap(9))
            b = ph - TrackBar9.Value
            g.DrawLine(Pens.Magenta, 0, b, pw, b)
            b = ph - TrackBar8.Value
            g.DrawLine(Pens.Magenta, 0, b, pw, b)
            b = ph - TrackBar7.Value
            g.DrawLine(Pens.ForestGreen, 0, b, pw, b)
            g.Flush(CType(-1, FlushIntention))
        End Using
        Foto3.Image = WorkMap(9)
        aktstatus()
    End Sub
    ''' <summary>
    ''' Finds the ground edge by scanning rows upward from the bottom, with the same dark test as
    ''' Button25_Click. At the first clean row yd, the fill line goes to row yd + 1 and the two
    ''' gradient lines to 2 and 52 rows above that. For example, yd 350 gives rows 351, 349 and 299.
    ''' Setting yd to 0 ends the loop after the decrement.
    ''' </summary>
    Private Sub Button55_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button55.Click
        Dim summe As Integer
        Dim out As Color
        Dim xd, yd, x As Integer
        erdfarb(WorkMap(wmapz), WorkMap(9))
        yd = ph - 1
        Do
            xd = 0
            x = 0
            Do
                out = WorkMap(9).GetPixel(x, yd)
                summe = 0 + out.R + out.G + out.B
                If summe < 200 Then                                   ' schwarz
                    xd = 1
                    x = pw
                End If
                x = x + 1
            Loop While x <= pw - 1
            If (yd < 3) Or (yd > 398) Then xd = 1
            If xd = 0 Then
                TrackBar7.Value = ph - (yd + 1)
                TrackBar9.Value = TrackBar7.Value + 2
                TrackBar8.Value = TrackBar9.Value + 50
                yd = 0
            End If
            yd = yd + -1
        Loop While yd >= 0
        Display3()
    End Sub
    Private Sub Button50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button50.Click
        Reset3()
    End Sub
    Private Sub CheckEarthUnten_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckEarthUnten.CheckedChanged
        Esetvalues()
    End Sub
    Private Sub CheckEarthFarb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckEarthFarb.CheckedChanged
        Esetvalues()
    End Sub

    Private Sub TrackBar7_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar7.Scroll
        Esetvalues()
    End Sub
    ''' <summary>
    ''' Keeps TrackBar9 at least 10 below TrackBar8, so the band stays about 10 rows tall.
    ''' </summary>
    Private Sub TrackBar8_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar8.Scroll
        If TrackBar9.Value > TrackBar8.Value - 10 Then TrackBar9.Value = TrackBar8.Value - 10
        Esetvalues()
    End Sub
    ''' <summary>
    ''' The mirror rule: raising TrackBar9 pushes TrackBar8 up with it.
    ''' </summary>
    Private Sub TrackBar9_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar9.Scroll
        If TrackBar8.Value < TrackBar9.Value + 10 Then TrackBar8.Value = TrackBar9.Value + 10
        Esetvalues()
    End Sub
    ''' <summary>
    ''' Ground counterpart of Hsetvalues, writing into the same himmel record. TrackBar7 sets eh,
    ''' and TrackBar8 and TrackBar9 set the band. The band colours come from erdo and erdu.
    ''' </summary>
    Public Sub Esetvalues()
        If CheckEarthUnten.Checked Then
            himmel.eh = (ph - TrackBar7.Value) * 1000 / ph
            Button50.Enabled = True
            Button59.Enabled = True
            Flag.change = "CHAN"
        Else
            himmel.eh = -1
        End If

        If CheckEarthFarb.Checked Then                                                            'farbverlauf
            himmel.ho = (ph - TrackBar8.Value) * 1000 / ph
            himmel.hu = (ph - TrackBar9.Value) * 1000 / ph
            himmel.fo = erdo
            himmel.fu = erdu

            Button50.Enabled = True                                                        'button reset  enabled
            Button59.Enabled = True                                                        ' button save enabled
            Flag.change = "CHAN"
        Else                                                                 'keine konvertierung
            himmel.ho = -1
            himmel.hu = -1
        End If
        aktstatus()
        Display3()
    End Sub


    ''' <summary>
    ''' Starts a pick for the upper ground colour with Flag.movehv set to O, the same value the sky
    ''' picker for skyo uses.
    ''' </summary>
    Private Sub Button53_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button53.Click
        GuessGrund(Button53.BackColor)
        Flag.movehv = "O"
        Foto3.Cursor = Cursors.Cross
        BraunPanel.Visible = True
        Button53.Text = Button53.Text + "?"
        ShowBraun()
    End Sub
#End Region

End Class
