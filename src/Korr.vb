' Lets the user place a rotatable frame on the loaded image, bend one or both halves of it,
' preview the result and then write the bend into LoadImage, with undo and save. The frame is kept
' twice. ko holds it in image pixels, and koz holds it in zoomed view pixels. KorrPaint refreshes
' koz from ko, draws the zoomed image with a sheared preview, and uses ko2points to turn koz into
' rotated view points for the overlay. Mouse handlers run in a fixed order. MouseDown snapshots
' koz into ms, MouseMove edits koz according to the act picked by checkaction and copies it back
' with koz2ko, and MouseUp ends the drag. Applying a bend first saves the affected rectangle into
' the back array, whose slot 0 holds the count of used slots.
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D

Public Class Korr
    ''' <summary>
    ''' One undo slot: the top-left image position of a saved rectangle and its pixels. In slot 0
    ''' only x is used, as the number of filled slots.
    ''' </summary>
    Structure backframe
        Dim x, y As Integer
        Dim m As Bitmap
    End Structure
    ''' <summary>
    ''' Frame geometry: li, mi and re are x positions; ro, ob, un and ru are y positions from top to
    ''' bottom; kl and kr are bend offsets; wi is the rotation in radians.
    ''' </summary>
    Structure korrframe
        Dim li, mi, re, ob, un, ro, ru, kl, kr As Integer
        Dim wi As Single
    End Structure
    ''' <summary>
    ''' Copy of koz taken at mouse-down, plus the press point (cx, cy) and the scroll values (sv,
    ''' sh) at that moment; cx = -1 means no drag is in progress.
    ''' </summary>
    Structure korrmaus
        Dim cx, cy, sv, sh As Integer
        Dim li, mi, re, ob, un, ro, ru, kl, kr As Integer
        Dim wi As Single
    End Structure
    ''' <summary>
    ''' Frame corners and handle positions in view coordinates, scroll offset already subtracted, as
    ''' computed by ko2points for drawing and hit-testing.
    ''' </summary>
    Structure korrpoints
        Dim rol, rom, ror, oll, olm, orm, orr, ull, ulm, urm, urr, rul, rum, rur As PointF
        Dim zzz, grl, grr, grk, grz, gms As PointF
    End Structure
    Structure lotp
        Dim fp As PointF
        Dim fl As String
    End Structure
    ''' <summary>
    ''' Parameters for verzerrV/verzerrH: source origin (ox, oy), strip size (ww, hh), bend amount
    ''' di, and the band boundaries l1/l2, r1/r2 on the two opposite edges and q1/q2 in the source.
    ''' </summary>
    Structure zerrung
        Dim ox, oy, ww, hh, di As Integer
        Dim l1, l2, r1, r2, q1, q2 As Integer
    End Structure
    ''' <summary>
    ''' lw and lh are the unzoomed image size. ox and oy are the scroll offset, in zoomed pixels, of
    ''' the view's top-left corner inside the zoomed image.
    ''' </summary>
    Dim lw, lh, ox, oy As Integer
    ''' <summary>
    ''' Current handle code from checkaction; it stays fixed while a drag is in progress.
    ''' </summary>
    Dim act As Integer = 0
    ''' <summary>
    ''' Re-entrancy guard for KorrPaint, which can be reached again from scroll handlers and from
    ''' Button5.
    ''' </summary>
    Dim busy As Boolean = False
    ''' <summary>
    ''' Set while dozoom rewrites both scrollbars, so their ValueChanged handlers neither overwrite
    ''' ox/oy nor repaint halfway.
    ''' </summary>
    Dim nixtun As Boolean = False

    ''' <summary>
    ''' ko is the master copy in image pixels. koz is ko multiplied by zoom, and it is the copy the
    ''' mouse handlers edit.
    ''' </summary>
    Dim ko, koz As korrframe
    Dim ms As korrmaus
    Dim kop As korrpoints
    ''' <summary>
    ''' Power of two from 1 to 32, enforced by dozoom.
    ''' </summary>
    Dim zoom As Integer
    Dim key As String
    ''' <summary>
    ''' Slots 1 to 100 hold undo steps; slot 0 keeps the count.
    ''' </summary>
    Dim back(100) As backframe
    Dim pl As lotp

    Private Sub Korr_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' No stored size yet, so the window opens 20 px below and right of MiriDex, at 950 x 500.
        If korrform(3) < 1 Then
            korrform(1) = MiriDex.Left + 20
            korrform(2) = MiriDex.Top + 20
            korrform(3) = 950
            korrform(4) = 500
        End If
        Button1.Text = msg(111, lang)
        Button2.Text = msg(112, lang)
        Button3.Text = msg(113, lang)
        Button4.Text = msg(114, lang)
        Button5.Text = msg(115, lang)
        Button6.Text = msg(116, lang)
        Button9.Text = msg(119, lang)
        Me.Left = korrform(1)
        Me.Top = korrform(2)
        Me.Width = korrform(3)
        Me.Height = korrform(4)
        lw = LoadImage.Width
        lh = LoadImage.Height
        ' mi = -1 means no frame is placed; cx = -1 means no drag is in progress.
        ko.mi = -1
        ms.cx = -1
        zoom = 1
        key = ""
        pl.fl = ""
        displayzoom()
        ' Any argument below -5 resets the undo count to 0.
        KorrZahl(-7)

        DoResize()

        ' Setting Value raises ValueChanged, which copies the value into ox/oy and repaints, so
        ' the view opens centred on the image.
        VScrollB.Value = VScrollB.Maximum / 2
        HScrollB.Value = HScrollB.Maximum / 2
    End Sub
    Private Sub Korr_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        korrform(1) = Me.Left
        korrform(2) = Me.Top
        korrform(3) = Me.Width
        korrform(4) = Me.Height
        MiriDex.load3()
    End Sub

    Private Sub Korr_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' lw stays 0 until Korr_Shown reads the image size, so resize events raised earlier are
        ' ignored.
        If lw < 1 Then Exit Sub
        DoResize()
    End Sub
    Sub DoResize()
        ' 120 px to the right is kept for the vertical scrollbar and the button panel, and 45 px
        ' at the bottom for the horizontal scrollbar.
        If Me.Width < 300 Then Me.Width = 300
        If Me.Height < 430 Then Me.Height = 430
        KorrPic.Width = Me.Width - 120 - 20
        KorrPic.Height = Me.Height - 45 - 20
        HScrollB.Top = KorrPic.Height + 5
        VScrollB.Left = KorrPic.Width + 5
        HScrollB.Width = KorrPic.Width + 2
        VScrollB.Height = KorrPic.Height + 2
        ' Scroll range is the zoomed image size minus the visible size, so the largest Value shows
        ' the image's right or bottom edge.
        HScrollB.Maximum = lw * zoom - KorrPic.Width
        VScrollB.Maximum = lh * zoom - KorrPic.Height
        KorrButtonPanel.Left = KorrPic.Width + 24
        KorrButtonPanel.Height = Me.Height - 45
        ' Geometry is stored on every resize as well as on closing.
        korrform(1) = Me.Left
        korrform(2) = Me.Top
        korrform(3) = Me.Width
        korrform(4) = Me.Height
        KorrPaint()
    End Sub
    ''' <summary>
    ''' Adds d to the undo count, or resets it when d &lt; -5, then shows "n / 100". Undo (Button6)
    ''' is enabled only while at least one step is stored. Example: count 3, d = 1 gives "4 / 100".
    ''' </summary>
    Sub KorrZahl(ByVal d As Integer)
        If d < -5 Then
            back(0).x = 0
        Else
            back(0).x += d
        End If
        KorrCount.Text = LTrim(Str(back(0).x)) + " / 100"
        If back(0).x < 1 Then Button6.Enabled = False Else Button6.Enabled = True
    End Sub
    Private Sub VScrollB_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VScrollB.ValueChanged
        ' dozoom sets nixtun while it rewrites the scrollbars.
        If nixtun Then Exit Sub
        oy = VScrollB.Value
        KorrPaint()
    End Sub

    Private Sub HScrollB_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HScrollB.ValueChanged
        If nixtun Then Exit Sub
        ox = HScrollB.Value
        KorrPaint()
    End Sub
    ''' <summary>
    ''' Rebuilds the whole view bitmap each call: the zoomed image, then a sheared preview for each
    ''' non-zero bend, then the frame overlay when a frame exists.
    ''' </summary>
    Sub KorrPaint()
        If busy Then Exit Sub
        If lw < 1 Then Exit Sub
        busy = True
        ' The previous view bitmap is released before a new one replaces it.
        If KorrPic.Image IsNot Nothing Then KorrPic.Image.Dispose()
        Dim XX As New Bitmap(KorrPic.Width, KorrPic.Height)
        Using g As Graphics = Graphics.FromImage(XX)
            ' The whole image is drawn at zoom scale, shifted by the scroll offset, so only the
            ' visible part lands in the view.
            g.DrawImage(LoadImage, -ox, -oy, lw * zoom, lh * zoom)
            ko2koz()
            ' A non-zero kr counts as true. The strip between mi and re is cut into three bands,
            ' ro..ob, ob..un and un..ru, and each band is copied from the zoomed image.
            If koz.kr Then ' Biegung rechts
                Dim pa1 As New Bitmap(koz.re - koz.mi, koz.ob - koz.ro)
                Dim pa2 As New Bitmap(koz.re - koz.mi, koz.un - koz.ob)
                Dim pa3 As New Bitmap(koz.re - koz.mi, koz.ru - koz.un)
                Dim aa(2) As Point
                Using g2 As Graphics = Graphics.FromImage(pa1)
                    g2.DrawImage(LoadImage, -koz.mi, -koz.ro, lw * zoom, lh * zoom)
                    g2.Flush()
                End Using
                Using g2 As Graphics = Graphics.FromImage(pa2)
                    g2.DrawImage(LoadImage, -koz.mi, -koz.ob, lw * zoom, lh * zoom)
                    g2.Flush()
                End Using
                Using g2 As Graphics = Graphics.FromImage(pa3)
                    g2.DrawImage(LoadImage, -koz.mi, -koz.un, lw * zoom, lh * zoom)
                    g2.Flush()
                End Using
                g.CompositingQuality = CompositingQuality.HighQuality
                g.InterpolationMode = InterpolationMode.HighQualityBicubic
                g.SmoothingMode = SmoothingMode.HighQuality
                ' Each band is drawn as a parallelogram: aa(0) is its upper-left, aa(1) its
                ' upper-right and aa(2) its lower-left corner. At mi the outer bands drop by kr/2
                ' and the middle band by kr, while the re edge stays put. Example: kr = 20 moves
                ' the middle band's mi edge down 20 px and tapers to 0 at re.
                aa(0).X = koz.mi - ox
                aa(1).X = koz.re - ox
                aa(2).X = koz.mi - ox
                aa(0).Y = koz.ro + koz.kr / 2 - oy
                aa(1).Y = koz.ro - oy
                aa(2).Y = koz.ob + koz.kr / 2 - oy
                g.DrawImage(pa1, aa)
                aa(0).Y = koz.un + koz.kr / 2 - oy
                aa(1).Y = koz.un - oy
                aa(2).Y = koz.ru + koz.kr / 2 - oy
                g.DrawImage(pa3, aa)
                aa(0).Y = koz.ob + koz.kr - oy
                aa(1).Y = koz.ob - oy
                aa(2).Y = koz.un + koz.kr - oy
                ' The middle band is drawn last, so it covers the outer bands where they overlap.
                g.DrawImage(pa2, aa)
                pa1.Dispose()
                pa2.Dispose()
                pa3.Dispose()
            End If
            ' Mirror of the right bend. The displacement is again largest at the mi edge and zero
            ' at the li edge.
            If koz.kl Then ' Biegung links
                Dim pa1 As New Bitmap(koz.mi - koz.li, koz.ob - koz.ro)
                Dim pa2 As New Bitmap(koz.mi - koz.li, koz.un - koz.ob)
                Dim pa3 As New Bitmap(koz.mi - koz.li, koz.ru - koz.un)
                Dim aa(2) As Point
                Using g2 As Graphics = Graphics.FromImage(pa1)
                    g2.DrawImage(LoadImage, -koz.li, -koz.ro, lw * zoom, lh * zoom)
                    g2.Flush()
                End Using
                Using g2 As Graphics = Graphics.FromImage(pa2)
                    g2.DrawImage(LoadImage, -koz.li, -koz.ob, lw * zoom, lh * zoom)
                    g2.Flush()
                End Using
                Using g2 As Graphics = Graphics.FromImage(pa3)
                    g2.DrawImage(LoadImage, -koz.li, -koz.un, lw * zoom, lh * zoom)
                    g2.Flush()
                End Using
                g.CompositingQuality = CompositingQuality.HighQuality
                g.InterpolationMode = InterpolationMode.HighQualityBicubic
                g.SmoothingMode = SmoothingMode.HighQuality
                aa(0).X = koz.li - ox
                aa(1).X = koz.mi - ox
                aa(2).X = koz.li - ox
                aa(0).Y = koz.ro - oy
                aa(1).Y = koz.ro + koz.kl / 2 - oy
                aa(2).Y = koz.ob - oy
                g.DrawImage(pa1, aa)
                aa(0).Y = koz.un - oy
                aa(1).Y = koz.un + koz.kl / 2 - oy
                aa(2).Y = koz.ru - oy
                g.DrawImage(pa3, aa)
                aa(0).Y = koz.ob - oy
                aa(1).Y = koz.ob + koz.kl - oy
                aa(2).Y = koz.un - oy
                g.DrawImage(pa2, aa)
                pa1.Dispose()
                pa2.Dispose()
                pa3.Dispose()
            End If
            ' Overlay: green outer sides, light-blue outer top and bottom, blue inner lines split
            ' at the centre where their ends are offset by kl or kr, a red centre line, red bend
            ' ticks, and the magenta rotation handle.
            If koz.mi > -1 Then
                ko2points()
                g.DrawLine(Pens.ForestGreen, kop.rol, kop.rul)
                g.DrawLine(Pens.ForestGreen, kop.ror, kop.rur)
                g.DrawLine(Pens.LightBlue, kop.rol, kop.ror)
                g.DrawLine(Pens.LightBlue, kop.rul, kop.rur)
                g.DrawLine(Pens.Blue, kop.oll, kop.olm)
                g.DrawLine(Pens.Blue, kop.orm, kop.orr)
                g.DrawLine(Pens.Blue, kop.ull, kop.ulm)
                g.DrawLine(Pens.Blue, kop.urm, kop.urr)
                g.DrawLine(Pens.Magenta, kop.zzz, kop.grk)
                ' gms is set only while the rotation handle is being dragged; MouseUp sets its X
                ' to -99 to hide this line.
                If kop.gms.X > 0 Then g.DrawLine(Pens.Magenta, kop.zzz, kop.gms)
                ' The ring has radius 7, which matches the hit test in checkaction and the 43 px
                ' stem (50 - 7) from ko2points.
                g.DrawEllipse(Pens.Magenta, kop.grz.X - 7, kop.grz.Y - 7, 14, 14)
                g.DrawLine(Pens.Red, kop.grl, polar(kop.grl, koz.wi, 20, "BL"))
                g.DrawLine(Pens.Red, kop.grr, polar(kop.grr, koz.wi, 20, "BR"))
                g.DrawLine(Pens.Red, kop.rom, kop.rum)
            End If
            g.Flush()
        End Using
        KorrPic.Image = XX
        busy = False
    End Sub
    ''' <summary>
    ''' Returns the point at distance d from a along one of four axes of a frame rotated by w. L
    ''' points down and R up; BR points right and BL left. L and BR are perpendicular, and a
    ''' positive w tilts BR upward on screen. Example: a = (100,100), w = 0, d = 20, "BL" gives
    ''' (80,100).
    ''' </summary>
    Function polar(ByVal a As PointF, ByVal w As Single, ByVal d As Single, ByVal r As String) As PointF
        Dim x As PointF
        Select Case r
            Case "G"
                x.X = a.X + d * Math.Sin(w)
                x.Y = a.Y - d * Math.Cos(w)
            Case "L"
                x.X = a.X + d * Math.Sin(w)
                x.Y = a.Y + d * Math.Cos(w)
            Case "R"
                x.X = a.X - d * Math.Sin(w)
                x.Y = a.Y - d * Math.Cos(w)
            Case "BL"
                x.X = a.X - d * Math.Cos(w)
                x.Y = a.Y + d * Math.Sin(w)
            Case "BR"
                x.X = a.X + d * Math.Cos(w)
                x.Y = a.Y - d * Math.Sin(w)
            ' Only the five codes above are handled; any other code reaches Stop.
            Case Else
                Stop
        End Select
        Return x
    End Function

    Private Sub KorrPic_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles KorrPic.MouseWheel
        If e.Delta > 0 Then
            dozoom(True, e.X, e.Y)
        Else
            dozoom(False, e.X, e.Y)
        End If
    End Sub
    ''' <summary>
    ''' Doubles or halves zoom and adjusts the offset so the image point under (xm, ym) stays under
    ''' it. Zoom in from 2 to 4 with ox = 300 and xm = 100: point 400 becomes 800, so ox = 700 = 2 *
    ''' 300 + 100.
    ''' </summary>
    Sub dozoom(ByVal gross As Boolean, ByVal xm As Integer, ByVal ym As Integer)
        If gross Then
            zoom = zoom * 2
            ' Already at 32, the offset is left unchanged.
            If zoom > 32 Then
                zoom = 32
            Else
                ox = 2 * ox + xm
                oy = 2 * oy + ym
            End If
        Else
            ' zoom is an Integer, so 1 / 2 rounds to 0 and is then lifted back to 1; in that case
            ' the offset is left unchanged.
            zoom = zoom / 2
            If zoom < 1 Then
                zoom = 1
            Else
                ox = ox / 2 - xm / 2
                oy = oy / 2 - ym / 2
            End If
        End If
        nixtun = True
        If ox < 0 Then ox = 0
        If oy < 0 Then oy = 0
        ' The values are parked at 0 while the ranges are recalculated, and then set to the
        ' offsets clamped into the new range.
        HScrollB.Value = 0
        VScrollB.Value = 0
        HScrollB.Maximum = lw * zoom - KorrPic.Width
        VScrollB.Maximum = lh * zoom - KorrPic.Height
        If ox > HScrollB.Maximum Then ox = HScrollB.Maximum
        If oy > VScrollB.Maximum Then oy = VScrollB.Maximum
        HScrollB.Value = ox
        VScrollB.Value = oy
        displayzoom()
        nixtun = False

        KorrPaint()
    End Sub
    Sub displayzoom()
        Me.Text = MiriDex.Text + " - " + msg(110, lang) + "                Zoom =" + Str(zoom) + " x"
    End Sub
    ''' <summary>
    ''' Scales every position and bend by zoom. The angle does not depend on zoom and is copied as
    ''' is.
    ''' </summary>
    Sub ko2koz()
        koz.mi = ko.mi * zoom
        koz.li = ko.li * zoom
        koz.re = ko.re * zoom
        koz.ob = ko.ob * zoom
        koz.un = ko.un * zoom
        koz.ro = ko.ro * zoom
        koz.ru = ko.ru * zoom
        koz.kl = ko.kl * zoom
        koz.kr = ko.kr * zoom
        koz.wi = ko.wi
    End Sub
    ''' <summary>
    ''' Integer division rounds, so sub-pixel precision is lost at high zoom. Example: koz.li = 101
    ''' at zoom 2 gives 50.5, which rounds to 50.
    ''' </summary>
    Sub koz2ko()
        ko.mi = koz.mi / zoom
        ko.li = koz.li / zoom
        ko.re = koz.re / zoom
        ko.ob = koz.ob / zoom
        ko.un = koz.un / zoom
        ko.ro = koz.ro / zoom
        ko.ru = koz.ru / zoom
        ko.kl = koz.kl / zoom
        ko.kr = koz.kr / zoom
        ko.wi = koz.wi
    End Sub
    ''' <summary>
    ''' zzz is the frame centre, at mi and halfway between ob and un, in view coordinates. Every
    ''' other point is reached from it by polar steps along the rotated axes, so the overlay follows
    ''' wi.
    ''' </summary>
    Sub ko2points()
        Dim yy As Integer
        yy = (koz.un + koz.ob) / 2
        kop.zzz.X = koz.mi - ox
        kop.zzz.Y = yy - oy

        ' ro - yy is negative, so going "L" (down) by it actually ends above zzz; rum likewise
        ' ends below. These are the ends of the centre line.
        kop.rom = polar(kop.zzz, koz.wi, koz.ro - yy, "L")
        kop.rum = polar(kop.zzz, koz.wi, yy - koz.ru, "R")
        ' The rotation handle sits a fixed 50 view pixels to the right of the centre, independent
        ' of zoom.
        kop.grz = polar(kop.zzz, koz.wi, 50, "BR")
        kop.grk = polar(kop.zzz, koz.wi, 43, "BR")

        ' The outer corners lie left and right of the centre-line ends by the half-widths mi - li
        ' and re - mi.
        kop.rol = polar(kop.rom, koz.wi, koz.mi - koz.li, "BL")
        kop.ror = polar(kop.rom, koz.wi, koz.re - koz.mi, "BR")
        kop.rul = polar(kop.rum, koz.wi, koz.mi - koz.li, "BL")
        kop.rur = polar(kop.rum, koz.wi, koz.re - koz.mi, "BR")

        ' Outer inner-line ends lie ob - ro below the outer corners. The middle ends additionally
        ' shift by kl or kr, so the blue lines show the bend.
        kop.oll = polar(kop.rol, koz.wi, koz.ob - koz.ro, "L")
        kop.olm = polar(kop.rom, koz.wi, koz.ob - koz.ro + koz.kl, "L")
        kop.orm = polar(kop.rom, koz.wi, koz.ob - koz.ro + koz.kr, "L")
        kop.orr = polar(kop.ror, koz.wi, koz.ob - koz.ro, "L")

        kop.ull = polar(kop.rul, koz.wi, koz.ru - koz.un, "R")
        kop.ulm = polar(kop.rum, koz.wi, koz.ru - koz.un - koz.kl, "R")
        kop.urm = polar(kop.rum, koz.wi, koz.ru - koz.un - koz.kr, "R")
        kop.urr = polar(kop.rur, koz.wi, koz.ru - koz.un, "R")
        ' Bend handles sit on the centre line, kl or kr below the centre, and move as the bend is
        ' dragged.
        kop.grl = polar(kop.zzz, koz.wi, koz.kl, "L")
        kop.grr = polar(kop.zzz, koz.wi, koz.kr, "L")
    End Sub


    Private Sub Korr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    End Sub


    Private Sub Korr_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

    End Sub

    Private Sub KorrPic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles KorrPic.MouseDown
        ' Right clicks are ignored. The snapshot lets MouseMove compute each new value from the
        ' press state, so rounding does not build up over many move events.
        If e.Button = Windows.Forms.MouseButtons.Right Then Exit Sub
        ms.cx = e.X
        ms.cy = e.Y
        ms.mi = koz.mi
        ms.re = koz.re
        ms.li = koz.li
        ms.kr = koz.kr
        ms.kl = koz.kl
        ms.ob = koz.ob
        ms.un = koz.un
        ms.ro = koz.ro
        ms.ru = koz.ru
        ms.wi = koz.wi
        ms.sh = HScrollB.Value
        ms.sv = VScrollB.Value
    End Sub

    Private Sub KorrPic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles KorrPic.MouseUp
        ' Ends the drag; the next move goes back to hover hit-testing.
        ms.cx = -1
        kop.gms.X = -99 : KorrPaint()
    End Sub
    ''' <summary>
    ''' Maps the pointer to a handle code, sets a matching cursor and returns the code: 2 centre, 3
    ''' right side, 8 left side, 6/7 outer top/bottom, 4/5 inner upper/lower, 9/1 left/right bend,
    ''' 10 rotation ring, 0 nothing.
    ''' </summary>
    Function checkaction(ByVal xmo As Integer, ByVal ymo As Integer) As Integer
        Dim tol As Integer = 3
        Dim d As Integer = 0
        Dim mouse As PointF
        Dim xm As Integer = xmo + ox
        Dim ym As Integer = ymo + oy
        Dim r As Integer
        mouse.X = xmo
        mouse.Y = ymo

        ' During a drag the handle chosen at the start is kept.
        If ms.cx > -1 Then Return act
        If koz.mi < 0 Then Return 0
        ' Each test may overwrite r, so later tests win where handles overlap: the ring beats the
        ' bend ticks, and they beat the frame lines.
        If touch(kop.rom, kop.rum, mouse, tol) Then r = 2
        If touch(kop.ror, kop.rur, mouse, tol) Then r = 3
        If touch(kop.orr, kop.orm, mouse, tol) Then r = 4
        If touch(kop.olm, kop.oll, mouse, tol) Then r = 4
        If touch(kop.urr, kop.urm, mouse, tol) Then r = 5
        If touch(kop.ulm, kop.ull, mouse, tol) Then r = 5
        If touch(kop.rol, kop.ror, mouse, tol) Then r = 6
        If touch(kop.rul, kop.rur, mouse, tol) Then r = 7
        If touch(kop.rol, kop.rul, mouse, tol) Then r = 8
        If touch(kop.grl, polar(kop.grl, koz.wi, 20, "BL"), mouse, tol) Then r = 9
        If touch(kop.grr, polar(kop.grr, koz.wi, 20, "BR"), mouse, tol) Then r = 1
        If Math.Sqrt((kop.grz.X - mouse.X) ^ 2 + (kop.grz.Y - mouse.Y) ^ 2) < 7 Then r = 10
        ' Codes moving along the frame's vertical axis get the "Y" cursor and those moving along
        ' its horizontal axis the "X" cursor, both chosen for the current angle by w2c.
        Select Case r
            Case 1, 4, 5, 6, 7, 9
                KorrPic.Cursor = w2c("Y")
            Case 2
                KorrPic.Cursor = Cursors.SizeAll
            Case 3, 8
                KorrPic.Cursor = w2c("X")
            Case 10
                KorrPic.Cursor = Cursors.Hand
            Case Else
                KorrPic.Cursor = Cursors.Default
        End Select
        Return r
    End Function
    ''' <summary>
    ''' Picks the resize cursor nearest to the rotated axis, with thresholds at ±22.5° and ±67.5°.
    ''' Example: wi = 0.5 rad (about 28.6°) gives SizeNESW for "X" and SizeNWSE for "Y".
    ''' </summary>
    Function w2c(ByVal xy As String) As Cursor
        If koz.wi > 1.1780972450961724 Then ' 67.5
            If xy = "X" Then
                Return Cursors.SizeNS
            Else
                Return Cursors.SizeWE
            End If
        ElseIf koz.wi > 0.39269908169872414 Then ' 22.5
            If xy = "X" Then
                Return Cursors.SizeNESW
            Else
                Return Cursors.SizeNWSE
            End If
        ElseIf koz.wi > -0.39269908169872414 Then ' -22.5
            If xy = "X" Then
                Return Cursors.SizeWE
            Else
                Return Cursors.SizeNS
            End If
        ElseIf koz.wi > -1.1780972450961724 Then ' -67.5
            If xy = "X" Then
                Return Cursors.SizeNWSE
            Else
                Return Cursors.SizeNESW
            End If
        Else
            If xy = "X" Then
                Return Cursors.SizeNS
            Else
                Return Cursors.SizeWE
            End If
        End If
    End Function
    ''' <summary>
    ''' True when m lies within d of segment a–e. Endpoints are ordered by X first, and m must fall
    ''' inside their X span widened by d.
    ''' </summary>
    Function touch(ByVal a1 As PointF, ByVal e1 As PointF, ByVal m As PointF, ByVal d As Integer) As Boolean
        Dim a, e As PointF
        a = a1 : e = e1
        If a.X > e.X Then a = e1 : e = a1
        ' Cheap X-range rejection before the perpendicular-distance calculation.
        If m.X < a.X - d Then Return False
        If m.X > e.X + d Then Return False
        If Abstand(a, e, m) > d Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Perpendicular distance from p to segment a–e, found through its foot point. When the foot
    ''' lies beyond either end, 99999 is returned so callers treat it as a miss. Example: a = (0,0),
    ''' e = (10,0), p = (5,3) gives foot (5,0) and distance 3.
    ''' </summary>
    Function Abstand(ByVal a As PointF, ByVal e As PointF, ByVal p As PointF) As Single
        Dim lo As PointF
        Dim r As Single
        lo = Lot(a, e, p)
        If Pexists(a, e, lo) = False Then Return 99999

        r = Math.Sqrt((p.X - lo.X) ^ 2 + (p.Y - lo.Y) ^ 2)


        Return r
    End Function
    ''' <summary>
    ''' True when f is no farther from either end than the ends are from each other. For a point on
    ''' the line this means it lies between a and e; MouseMove also uses it for off-line points, to
    ''' tell which side of the press point the pointer is on.
    ''' </summary>
    Function Pexists(ByVal a As PointF, ByVal e As PointF, ByVal f As PointF) As Boolean
        Dim r As Single
        r = Math.Sqrt((a.X - f.X) ^ 2 + (a.Y - f.Y) ^ 2)
        Dim s As Single
        s = Math.Sqrt((e.X - f.X) ^ 2 + (e.Y - f.Y) ^ 2)
        Dim q As Single
        q = Math.Sqrt((a.X - e.X) ^ 2 + (a.Y - e.Y) ^ 2)
        If r > q Or s > q Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Foot of the perpendicular from p onto the line through a and e. Nearly horizontal or
    ''' vertical lines are handled directly to avoid dividing by a near-zero difference.
    ''' </summary>
    Function Lot(ByVal a As PointF, ByVal e As PointF, ByVal p As PointF) As PointF
        Dim f As PointF
        Dim lo As PointF
        If Math.Abs(a.Y - e.Y) < 0.01 Then
            lo.X = p.X
            lo.Y = a.Y
            Return lo
        End If
        If Math.Abs(a.X - e.X) < 0.01 Then
            lo.X = (a.X)
            lo.Y = (p.Y)
            Return lo
        End If
        Dim r As Single
        Dim z As Single
        ' Direction (100, -100 * r) is perpendicular to (e - a), because dx - dy * (dx / dy) = 0.
        ' p and f therefore span the perpendicular through p.
        r = (e.X - a.X) / (e.Y - a.Y)
        f.X = p.X + 100
        f.Y = p.Y + (p.X - f.X) * r

        Dim x As Single
        Dim y As Single
        ' Standard intersection of two lines given by two points each; z is non-zero because the
        ' lines are perpendicular. Example: a = (0,0), e = (10,10), p = (10,0) gives x = -10000, y
        ' = -10000, z = -2000, so the foot is (5,5).
        x = (f.X - p.X) * (e.X * a.Y - a.X * e.Y) - (e.X - a.X) * (f.X * p.Y - p.X * f.Y)
        y = (a.Y - e.Y) * (f.X * p.Y - p.X * f.Y) - (p.Y - f.Y) * (e.X * a.Y - a.X * e.Y)
        z = (f.Y - p.Y) * (e.X - a.X) - (e.Y - a.Y) * (f.X - p.X)
        lo.X = x / z
        lo.Y = y / z
        Return lo
    End Function
    Private Sub KorrPic_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles KorrPic.MouseMove
        ' Hover without a drag only updates the handle code and cursor, then syncs ko and
        ' repaints.
        If ms.cx < 0 Then
            pl.fl = ""
            act = checkaction(e.X, e.Y)
            koz2ko()
            KorrPaint()
            Exit Sub
        End If
        Dim x As Integer
        Dim y As Integer
        Dim r As Single
        Dim w As Single
        Dim punktmaus0, punktmaus1, lotpunkt, fernpunkt As PointF
        w = 99999 ' Entfernung zur linken oder rechten Linie
        r = 99999 ' Entfernung zur oberen oder unteren Linie
        punktmaus0.X = ms.cx
        punktmaus0.Y = ms.cy
        punktmaus1.X = e.X
        punktmaus1.Y = e.Y

        ' Projects the drag onto the rotated frame: r is the signed move along its vertical axis
        ' (negative is up), w along its horizontal axis (positive is right). A point 1000 px along
        ' one axis from the press point and Pexists decide the sign.
        Select Case act
            Case 1, 4, 5, 6, 7, 9
                ' Example: wi = 0, press at (200,150), pointer at (205,130). The far point is
                ' (200,-850) and the pointer is within 1000 of both ends, so the foot is (200,130)
                ' and r = -20.
                fernpunkt = polar(punktmaus0, koz.wi, 1000, "R")
                lotpunkt = Lot(punktmaus0, fernpunkt, punktmaus1)
                If Not Pexists(punktmaus0, fernpunkt, punktmaus1) Then
                    fernpunkt = polar(punktmaus0, koz.wi, 1000, "L")
                    lotpunkt = Lot(punktmaus0, fernpunkt, punktmaus1)
                    r = Math.Sqrt((lotpunkt.X - punktmaus0.X) ^ 2 + (lotpunkt.Y - punktmaus0.Y) ^ 2)
                Else
                    r = -Math.Sqrt((lotpunkt.X - punktmaus0.X) ^ 2 + (lotpunkt.Y - punktmaus0.Y) ^ 2)
                End If
            Case 3, 8
                fernpunkt = polar(punktmaus0, koz.wi, 1000, "BR")
                lotpunkt = Lot(punktmaus0, fernpunkt, punktmaus1)
                If Not Pexists(punktmaus0, fernpunkt, punktmaus1) Then
                    fernpunkt = polar(punktmaus0, koz.wi, 1000, "BL")
                    lotpunkt = Lot(punktmaus0, fernpunkt, punktmaus1)
                    w = -Math.Sqrt((lotpunkt.X - punktmaus0.X) ^ 2 + (lotpunkt.Y - punktmaus0.Y) ^ 2)
                Else
                    w = Math.Sqrt((lotpunkt.X - punktmaus0.X) ^ 2 + (lotpunkt.Y - punktmaus0.Y) ^ 2)
                End If
        End Select
        ' Every case starts from the ms snapshot and adds the projected move. The minimum gaps
        ' keep each band at least 5 px, and the inner lines at least 10 px apart.
        Select Case act
            Case 1
                koz.kr = ms.kr + r
                Button2.Enabled = True
                Button3.Enabled = True
                Button4.Enabled = True
                Button5.Enabled = True
            Case 9
                koz.kl = ms.kl + r
                Button2.Enabled = True
                Button3.Enabled = True
                Button4.Enabled = True
                Button5.Enabled = True

            Case 2
                koz.mi = ms.mi + e.X - ms.cx
                koz.re = ms.re + e.X - ms.cx
                koz.li = ms.li + e.X - ms.cx
                koz.ob = ms.ob + e.Y - ms.cy
                koz.ro = ms.ro + e.Y - ms.cy
                koz.un = ms.un + e.Y - ms.cy
                koz.ru = ms.ru + e.Y - ms.cy
                Button3.Enabled = True
                Button4.Enabled = True
            Case 3
                koz.re = ms.re + w
                If koz.re < koz.mi + 5 Then koz.re = koz.mi + 5
                Button3.Enabled = True
                Button4.Enabled = True
            Case 4
                ' The upper band keeps its height y while the inner line moves, so ro follows ob.
                y = koz.ob - koz.ro

                koz.ob = ms.ob + r
                If koz.ob > koz.un - 10 Then koz.ob = koz.un - 10
                koz.ro = koz.ob - y
                ko.ob = ko.un - (koz.un - koz.ob) / zoom
                ' Moving ob shifts the centre height by r/2. Shifting the x positions by r/2 *
                ' tan(wi) keeps the centre on the same tilted line. Example: wi = 0.2, r = 10
                ' gives about 1 px.
                r = r * Math.Tan(koz.wi) / 2
                koz.mi = ms.mi + r
                koz.re = ms.re + r
                koz.li = ms.li + r
                Button3.Enabled = True
                Button4.Enabled = True
            Case 5
                y = koz.ru - koz.un
                koz.un = ms.un + r
                If koz.un < koz.ob + 10 Then koz.un = koz.ob + 10
                koz.ru = koz.un + y
                ko.un = ko.ob + (koz.un - koz.ob) / zoom
                r = r * Math.Tan(koz.wi) / 2
                koz.mi = ms.mi + r
                koz.re = ms.re + r
                koz.li = ms.li + r
                Button3.Enabled = True
                Button4.Enabled = True
            Case 6
                koz.ro = ms.ro + r
                If koz.ro > koz.ob - 5 Then koz.ro = koz.ob - 5
                Button3.Enabled = True
                Button4.Enabled = True
            Case 7
                koz.ru = ms.ru + r
                If koz.ru < koz.un + 5 Then koz.ru = koz.un + 5
                Button3.Enabled = True
                Button4.Enabled = True
            Case 8
                koz.li = ms.li + w
                If koz.li > koz.mi - 5 Then koz.li = koz.mi - 5
                Button3.Enabled = True
                Button4.Enabled = True
            ' Rotation is taken only from the right half around the centre, so Atan's range of
            ' -90° to 90° covers every case. gms records the pointer for the magenta guide line.
            Case 10
                If e.X + 1 > kop.zzz.X Then
                    w = e.X : r = e.Y
                    If w < kop.zzz.X Then w = kop.zzz.X
                    kop.gms.X = w
                    kop.gms.Y = r
                    Dim q As Single
                    ' Screen Y grows downward, so the slope is negated: dragging above the centre
                    ' gives a positive wi.
                    q = Math.Atan((e.Y - kop.zzz.Y) / (e.X - kop.zzz.X))
                    koz.wi = -q
                End If
            ' With no handle hit, the drag pans. Each new scroll value is the value at press time
            ' minus the pointer movement, clamped to the range, and the ValueChanged handlers take
            ' over from there.
            Case Else


                x = ms.sh - e.X + ms.cx
                y = ms.sv - e.Y + ms.cy
                If x < 0 Then x = 0
                If y < 0 Then y = 0
                If x > HScrollB.Maximum Then x = HScrollB.Maximum
                If y > VScrollB.Maximum Then y = VScrollB.Maximum
                HScrollB.Value = x
                VScrollB.Value = y
        End Select
        ' koz is the copy that was edited, so it is copied back into the master ko before
        ' repainting.
        koz2ko()
        KorrPaint()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ko.mi = (ox + KorrPic.Width / 2) / zoom
        ko.ob = (oy + KorrPic.Height / 2) / zoom - 100
        ko.re = ko.mi + 200
        ko.li = ko.mi - 200
        ko.un = ko.ob + 200
        ko.ro = ko.ob - 100
        ko.ru = ko.un + 100
        ko.kr = 0
        ko.kl = 0

        ko2koz()
        Button1.Enabled = False
        Button4.Enabled = True
        KorrPaint()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Apply (Button5) stays disabled until a bend is dragged again.
        ko.kl = 0
        ko.kr = 0
        Button2.Enabled = False
        Button5.Enabled = False
        KorrPaint()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Rebuilds the default frame around the current mi and ob, with no bend and no rotation.
        ko.re = ko.mi + 200
        ko.li = ko.mi - 200
        ko.un = ko.ob + 200
        ko.ro = ko.ob - 100
        ko.ru = ko.un + 100
        ko.kr = 0
        ko.kl = 0
        ko.wi = 0
        Button2.Enabled = False
        Button3.Enabled = False
        Button5.Enabled = False

        KorrPaint()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' mi = -1 hides the overlay and makes checkaction return 0, so drags pan again.
        ko.kr = 0
        ko.kl = 0
        ko.mi = -1
        Button1.Enabled = True
        Button2.Enabled = False
        Button3.Enabled = False
        Button4.Enabled = False
        Button5.Enabled = False

        KorrPaint()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim pa0 As New Bitmap(ko.re - ko.li, ko.ru - ko.ro)
        Dim aa(2) As PointF
        Dim hh As Single
        Dim zt As Integer
        Dim z As zerrung
        Me.Cursor = Cursors.WaitCursor
        KorrPic.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        Me.Enabled = False
        hh = (ko.ob + ko.un) / 2
        aa(0).X = (-ko.mi) * Math.Cos(ko.wi) + hh * Math.Sin(ko.wi) + (ko.mi - ko.li)
        aa(0).Y = (-ko.mi) * Math.Sin(ko.wi) - hh * Math.Cos(ko.wi) + (hh - ko.ro)
        aa(1).X = aa(0).X + lw * Math.Cos(ko.wi)
        aa(1).Y = aa(0).Y + lw * Math.Sin(ko.wi)
        aa(2).X = aa(0).X - lh * Math.Sin(ko.wi)
        aa(2).Y = aa(0).Y + lh * Math.Cos(ko.wi)
        Using g As Graphics = Graphics.FromImage(pa0)
            g.DrawImage(LoadImage, aa)
            g.Flush()
        End Using
        pa0.Dispose()

        ' With all 100 slots in use the oldest step is dropped, so the newest 100 stay undoable.
        If back(0).x = 100 Then
            Array.Copy(back, 2, back, 1, 99)
            KorrZahl(-1)
        End If
        ' Pushes a new undo slot holding the full-resolution pixels of the rectangle li..re by
        ' ro..ru. Both bends below draw only inside this rectangle, so undo can restore them.
        KorrZahl(1)
        zt = back(0).x
        back(zt).x = ko.li
        back(zt).y = ko.ro
        back(zt).m = New Bitmap(ko.re - ko.li, ko.ru - ko.ro)
        Using g As Graphics = Graphics.FromImage(back(zt).m)
            g.DrawImage(LoadImage, -back(zt).x, -back(zt).y, lw, lh)
            g.Flush()
        End Using
        Using g As Graphics = Graphics.FromImage(LoadImage)
            g.CompositingQuality = CompositingQuality.HighQuality
            g.InterpolationMode = InterpolationMode.HighQualityBicubic
            g.SmoothingMode = SmoothingMode.HighQuality
            ' Left bend on the strip li..mi: the q values match the l values, so the li edge stays
            ' in place and the mi edge moves di down in the middle band. Example: ro=100, ob=200,
            ' un=400, ru=500, kl=20 gives l1=100, r1=120, l2=300, r2=320.
            If ko.kl Then
                z.di = ko.kl
                z.ox = ko.li
                z.oy = ko.ro
                z.ww = ko.mi - ko.li
                z.hh = ko.ru - ko.ro
                z.l1 = ko.ob - ko.ro
                z.r1 = z.l1 + z.di
                z.l2 = ko.un - ko.ro
                z.r2 = ko.un - ko.ro + z.di
                z.q1 = z.l1
                z.q2 = z.l2
                Using zb As Bitmap = verzerrV(LoadImage, z)
                    g.DrawImage(zb, ko.li, ko.ro, z.ww, z.hh)
                End Using
            End If
            ' The right strip starts at mi, so the displaced mi edge is now the left side and l
            ' and r swap roles.
            If ko.kr Then
                z.di = ko.kr
                z.ox = ko.mi
                z.oy = ko.ro
                z.ww = ko.re - ko.mi
                z.hh = ko.ru - ko.ro
                z.r1 = ko.ob - ko.ro
                z.l1 = z.r1 + z.di
                z.r2 = ko.un - ko.ro
                z.l2 = ko.un - ko.ro + z.di
                z.q1 = z.r1
                z.q2 = z.r2
                Using zb As Bitmap = verzerrV(LoadImage, z)
                    g.DrawImage(zb, ko.mi, ko.ro, z.ww, z.hh)
                End Using
            End If
            KorrPaint()
        End Using
        Button1.Enabled = True
        Button2.Enabled = False
        Button3.Enabled = False
        Button4.Enabled = False
        Button5.Enabled = False

        Button6.Enabled = True
        Button9.Enabled = True
        ' The frame is cleared after applying, ready for a new placement.
        ko.kr = 0
        ko.kl = 0
        ko.mi = -1


        Me.Enabled = True
        Me.Cursor = Cursors.Default
        KorrPic.Cursor = Cursors.Default
        KorrPaint()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Pastes the newest saved rectangle back at its stored position and pops the slot. After
        ' the last slot is undone, Button9 is disabled.
        Dim zt As Integer
        zt = back(0).x
        Using g As Graphics = Graphics.FromImage(LoadImage)
            g.DrawImage(back(zt).m, back(zt).x, back(zt).y, back(zt).m.Width, back(zt).m.Height)
            g.Flush()
        End Using
        If zt = 1 Then Button9.Enabled = False
        KorrZahl(-1)
        ko.kr = 0
        ko.kl = 0
        ko.mi = -1
        KorrPaint()
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim a, b As String
        ' The loop leaves x at the 1-based position of the last dot. Example: "scan.page.jpg"
        ' gives extension "jpg" and backup name "scan.page_bak.jpg".
        a = fo
        b = ""
        Dim x As Integer = 0
        Do
            x = InStr(x + 1, a, ".")
        Loop Until InStr(x + 1, a, ".") = 0
        b = a.Substring(x)
        a = a.Substring(0, x - 1) + "_bak." + b
        ' The current file is renamed to the backup first, then the image is written under the
        ' original name. A backup made by an earlier save is kept.
        If Not FileIO.FileSystem.FileExists(a) Then Rename(fo, a)
        LoadImage.Save(fo)
        Button9.Enabled = False
    End Sub
    ''' <summary>
    ''' Bends a ww x hh strip vertically along its right edge while the left edge follows q1/q2. It
    ''' cuts the strip out of oi, then redraws it many times as a full-height parallelogram whose
    ''' top edge steps down, each draw covering the area below. The rows 0..l1 at x = ww spread over
    ''' 0..r1, the middle band shifts by r1 - l1, and the bottom rows compress into r2..hh, so rows
    ''' 0 and hh stay put.
    ''' </summary>
    Function verzerrV(ByVal oi As Image, ByVal d As zerrung) As Bitmap
        Dim pa0 As New Bitmap(d.ww, d.hh)
        Dim pa As New Bitmap(d.ww, d.hh)
        Dim pa2 As New Bitmap(d.ww, d.hh)
        Dim i, zw As Integer
        Dim q, w, e As Single
        Dim z0, z As PointF()
        zw = 1
        ReDim z(2)
        ReDim z0(2)
        z0(0).X = 0 : z0(1).X = d.ww : z0(2).X = 0
        z(0).X = 0 : z(1).X = d.ww : z(2).X = 0


        ' pa0 is the strip cut from the source at (ox, oy), unscaled.
        Using g As Graphics = Graphics.FromImage(pa0)
            g.DrawImage(oi, -d.ox, -d.oy, oi.Width, oi.Height)
            g.Flush()
        End Using

        Using g As Graphics = Graphics.FromImage(pa2)
            g.CompositingQuality = CompositingQuality.HighQuality
            g.InterpolationMode = InterpolationMode.HighQualityBilinear
            g.SmoothingMode = SmoothingMode.HighQuality
            Using gg As Graphics = Graphics.FromImage(pa)
                gg.CompositingQuality = CompositingQuality.HighQuality
                gg.InterpolationMode = InterpolationMode.HighQualityBilinear
                gg.SmoothingMode = SmoothingMode.HighQuality
                ' With zw = 1 there is one step per row of the upper band. The left edge advances
                ' q = 1 per pass, the right edge e = r1 / l1, and the source w = 1, so the loop
                ' runs l1 + 1 times.
                i = Int(d.l1 / zw)
                q = d.l1 / i
                e = d.r1 / i
                w = d.q1 / i
                z0(0).Y = 0
                z0(1).Y = 0
                z0(2).Y = d.hh
                z(0).Y = 0
                z(1).Y = 0
                z(2).Y = d.hh
                ' pa receives the source shifted up one more row each pass. Drawing it with the
                ' stepped top edge puts that source row at the current left and right heights, and
                ' the following passes overwrite everything below it.
                Do
                    gg.DrawImage(pa0, z0)
                    gg.Flush()
                    g.DrawImage(pa, z)
                    z0(0).Y -= w
                    z0(1).Y = z0(0).Y
                    z0(2).Y = z0(0).Y + d.hh
                    z(0).Y += q
                    z(1).Y += e
                    z(2).Y += q
                Loop Until z(0).Y > d.l1
                ' The whole middle band is drawn in one pass, with the same shift (r1 - l1) for
                ' every row.
                z0(0).Y = 0 - d.q1
                z0(1).Y = 0 - d.q1
                z0(2).Y = z0(0).Y + d.hh
                z(0).Y = d.l1
                z(1).Y = d.r1
                z(2).Y = z(0).Y + d.hh
                gg.DrawImage(pa0, z0)
                gg.Flush()
                g.DrawImage(pa, z)
                ' The lower band steps from l2/r2 down to hh, so the bent edge's rows un..ru are
                ' squeezed (or stretched for a negative bend) into the remaining height.
                i = Int((d.hh - d.l2) / zw)
                q = (d.hh - d.l2) / i
                e = (d.hh - d.r2) / i
                w = (d.hh - d.q2) / i
                z0(0).Y = 0 - d.q2
                z0(1).Y = 0 - d.q2
                z0(2).Y = z0(0).Y + d.hh
                z(0).Y = d.l2
                z(1).Y = d.r2
                z(2).Y = z(0).Y + d.hh
                Do
                    gg.DrawImage(pa0, z0)
                    gg.Flush()
                    g.DrawImage(pa, z)

                    z0(0).Y -= w
                    z0(1).Y = z0(0).Y
                    z0(2).Y = z0(0).Y + d.hh
                    z(0).Y += q
                    z(1).Y += e
                    z(2).Y += q
                Loop Until z(0).Y > d.hh
            End Using
            g.Flush()
        End Using
        pa0.Dispose()
        pa.Dispose()
        Return pa2
    End Function

    ''' <summary>
    ''' Same algorithm as verzerrV with X and Y exchanged: columns are stepped along the width ww,
    ''' the l values set the top edge and the r values the lower-left edge.
    ''' </summary>
    Function verzerrH(ByVal oi As Image, ByVal d As zerrung) As Bitmap
        Dim pa0 As New Bitmap(d.ww, d.hh)
        Dim pa As New Bitmap(d.ww, d.hh)
        Dim pa2 As New Bitmap(d.ww, d.hh)
        Dim i, zw As Integer
        Dim q, w, e As Single
        Dim z0, z As PointF()
        zw = 1
        ReDim z(2)
        ReDim z0(2)
        z0(0).Y = 0 : z0(1).Y = 0 : z0(2).Y = d.hh
        z(0).Y = 0 : z(1).Y = 0 : z(2).Y = d.hh


        Using g As Graphics = Graphics.FromImage(pa0)
            g.DrawImage(oi, -d.ox, -d.oy, oi.Width, oi.Height)
            g.Flush()
        End Using

        Using g As Graphics = Graphics.FromImage(pa2)
            g.CompositingQuality = CompositingQuality.HighQuality
            g.InterpolationMode = InterpolationMode.HighQualityBilinear
            g.SmoothingMode = SmoothingMode.HighQuality
            Using gg As Graphics = Graphics.FromImage(pa)
                gg.CompositingQuality = CompositingQuality.HighQuality
                gg.InterpolationMode = InterpolationMode.HighQualityBilinear
                gg.SmoothingMode = SmoothingMode.HighQuality
                i = Int(d.l1 / zw)
                q = d.l1 / i
                e = d.r1 / i
                w = d.q1 / i
                z0(0).X = 0 : z0(1).X = d.ww : z0(2).X = 0
                z(0).X = 0 : z(1).X = d.ww : z(2).X = 0
                Do
                    gg.DrawImage(pa0, z0)
                    gg.Flush()
                    g.DrawImage(pa, z)
                    z0(0).X -= w
                    z0(1).X = z0(0).X + d.ww
                    z0(2).X = z0(0).X
                    z(0).X += q
                    z(1).X = z(0).X + d.ww
                    z(2).X += e
                Loop Until z(0).X > d.l1
                z0(0).X = 0 - d.q1
                z0(1).X = z0(0).X + d.ww
                z0(2).X = z0(0).X
                z(0).X = d.l1
                z(1).X = z(0).X + d.ww
                z(2).X = d.r1
                gg.DrawImage(pa0, z0)
                gg.Flush()
                g.DrawImage(pa, z)
                i = Int((d.ww - d.l2) / zw)
                q = (d.ww - d.l2) / i
                e = (d.ww - d.r2) / i
                w = (d.ww - d.q2) / i
                z0(0).X = 0 - d.q2
                z0(1).X = z0(0).X + d.ww
                z0(2).X = z0(0).X
                z(0).X = d.l2
                z(1).X = z(0).X + d.ww
                z(2).X = d.r2

                Do
                    gg.DrawImage(pa0, z0)
                    gg.Flush()

                    g.DrawImage(pa, z)
                    z0(0).X -= w
                    z0(1).X = z0(0).X + d.ww
                    z0(2).X = z0(0).X
                    z(0).X += q
                    z(1).X = z(0).X + d.ww
                    z(2).X += e

                Loop Until z(0).X > d.ww
            End Using
            g.Flush()
        End Using
        pa0.Dispose()
        pa.Dispose()

        Return pa2
    End Function


    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' Buttons 8 and 10 zoom around the view centre rather than the pointer.
        dozoom(False, KorrPic.Width / 2, KorrPic.Height / 2)
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        dozoom(True, KorrPic.Width / 2, KorrPic.Height / 2)
    End Sub
End Class
