' Implements two image tools on the form: a ground fill that paints a vertical colour gradient
' over the lower part of the picture, and a global colour correction. Both tools read
' WorkMap(wmapz - 1) and write WorkMap(wmapz), and both do nothing while fo is empty. For the
' ground fill, Flag.movehv marks a pending pick ("O" upper colour, "U" lower colour), which is
' completed by a click in Foto3 or in the hue/lightness/saturation preview. Efaerben and Button59
' then pass the heights and colours held in himmel to erdfarb. For the colour correction, the
' slider handlers fill vaeri, and Display4 has faerbe redraw the picture through one combined GDI+
' ColorMatrix plus gamma.
Option Explicit On
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D

Partial Public Class MiriDex
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
#End Region


    ''' <summary>
    ''' Starts a pick of the lower ground colour: the sliders are preset from the button's current
    ''' colour, and movehv "U" routes the next click in Foto3 or PictureBraun to erdu.
    ''' </summary>
    Private Sub Button54_Click(sender As Object, e As System.EventArgs) Handles Button54.Click
        GuessGrund(Button54.BackColor)

        Flag.movehv = "U"
        Foto3.Cursor = Cursors.Cross
        BraunPanel.Visible = True
        Button54.Text = Button54.Text & "?"
        ShowBraun()
    End Sub
    ''' <summary>
    ''' Brute-force search over every slider combination for an hls2rgb colour within 1 of co in
    ''' each channel. The first match sets the sliders; with no match the sliders keep their values.
    ''' The cost is the product of the three slider ranges.
    ''' </summary>
    Sub GuessGrund(co As Color)
        Dim a As Color
        For t As Integer = TrackBraunTon.Minimum To TrackBraunTon.Maximum
            For h As Integer = TrackBraunHell.Minimum To TrackBraunHell.Maximum
                For s As Integer = TrackBraunSatt.Minimum To TrackBraunSatt.Maximum
                    a = hls2rgb("E", t, h, s)
                    ' The leading 0 makes each difference an Integer, so it can go negative
                    ' without Byte overflow.
                    If Math.Abs(0 + a.R - co.R) < 2 And Math.Abs(0 + a.G - co.G) < 2 And Math.Abs(0 + a.B - co.B) < 2 Then

                        ' The hue slider is stored reversed, as MixBraun reads it: for t = 20 the
                        ' slider gets 339, and MixBraun gives 359 - 339 = 20.
                        TrackBraunTon.Value = 359 - t
                        TrackBraunHell.Value = h
                        TrackBraunSatt.Value = s
                        ' Pushing all three loop variables past their maxima ends every loop after
                        ' the first match.
                        t = 999 : h = 999 : s = 999
                    End If
                Next s
            Next h
        Next t
    End Sub
    ''' <summary>
    ''' Completes a pending pick from the picture: the mouse coordinates are used directly as pixel
    ''' coordinates in WorkMap(9). Without a picture or a pending pick nothing else runs.
    ''' </summary>
    Private Sub Foto3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Foto3.MouseDown
            If fo = "" Then Exit Sub
            If Flag.movehv = "" Then Exit Sub
            If Flag.movehv = "O" Then
                erdo = WorkMap(9).GetPixel(e.X, e.Y)
                Button53.BackColor = erdo
                Flag.movehv = ""
                Foto3.Cursor = Cursors.Default
            End If
            ' The "O" branch clears movehv first, so one click never sets both colours.
            If Flag.movehv = "U" Then
                erdu = WorkMap(9).GetPixel(e.X, e.Y)
                Button54.BackColor = erdu
                Flag.movehv = ""
                Foto3.Cursor = Cursors.Default
            End If
            buttoncolcorr()
            BraunPanel.Visible = False
            Esetvalues()
            Display3()
    End Sub

    Private Sub TrackBraunTon_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBraunTon.Scroll
        ShowBraun()
    End Sub
    Private Sub TrackBraunHell_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBraunHell.Scroll
        ShowBraun()
    End Sub
    Private Sub TrackBraunSatt_Scroll(sender As Object, e As System.EventArgs) Handles TrackBraunSatt.Scroll
        ShowBraun()
    End Sub
    ''' <summary>
    ''' Completes a pending pick with the slider colour. Unlike Foto3_MouseDown, this checks neither
    ''' fo nor an empty movehv, so the panel is hidden and the display refreshed even when no pick
    ''' is pending.
    ''' </summary>
    Private Sub PictureBraun_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBraun.MouseDown
            If Flag.movehv = "O" Then
                erdo = MixBraun()
                Button53.BackColor = erdo
                Flag.movehv = ""
                Foto3.Cursor = Cursors.Default
            End If
            If Flag.movehv = "U" Then
                erdu = MixBraun()
                Button54.BackColor = erdu
                Flag.movehv = ""
                Foto3.Cursor = Cursors.Default
            End If
            buttoncolcorr()
            BraunPanel.Visible = False
            Esetvalues()
            Display3()
    End Sub
    Function MixBraun() As Color
        Return hls2rgb("E", 359 - TrackBraunTon.Value, TrackBraunHell.Value, TrackBraunSatt.Value)
    End Function

    ''' <summary>
    ''' The old preview image is disposed before being replaced, so repeated slider scrolls do not
    ''' accumulate undisposed bitmaps.
    ''' </summary>
    Sub ShowBraun()
        Dim bild As New Bitmap(PictureBraun.Width, PictureBraun.Height)
        Dim farbe As Color = MixBraun()
        Using g As Graphics = Graphics.FromImage(bild)
            g.Clear(farbe) : g.Flush()
        End Using
        If PictureBraun.Image IsNot Nothing Then PictureBraun.Image.Dispose()
        PictureBraun.Image = bild
    End Sub
    ''' <summary>
    ''' Converts the TrackBar8/9 positions into per-mille heights measured from the top. For
    ''' example, with ph = 500 and a value of 400, the height is (500 - 400) * 1000 / 500 = 200.
    ''' Flag.busy keeps a re-entrant call from rendering twice, and the form stays disabled while
    ''' rendering.
    ''' </summary>
    Private Sub Efaerben()
        If fo = "" Then Exit Sub
        Cursor = Cursors.WaitCursor
        Enabled = False
        himmel.ho = (ph - TrackBar8.Value) * 1000 / ph
        himmel.hu = (ph - TrackBar9.Value) * 1000 / ph
        himmel.fo = erdo
        himmel.fu = erdu
        If Not Flag.busy Then
            Flag.busy = True
            erdfarb(WorkMap(wmapz - 1), WorkMap(wmapz))
            Display3()
            Flag.busy = False
        End If
        Cursor = Cursors.Default
        Enabled = True
        Flag.change = "CHAN"
        aktstatus()
        Button50.Enabled = True
        Button59.Enabled = True
        aktstatus()
    End Sub
    ''' <summary>
    ''' Heights in himmel are per mille of the image height. With hoch = 800, ho = 250 becomes row
    ''' 200. The division yields a Double, which is rounded to the nearest Integer on assignment.
    ''' </summary>
    Private Sub erdfarb(ByVal Orig As Bitmap, ByVal Ziel As Bitmap)
        Dim b, ir, ig, ib, br, bl, bg, ru, gu, bu As Integer, fraction As Single
        Dim farbe As Color
        Dim z, s, ho, hu, eh, breit, hoch As Integer
        breit = Ziel.Width : hoch = Ziel.Height
        ho = himmel.ho * hoch / 1000
        hu = himmel.hu * hoch / 1000 : eh = himmel.eh * hoch / 1000
        If fo = "" Then Exit Sub
        If hu > hoch - 1 Then hu = hoch - 1
        br = himmel.fo.R : bg = himmel.fo.G : bl = himmel.fo.B
        ru = himmel.fu.R : gu = himmel.fu.G : bu = himmel.fu.B
        ' Copying the source first means all later steps change only Ziel, so Orig stays available
        ' for re-rendering.
        Using g As Graphics = Graphics.FromImage(Ziel)
            g.DrawImage(Orig, 0, 0)
            g.Flush(CType(-1, FlushIntention))
        End Using
        ' Each column's pixel at row eh is repeated down to the bottom row, replacing everything
        ' below eh. eh is not clamped here.
        If eh > 0 Then
            Using m As Graphics = Graphics.FromImage(Ziel)
                For z = 0 To breit - 1
                    Using p1 As New Pen(Ziel.GetPixel(z, eh))
                        m.DrawLine(p1, z, eh, z, hoch - 1)
                    End Using
                Next z
                m.Flush(CType(-1, FlushIntention))
            End Using

        End If
        If ho > 0 Then
            Using id As Graphics = Graphics.FromImage(Ziel)
                ' Gradient from fo at row hu to fu at the bottom row; where hu is the bottom row it
                ' is fo.
                s = hoch - 1 - hu
                For z = 0 To s
                    ' fraction stays 0 when s is 0. With hoch = 800 and hu = 600, s = 199: row 600
                    ' gets fo, and row 799 (z = 199) gets fu.
                    If s > 0 Then fraction = z / s
                    ir = CInt(br + (ru - br) * fraction)
                    ig = CInt(bg + (gu - bg) * fraction)
                    ib = CInt(bl + (bu - bl) * fraction)
                    Using p2 As New Pen(Drawing.Color.FromArgb(255, ir, ig, ib))
                        ' The line runs to x = breit so the full width is covered.
                        id.DrawLine(p2, 0, z + hu, breit, z + hu)
                    End Using
                Next z
                id.Flush(CType(-1, FlushIntention))
            End Using
            ' Blends rows ho to hu - 1 from the unchanged picture to fo, so the gradient starts at
            ' hu, which already holds fo, without a seam. If hu is not below ho, no row is blended.
            s = hu - ho
            ' Example: with ho = 200 and hu = 600, s = 400. Row 300 has z = 100 and so gets 25 %
            ' fo and 75 % of the existing pixel. This uses per-pixel GetPixel/SetPixel.
            For z = 0 To s - 1
                b = ho + z
                For x As Integer = 0 To breit - 1
                    farbe = Ziel.GetPixel(x, b)
                    ir = farbe.R : ig = farbe.G : ib = farbe.B
                    ir = CInt(br * z / s + (ir * (s - z) / s))
                    ig = CInt(bg * z / s + (ig * (s - z) / s))
                    ib = CInt(bl * z / s + (ib * (s - z) / s))
                    Ziel.SetPixel(x, b, Color.FromArgb(255, ir, ig, ib))
                Next x
            Next z
        End If
    End Sub
    Private Sub Button59_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button59.Click
        ' Records the ground-fill settings under type "G" in entry wmapz, and stores wmapz in
        ' history(0).ro.
        history(wmapz).td = "G"
        history(wmapz).co = himmel.ho : history(wmapz).cu = himmel.hu
        history(wmapz).fo = himmel.fo : history(wmapz).fu = himmel.fu
        history(wmapz).he = himmel.eh : history(0).ro = wmapz
        ' Re-renders so that WorkMap(wmapz) matches exactly what was just recorded. Button59 stays
        ' disabled until Efaerben enables it again.
        erdfarb(WorkMap(wmapz - 1), WorkMap(wmapz))
        Button59.Enabled = False
        Flag.change = "SAVE"
        aktstatus()
        Flag.conv = 2
    End Sub
    ''' <summary>
    ''' Returns every slider to 0 and every factor in vaeri to its neutral value (scales 1,
    ''' brightness 0, gamma 1), so the following Display4 redraws the picture unchanged.
    ''' </summary>
    Sub Reset4()
        TrackR.Value = 0
        TrackG.Value = 0
        TrackB.Value = 0
        TrackS.Value = 0
        TrackH.Value = 0
        TrackK.Value = 0
        TrackGam.Value = 0
        ToolTip1.SetToolTip(TrackR, msg(51, lang))
        ToolTip2.SetToolTip(TrackG, msg(52, lang))
        ToolTip3.SetToolTip(TrackB, msg(53, lang))
        ToolTip4.SetToolTip(TrackS, msg(54, lang))
        ToolTip5.SetToolTip(TrackH, msg(55, lang))
        ToolTip6.SetToolTip(TrackK, msg(56, lang))
        ToolTip7.SetToolTip(TrackGam, msg(57, lang))
        vaeri.ro = 1 : vaeri.gr = 1 : vaeri.bl = 1 : vaeri.he = 0
        vaeri.ko = 1 : vaeri.sa = 1 : vaeri.ga = 1
        Button30.Enabled = False : Button39.Enabled = False
        Reset() : Display4()
    End Sub
    ''' <summary>
    ''' Always rebuilds from the previous work map, so successive slider moves replace each other
    ''' instead of compounding.
    ''' </summary>
    Sub Display4()
        If fo = "" Then Exit Sub
        faerbe(WorkMap(wmapz - 1), WorkMap(wmapz))
        Foto4.Image = WorkMap(wmapz)
        aktstatus()
    End Sub
    ''' <summary>
    ''' GDI+ multiplies each pixel as the row vector [R G B A 1] by the matrix. maxbild1 scales the
    ''' channels, and maxmaske applies saturation, contrast and brightness. Their product does both
    ''' in one DrawImage pass, with gamma applied by the same ImageAttributes.
    ''' </summary>
    Private Sub faerbe(ByVal Orig As Bitmap, ByVal Ziel As Bitmap)
        Dim breit, hoch As Integer
        breit = Ziel.Width : hoch = Ziel.Height
        Dim attribute As New ImageAttributes
        Dim rotscal, grunscal, blauscal, farbhell, farbkont, farbsatt, farbgam As Single
        Dim tmpc1, tmpc2, tmpc3 As Single, tmplum As Single
        Dim maxbild1, maxmaske As ColorMatrix
        Dim rexcl As New Rectangle(0, 0, breit, hoch)
        If fo = "" Then Exit Sub
        rotscal = vaeri.ro : grunscal = vaeri.gr : blauscal = vaeri.bl
        farbhell = vaeri.he : farbkont = vaeri.ko : farbsatt = vaeri.sa
        farbgam = vaeri.ga
        ' The offset keeps mid-grey fixed under contrast k: 0.5 * k + (1 - k) / 2 = 0.5. For
        ' example, k = 2 gives 1 - 0.5 = 0.5.
        tmplum = (1.0 - farbkont) / 2
        ' The three weights sum to 1, so a grey pixel keeps its value at any saturation. At
        ' saturation 0, every channel becomes the weighted grey.
        tmpc1 = (1.0 - farbsatt) * 0.2734 : tmpc2 = (1.0 - farbsatt) * 0.6373
        tmpc3 = (1.0 - farbsatt) * 0.0893

        maxbild1 = New ColorMatrix(New Single()() {New Single() {rotscal, 0, 0, 0, 0}, New Single() {0, grunscal, 0, 0, 0}, New Single() {0, 0, blauscal, 0, 0}, New Single() {0, 0, 0, 1, 0}, New Single() {0, 0, 0, 0, 1}}) 'Farbanpassung
        maxmaske = New ColorMatrix(New Single()() {New Single() {farbkont * (tmpc1 + farbsatt), farbkont * tmpc1, farbkont * tmpc1, 0, 0}, New Single() {farbkont * tmpc2, farbkont * (tmpc2 + farbsatt), farbkont * tmpc2, 0, 0}, New Single() {farbkont * tmpc3, farbkont * tmpc3, farbkont * (tmpc3 + farbsatt), 0, 0}, New Single() {0, 0, 0, 1, 0}, New Single() {tmplum + farbhell, tmplum + farbhell, tmplum + farbhell, 0, 1}})
        maxbild1 = MatrixMultiply(maxbild1, maxmaske)
        attribute.SetColorMatrix(maxbild1) : attribute.SetGamma(farbgam)
        Dim zg0 As Graphics = Graphics.FromImage(Ziel)
        zg0.DrawImage(Orig, rexcl, 0, 0, breit, hoch, GraphicsUnit.Pixel, attribute)
        zg0.Flush() : zg0.Dispose() : attribute.Dispose()
    End Sub
    ''' <summary>
    ''' Plain 5x5 product. Under the row-vector convention, the result applies m1 first and then m2.
    ''' </summary>
    Public Function MatrixMultiply(m1 As ColorMatrix, m2 As ColorMatrix) As ColorMatrix

        Dim result As New ColorMatrix(New Single()() {New Single() {0, 0, 0, 0, 0}, New Single() {0, 0, 0, 0, 0}, New Single() {0, 0, 0, 0, 0}, New Single() {0, 0, 0, 0, 0}, New Single() {0, 0, 0, 0, 0}})
        For i As Integer = 0 To 4
            For j As Integer = 0 To 4
                Dim sum As Single = 0
                For k As Integer = 0 To 4
                    sum += m1(i, k) * m2(k, j)
                Next k
                result(i, j) = sum
            Next j
        Next i
        Return result

    End Function
    Private Sub Button30_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button30.Click
        Reset4()
    End Sub
    ''' <summary>
    ''' A slider value v becomes the channel factor 1 + v / 256: 64 gives 1.25, and -128 gives 0.5.
    ''' The tooltip shows the signed raw value, and the picture is re-rendered at once.
    ''' </summary>
    Private Sub TrackR_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackR.Scroll
        vaeri.ro = 1 + sender.value / 256
        Dim s As String = LTrim(Str(sender.Value))
        If sender.Value > 0 Then s = "+" & s
        ToolTip1.SetToolTip(TrackR, msg(51, lang) & " " & s)
        Button30.Enabled = True
        Button39.Enabled = True
        Flag.change = "CHAN"
        aktstatus()
        Display4()
    End Sub
    Private Sub TrackG_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackG.Scroll
        vaeri.gr = 1 + sender.value / 256
        Dim s As String = LTrim(Str(sender.Value))
        If sender.Value > 0 Then s = "+" & s
        ToolTip2.SetToolTip(TrackG, msg(52, lang) & " " & s)
        Button30.Enabled = True
        Button39.Enabled = True
        Flag.change = "CHAN"
        aktstatus()
        Display4()
    End Sub
    Private Sub TrackB_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackB.Scroll
        vaeri.bl = 1 + sender.value / 256
        Dim s As String = LTrim(Str(sender.Value))
        If sender.Value > 0 Then s = "+" & s
        ToolTip3.SetToolTip(TrackB, msg(53, lang) & " " & s)
        Button30.Enabled = True
        Button39.Enabled = True
        Flag.change = "CHAN"
        aktstatus()
        Display4()
    End Sub
    Private Sub TrackS_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackS.Scroll
        vaeri.sa = 1 + sender.value / 256
        Dim s As String = LTrim(Str(sender.Value))
        If sender.Value > 0 Then s = "+" & s
        ToolTip4.SetToolTip(TrackS, msg(54, lang) & " " & s)
        Button30.Enabled = True
        Button39.Enabled = True
        Flag.change = "CHAN"
        aktstatus()
        Display4()
    End Sub
    ''' <summary>
    ''' Brightness is additive rather than a factor: v / 256 goes into the matrix's last row and is
    ''' added to all three channels, so 32 adds 0.125.
    ''' </summary>
    Private Sub TrackH_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackH.Scroll
        vaeri.he = sender.value / 256
        Dim s As String = LTrim(Str(sender.Value))
        If sender.Value > 0 Then s = "+" & s
        ToolTip5.SetToolTip(TrackH, msg(55, lang) & " " & s)
        Button30.Enabled = True
        Button39.Enabled = True
        Flag.change = "CHAN"
        aktstatus()
        Display4()
    End Sub
    ''' <summary>
    ''' Positive values count double: 64 gives 1 + 128 / 256 = 1.5, while -64 gives 0.75.
    ''' </summary>
    Private Sub TrackK_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackK.Scroll
        If sender.value > 0 Then
            vaeri.ko = 1 + 2 * sender.value / 256
        Else
            vaeri.ko = 1 + sender.value / 256
        End If
        Dim s As String = LTrim(Str(sender.Value))
        If sender.Value > 0 Then s = "+" & s
        ToolTip6.SetToolTip(TrackK, msg(56, lang) & " " & s)
        Button30.Enabled = True
        Button39.Enabled = True
        Flag.change = "CHAN"
        aktstatus()
        Display4()
    End Sub
    ''' <summary>
    ''' The gamma passed to SetGamma follows the same 1 + v / 256 mapping, so 0 leaves gamma at 1.
    ''' </summary>
    Private Sub TrackGam_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackGam.Scroll
        vaeri.ga = 1 + sender.value / 256
        Dim s As String = LTrim(Str(sender.Value))
        If sender.Value > 0 Then s = "+" & s
        ToolTip7.SetToolTip(TrackGam, msg(57, lang) & " " & s)
        Button30.Enabled = True
        Button39.Enabled = True
        Flag.change = "CHAN"
        aktstatus()
        Display4()
    End Sub

End Class
