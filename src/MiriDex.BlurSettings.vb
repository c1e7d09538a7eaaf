' Fades the edge of a rectangular or elliptical region cut from an image and blends it back onto a
' target at several blur strengths. It also keeps the blur text fields in range, shows the
' working-bitmap status, and sets the step indicator. blur2 reads its fade width and pass limit
' from TextBox88 and TextBox89, scaled to the source image's height. Those fields are clamped by
' their LostFocus handlers and checked by CheckSettings. nextbitmap copies the current working
' bitmap into the next slot, then calls aktstatus to refresh the status text.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Resources
Imports System.Runtime.InteropServices.Marshal

Partial Public Class MiriDex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row enr of blure gives the region: columns 1 and 2 are its centre in unscaled units, columns
    ''' 3 and 4 its half width and half height, and column 5 picks the rectangle shape when it is 1
    ''' and the ellipse otherwise.
    ''' </summary>
    Public Sub blur2(ByVal Orig As Bitmap, ByVal Ziel As Bitmap, ByVal enr As Integer)
        Dim m1 As Integer
        Dim m2 As Integer
        Dim map As Bitmap
        Dim density As Integer
        Dim currentColor As Color
        Dim alfa As Single
        Dim dx, dy As Integer
        Dim px, py As Integer
        Dim rp, gp, bp As Integer
        Dim attributes As ImageAttributes
        Dim tx, txw As Single
        Dim x1 As Integer
        Dim x2, y1 As Single
        Dim Skala As Integer
        Dim h As Single
        Dim r1, r2 As Integer
        Dim scale As Single

        ' Converts every field and blure value into Orig's pixel size. For example, with Orig 2000
        ' high and ph 1000, scale is 2, so a TextBox88 value of 40 gives x1 = 80. Assigning to
        ' Integer rounds each result.
        scale = Orig.Height / ph

        ' Skalierung zur Bildgröße  
        h = 1
        ' Anzahl der Skalierungen
        Skala = Val(TextBox89.Text) * scale
        ' Radius äuserer Ring
        x1 = Val(TextBox88.Text) * scale
        ' Radius innerer Ring
        '============================================================
        attributes = New ImageAttributes
        ' Skalierung prüfen
        dx = CInt(blure(enr, 1) * scale)
        dy = CInt(blure(enr, 2) * scale)
        m1 = CInt(blure(enr, 3) * scale)
        m2 = CInt(blure(enr, 4) * scale)
        ' Each side is twice the half size plus the fade width x1, so the shape and its fade band
        ' both fit, with the centre at (m1 + x1, m2 + x1).
        map = New Bitmap(2 * (m1 + x1), 2 * (m2 + x1), Imaging.PixelFormat.Format32bppArgb)
        ' Zwischenbild für Zurechtrücken im Rand-Bereich
        ' Bild einkopieren
        Using g As Graphics = Graphics.FromImage(map)
            ' Shifts Orig so that its point (dx, dy) lands on the map centre; parts of Orig
            ' outside the map are clipped.
            g.DrawImage(Orig, (m1 + x1) - dx, (m2 + x1) - dy)
            ' gebügeltes Original immer in der Mitte; Rand erfahrungsgemäß ausreichend
            g.Flush(CType(-1, System.Drawing.Drawing2D.FlushIntention))
        End Using
        ' Bild laden
        ' es wird über das alpha-Paket jeder Punkt auf seine Verwurslung geprüft,
        For py = 0 To map.Height - 1
            For px = 0 To map.Width - 1
                ' jeder Punkt, dann entsprechender alpha-Wert und Verrutschung
                rp = Math.Abs(CInt((x1 + m1) - px))
                ' rp and gp are the horizontal and vertical distances of this pixel from the map
                ' centre.
                gp = Math.Abs(CInt((x1 + m2) - py))
                ' In rectangle mode alpha starts at 1 and fades linearly across the x1 band. For
                ' example, with x1 = 40 and m1 = 100, px = 0 gives rp = 140 and r1 = 0, so alpha
                ' is 0; px = 40 gives r1 = 40, so alpha is 1.
                If blure(enr, 5) = 1 Then
                    r1 = Math.Abs(CInt(x1 - (rp - m1)))
                    r2 = Math.Abs(CInt(x1 - (gp - m2)))
                    alfa = 1
                    ' The side strips use r1 and the top and bottom strips use r2. The corner
                    ' tests come later so they override the strip values.
                    If px <= x1 And gp <= m2 Then
                        alfa = (r1 / x1)
                    End If
                    If px > (x1 + (2 * m1)) And gp <= m2 Then
                        alfa = (r1 / x1)
                    End If
                    If rp <= m1 And py <= x1 Then
                        alfa = (r2 / x1)
                    End If
                    If rp <= m1 And py >= (x1 + (2 * m2)) Then
                        alfa = (r2 / x1)
                    End If
                    ' In the corners the two linear fades multiply. At the outer corner the result
                    ' is 0, and halfway into the band on both axes it is 0.5 × 0.5 = 0.25.
                    If px <= x1 And py <= x1 Then
                        alfa = (r2 * r1) / ((x1 ^ 2))
                    End If
                    If px >= (x1 + (2 * m1)) And py < x1 Then
                        alfa = (r2 * r1) / ((x1 ^ 2))
                    End If
                    If px < x1 And py > x1 + (2 * m2) Then
                        alfa = (r2 * r1) / ((x1 ^ 2))
                    End If
                    If px > x1 + (2 * m1) And py > x1 + (2 * m2) Then
                        alfa = (r2 * r1) / ((x1 ^ 2))
                    End If
                    ' Caps alpha at 1, since the Abs in r1 and r2 can push a ratio above 1.
                    If alfa > 1 Then
                        alfa = 1
                    End If

                Else
                    ' Control
                    If ((m2 ^ 2) * (rp ^ 2)) + ((m1 ^ 2) * (gp ^ 2)) < ((m1 ^ 2) * (m2 ^ 2)) Then
                        ' The condition is the ellipse test (rp/m1)² + (gp/m2)² < 1, so points
                        ' inside the ellipse stay fully opaque.
                        alfa = 1
                    Else
                        ' Stretches y by m1/m2 so the ellipse becomes a circle of radius m1. It
                        ' then takes the point on that circle along the ray to the pixel, (x2,
                        ' txw), and scales y back by m2/m1 to get the ellipse point on the same
                        ' ray.
                        txw = (gp * m1) / m2
                        tx = Math.Sqrt((rp ^ 2) + (txw ^ 2))
                        x2 = (m1 * rp) / tx
                        txw = (txw * m1) / tx
                        ' ist das so richtig ?????
                        txw = (txw * m2) / m1
                        y1 = Math.Sqrt((rp ^ 2) + (gp ^ 2))
                        tx = Math.Sqrt((x2 ^ 2) + (txw ^ 2))
                        ' y1 und x2 sind graphisch entstanden, folgend ist jetzt mathematisch zu belegen
                        tx = Math.Abs(y1 - tx)
                        ' tx is the radial gap between the pixel and the ellipse edge, and alpha
                        ' falls linearly to 0 over x1. For example, with m1 = m2 = 40, x1 = 40 and
                        ' the pixel at rp = 60, gp = 0, the gap is 20 and alpha is 0.5.
                        If tx < x1 Then       '   Abstand zwischen 0 und x
                            alfa = 1 - (tx / x1) '   alpha-Wert bis x1
                        Else
                            alfa = 0
                        End If
                    End If
                End If
                '============================================================
                ' Pixel im Original auslesen
                currentColor = map.GetPixel(px, py)
                ' neue Pixelfarbe auf alter Farbe aufbauen
                rp = currentColor.R
                gp = currentColor.G
                bp = currentColor.B
                ' Keeps the pixel's RGB and replaces its alpha with the computed mask. Map pixels
                ' that Orig did not cover keep whatever RGB they already had.
                map.SetPixel(px, py,
                             Color.FromArgb(CInt(alfa * 255), rp, gp, bp))
            Next
        Next
        ' durch das gebügelte Bild gleiten
        px = dx - m1 - x1
        ' This is the Ziel position where the map's centre falls back on (dx, dy), which assumes
        ' Ziel uses Orig's coordinates.
        py = dy - m2 - x1
        ' From here dx and dy hold the map's width and height instead of the centre.
        dx = (2 * (m1 + x1))
        dy = (2 * (m2 + x1))
        ' density doubles each pass while it stays at or below Skala. With Skala = 3 only the
        ' factor-2 pass runs; with Skala = 9 the passes use 2, 4 and 8. The Do loop always runs at
        ' least one pass.
        density = 2
        Do
            ' This is an identity matrix, so drawing through attributes leaves the colours and
            ' alpha unchanged.
            Dim rn As New System.Drawing.Imaging.ColorMatrix(New Single()() _
                  {New Single() {1.0F, 0, 0, 0, 0},
                    New Single() {0, 1.0F, 0, 0, 0},
                    New Single() {0, 0, 1.0F, 0, 0},
                    New Single() {0, 0, 0, 1.0F, 0},
                    New Single() {0, 0, 0, 0, 1.0F}})
            ' ColorMatrix für zerhackstückeln einstellen
            attributes.SetColorMatrix(rn)
            ' Drawing bm back at full size blurs by the shrink factor.
            Dim rcziel As New Rectangle(px, py, dx, dy)
            ' dx/density is rounded to Integer, and bm is sized by the same rounding of map.Width,
            ' so rcbm stays inside bm.
            Dim rcbm As New Rectangle(0, 0, dx / density, dy / density)
            Dim bm As New Bitmap(map.Width / density, map.Height / density, Imaging.PixelFormat.Format32bppArgb)
            Using gfx As Graphics = Graphics.FromImage(bm)
                gfx.CompositingQuality = CompositingQuality.HighQuality
                gfx.InterpolationMode = InterpolationMode.HighQualityBicubic
                gfx.SmoothingMode = SmoothingMode.HighQuality
                gfx.Clear(Color.Transparent)
                ' zerhacken.....
                gfx.DrawImage(map, rcbm, 0, 0, dx, dy, GraphicsUnit.Pixel, attributes)
                gfx.Flush()
            End Using
            ' ....und wieder zusammensetzen, Zieltransparenz ist noch max
            Using g As Graphics = Graphics.FromImage(Ziel)
                g.CompositingQuality = CompositingQuality.HighQuality
                g.InterpolationMode = InterpolationMode.HighQualityBicubic
                g.SmoothingMode = SmoothingMode.HighQuality
                ' Stretches the small copy back over the same Ziel rectangle. Each pass blends
                ' over the previous ones according to the mask alpha, so coarser passes pile onto
                ' finer ones.
                g.DrawImage(bm, rcziel, rcbm, GraphicsUnit.Pixel)
                g.Flush(CType(-1, System.Drawing.Drawing2D.FlushIntention))
            End Using
            ' Zwischenbild bm freigeben
            bm.Dispose()
            density = density * 2
        Loop While density <= Skala
        ' The map and attributes are shared by all the passes, so they are released only after the
        ' loop ends.
        map.Dispose()
        attributes.Dispose()
    End Sub
    Sub nextbitmap()
        ' With fo empty nothing is copied and the counter stays unchanged.
        If fo = "" Then Exit Sub
        ' The counter is incremented before drawing, so WorkMap(wmapz - 1) is the previous bitmap
        ' and the copy goes into the new slot, scaled to pw by ph.
        wmapz += 1
        Using g As Graphics = Graphics.FromImage(WorkMap(wmapz))
            ' denn Bitmap neu aufbauen
            g.DrawImage(WorkMap(wmapz - 1), 0, 0, pw, ph)
        End Using
        ' A fresh copy counts as unchanged, so the change flag is cleared before the status is
        ' rebuilt.
        Flag.change = ""
        aktstatus()
    End Sub
    Sub aktstatus()
        Dim m1 As String
        ' Str puts a leading space before a non-negative number, which gives text such as "Bitmap
        ' 3".
        m1 = "Bitmap" + Str(wmapz)
        ' Only the values "CHAN" and "SAVE" add a suffix; any other flag value leaves the plain
        ' bitmap number.
        If Flag.change = "CHAN" Then m1 += " (" + msg(73, lang) + ")"
        If Flag.change = "SAVE" Then m1 += " (" + msg(74, lang) + ")"
        StatusBitmap.Text = m1
    End Sub

    ''' <summary>
    ''' td is the current step: earlier steps get check in green, the current step gets ellipse in
    ''' blue, and later steps get cross in red. With 5 every step is checked, and any other value
    ''' leaves the indicators unchanged.
    ''' </summary>
    Sub todoset(ByVal td As Integer)
        Dim red, blue, green As System.Drawing.Color
        Dim cross, check, ellipse As String
        red = System.Drawing.Color.Red
        blue = System.Drawing.Color.Blue
        green = System.Drawing.Color.ForestGreen
        ellipse = "ï"
        cross = "û"
        check = "ü"
        Select Case td
            Case 1
                Todo1.ForeColor = blue
                Todo1.Text = ellipse
                Todo2.ForeColor = red
                Todo2.Text = cross
                Todo3.ForeColor = red
                Todo3.Text = cross
                Todo4.ForeColor = red
                Todo4.Text = cross
            Case 2
                Todo1.ForeColor = green
                Todo1.Text = check
                Todo2.ForeColor = blue
                Todo2.Text = ellipse
                Todo3.ForeColor = red
                Todo3.Text = cross
                Todo4.ForeColor = red
                Todo4.Text = cross
            Case 3
                Todo1.ForeColor = green
                Todo1.Text = check
                Todo2.ForeColor = green
                Todo2.Text = check
                Todo3.ForeColor = blue
                Todo3.Text = ellipse
                Todo4.ForeColor = red
                Todo4.Text = cross
            Case 4
                Todo1.ForeColor = green
                Todo1.Text = check
                Todo2.ForeColor = green
                Todo2.Text = check
                Todo3.ForeColor = green
                Todo3.Text = check
                Todo4.ForeColor = blue
                Todo4.Text = ellipse
            Case 5
                Todo1.ForeColor = green
                Todo1.Text = check
                Todo2.ForeColor = green
                Todo2.Text = check
                Todo3.ForeColor = green
                Todo3.Text = check
                Todo4.ForeColor = green
                Todo4.Text = check
        End Select
    End Sub
    Public Function CheckSettings() As Integer

        ' Val reads text that does not start with a number as 0, so such a field fails its lower
        ' bound.
        Dim fail As Integer = 0
        ' Returns 1 if any field is out of range, else 0: the ranges the LostFocus handlers keep.
        If Val(TextBox86.Text) < 4 Or Val(TextBox86.Text) > 200 Then fail = 1
        If Val(TextBox87.Text) < 4 Or Val(TextBox87.Text) > 200 Then fail = 1
        If Val(TextBox88.Text) < 1 Or Val(TextBox88.Text) > 200 Then fail = 1
        If Val(TextBox89.Text) < 1 Or Val(TextBox89.Text) > 9 Then fail = 1
        Return fail
    End Function

    Private Sub TextBox86_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox86.LostFocus
        ' Being on the last tab clears staytab, and a clamp below sets it to this field's number,
        ' 1, before focus returns here.
        If TabControl.SelectedIndex = TabControl.TabCount - 1 Then Flag.staytab = 0
        ' Rounds down to an even number, so 45 becomes 44.
        TextBox86.Text = LTrim(Str(2 * Int(Val(TextBox86.Text) / 2)))
        If Val(TextBox86.Text) < 4 Then
            TextBox86.Text = "4"
            Flag.staytab = 1
            TextBox86.Focus()
        End If
        If Val(TextBox86.Text) > 200 Then
            TextBox86.Text = "200"
            Flag.staytab = 1
            TextBox86.Focus()
        End If
    End Sub

    Private Sub TextBox87_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox87.LostFocus
        If TabControl.SelectedIndex = TabControl.TabCount - 1 Then Flag.staytab = 0
        ' This field follows the same even rounding and 4 to 200 range as TextBox86, marked by
        ' staytab value 2.
        TextBox87.Text = LTrim(Str(2 * Int(Val(TextBox87.Text) / 2)))
        If Val(TextBox87.Text) < 4 Then
            TextBox87.Text = "4"
            Flag.staytab = 2
            TextBox87.Focus()
        End If
        If Val(TextBox87.Text) > 200 Then
            TextBox87.Text = "200"
            Flag.staytab = 2
            TextBox87.Focus()
        End If
    End Sub

    Private Sub TextBox88_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox88.LostFocus
        If TabControl.SelectedIndex = TabControl.TabCount - 1 Then Flag.staytab = 0
        ' This field is not rounded, so a decimal such as 2.5 stays as typed; blur2 rounds x1 only
        ' after scaling.
        If Val(TextBox88.Text) < 1 Then
            TextBox88.Text = "1"
            Flag.staytab = 3
            TextBox88.Focus()
        End If
        If Val(TextBox88.Text) > 200 Then
            TextBox88.Text = "200"
            Flag.staytab = 3
            TextBox88.Focus()
        End If
    End Sub

    Private Sub TextBox89_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox89.LostFocus
        If TabControl.SelectedIndex = TabControl.TabCount - 1 Then Flag.staytab = 0
        ' The value caps how far blur2 doubles density, so 9 allows passes at 2, 4 and 8.
        If Val(TextBox89.Text) < 1 Then
            TextBox89.Text = "1"
            Flag.staytab = 4
            TextBox89.Focus()
        End If
        If Val(TextBox89.Text) > 9 Then
            TextBox89.Text = "9"
            Flag.staytab = 4
            TextBox89.Focus()
        End If
    End Sub

    Private Sub ButtonBlurS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBlurS.Click
        ' These defaults pass every range in CheckSettings, and 40 and 80 are already even.
        TextBox86.Text = "40"
        TextBox87.Text = "80"
        TextBox88.Text = "40"
        TextBox89.Text = "3"
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Korr.Show()
    End Sub

    Private Sub MiriDex_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Mono passes a plain CancelEventArgs here; TryCast hands on Nothing then.
        PanoExif_FormClosing(sender, TryCast(e, System.Windows.Forms.FormClosingEventArgs))
    End Sub

End Class
