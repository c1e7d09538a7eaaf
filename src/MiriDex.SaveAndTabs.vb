' Replays a panorama's recorded edit steps and saves the result, and manages tab switching on the
' main form. Button4 rebuilds the picture from LoadImage using the move step in history(1), then
' runs each later history step in order. It saves the result to a temp JPEG and writes an ExifTool
' command into a batch file, which produces "_ppp.jpg" beside the source file fo. Tab changes go
' through TabControl_Click: unsaved work (Flag.change = "CHAN") raises a discard/stay panel, and
' TabChange otherwise commits saved work with nextbitmap and resets the new tab. Horizon detection
' and mouse drags on Foto1 add up offsets in shift and mark the work as changed.
Imports System.Drawing ' für PointF
Imports System.Drawing.Imaging
Imports System.Math
Imports System.Runtime.InteropServices
Imports System.Threading
Imports Microsoft.VisualBasic.FileIO

Partial Public Class MiriDex
    Inherits System.Windows.Forms.Form

    'Fotobearbeitung starten
    '-----------------------
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' gedrücker Button4   Photo bearbeiten
        Dim todo As String
        Dim i As Integer, o As Integer
        ' bmp holds the running result; bbmp receives a copy of it before every step, so each
        ' filter gets a snapshot of the previous result alongside the bitmap being built.
        Dim bbmp As New Bitmap(maxw, maxh, PixelFormat.Format24bppRgb)
        Dim bmp As New Bitmap(maxw, maxh, PixelFormat.Format24bppRgb)
        Dim exewo As String
        exiftool = Label31.Text
        If fo = "" Then Return

        ' Drops the last four characters, which assumes a three-letter extension: "pano.jpg"
        ' becomes "pano" and the target is "pano_ppp.jpg".
        Dim fona As String = fo.Substring(0, Len(fo) - 4)
        Dim foto As String = fona & "_ppp.jpg"
        If FileIO.FileSystem.FileExists(foto) Then Kill(foto)

        Dim foppp As String
        foppp = tempdir & "ppptemp.jpg"
        Dim ArrImgEnc As ImageCodecInfo()
        ArrImgEnc = ImageCodecInfo.GetImageEncoders
        Dim EncPar As New EncoderParameters(1)
        ' The final save uses the second entry of this encoder list, with quality 98 as its only
        ' parameter.
        EncPar.Param(0) = New EncoderParameter(Encoder.Quality, 98)

        ErrorLabel.Text = msg(75, lang)
        DiscButton.Visible = False
        StayButton.Visible = False
        PanelTodo.Visible = True
        PanelSuccess.Visible = True
        PanelBlur.Width = 0
        ' PanelSuccess acts as a progress bar inside PanelTodo, starting at 1 pixel and widened
        ' after each step; DoEvents lets it repaint before the long work begins.
        PanelSuccess.Width = 1
        ErrorPanel.Visible = True
        TabControl.Visible = False
        StatusStatus.Text = msg(37, lang)
        Cursor = Cursors.WaitCursor
        Application.DoEvents()

        ' zu Beginn Bild mit schwarzem Hintergrund erstellen 
        Dim heig As Integer = LoadImage.Height * maxw / LoadImage.Width
        Dim sy As Integer, sx As Integer
        ' Move angles become pixels: 360° spans maxw and 180° spans maxh. The picture sits on the
        ' bottom edge (maxh - heig) before the vertical shift; with maxw 3600 and sx 90°, sx is
        ' 900 pixels.
        sx = history(1).sx * maxw / 360
        sy = maxh - heig + history(1).sy * maxh / 180
        Using gr As Graphics = Graphics.FromImage(bmp)
            gr.CompositingQuality = Drawing2D.CompositingQuality.HighQuality 'überhaupt die Qualität
            gr.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            gr.SmoothingMode = Drawing2D.SmoothingMode.HighQuality ' smoothing (standard int'polation
            gr.Clear(Color.Black)
            ' A second copy closes the horizontal gap so the panorama wraps: with sx 900 and maxw
            ' 3600 the copies start at -2700 and 900 and together cover 0 to 3600.
            If sx > 0 Then
                gr.DrawImage(LoadImage, sx - maxw, sy, maxw, heig)
                gr.DrawImage(LoadImage, sx, sy, maxw, heig)
            Else
                gr.DrawImage(LoadImage, sx, sy, maxw, heig)
                gr.DrawImage(LoadImage, sx + maxw, sy, maxw, heig)
            End If
            gr.Flush(CType(-1, System.Drawing.Drawing2D.FlushIntention))
        End Using
        ' history(0).ro holds the number of recorded steps; entries 1 onward are replayed in the
        ' order they were made.
        For o = 1 To history(0).ro
            Using gr As Graphics = Graphics.FromImage(bbmp)
                gr.DrawImage(bmp, 0, 0, maxw, maxh)
                gr.Flush(CType(-1, System.Drawing.Drawing2D.FlushIntention))
            End Using
            Select Case history(o).td   'Arbeitsgang
                Case "M"  'trifft nur bei history(1) zu 
                Case "H"  'Himmel
                    himmel.eh = history(o).he
                    himmel.ho = history(o).co
                    himmel.hu = history(o).cu
                    himmel.fo = history(o).fo
                    himmel.fu = history(o).fu
                    skyo = history(o).fo
                    skyu = history(o).fu
                    himmelfarb(bbmp, bmp)
                Case "G"  'Erdfarbe
                    himmel.eh = history(o).he
                    himmel.ho = history(o).co
                    himmel.hu = history(o).cu
                    himmel.fo = history(o).fo
                    himmel.fu = history(o).fu
                    erdo = history(o).fo
                    erdu = history(o).fu
                    erdfarb(bbmp, bmp)
                Case "F"  'Farben 
                    ' Colour values are stored in thousandths, so the neutral 1000 becomes a
                    ' factor of 1.0.
                    vaeri.ro = history(o).ro / 1000
                    vaeri.gr = history(o).gr / 1000
                    vaeri.bl = history(o).bl / 1000
                    vaeri.he = history(o).he / 1000
                    vaeri.ko = history(o).ko / 1000
                    vaeri.sa = history(o).sa / 1000
                    vaeri.ga = history(o).ga / 1000
                    faerbe(bbmp, bmp)
                Case "B" 'blur
                    todo = history(o).el
                    ' The blur step text starts with a single-digit count of regions, so at most
                    ' nine are read. heig is reused here as that count.
                    heig = Val(todo.Substring(0, 1))
                    blure(0, 0) = heig
                    For i = 1 To heig      ' CallbackParameter wieder dekodieren (dekodierung muß in einer Schleife laufen!!)
                        ' Each pass cuts the text after the next space, so the letter searches
                        ' below start at the current region. The first character gives the kind (E
                        ' maps to 0, R to 1).
                        sy = InStr(todo, " ", CompareMethod.Binary)
                        todo = todo.Substring(sy)
                        If todo.Substring(0, 1) = "E" Then blure(i, 5) = 0
                        If todo.Substring(0, 1) = "R" Then blure(i, 5) = 1
                        sy = InStr(todo, "x", CompareMethod.Binary)
                        sx = InStr(sy, todo, ",", CompareMethod.Binary)
                        ' Reading starts two characters after the letter, skipping one separator,
                        ' and Val stops at the comma that the length takes in.
                        blure(i, 1) = Val(todo.Substring(sy + 1, sx - sy - 1))
                        sy = InStr(todo, "y", CompareMethod.Binary)
                        sx = InStr(sy, todo, ",", CompareMethod.Binary)
                        blure(i, 2) = Val(todo.Substring(sy + 1, sx - sy - 1))
                        sy = InStr(todo, "a", CompareMethod.Binary)
                        sx = InStr(sy, todo, ",", CompareMethod.Binary)
                        blure(i, 3) = Val(todo.Substring(sy + 1, sx - sy - 1))
                        sy = InStr(todo, "b", CompareMethod.Binary)
                        sx = InStr(sy, todo, ",", CompareMethod.Binary)
                        blure(i, 4) = Val(todo.Substring(sy + 1, sx - sy - 1))
                    Next
                    blur(bbmp, bmp)
                Case Else
                    Stop
            End Select
            ' The bar reaches o/(ro+1) of the panel, which leaves the last share for saving and
            ' ExifTool.
            PanelSuccess.Width = PanelTodo.Width * o / (history(0).ro + 1)
            Application.DoEvents()
            System.Threading.Thread.Sleep(100)
            Application.DoEvents()
            ' Setting o past the bound ends the loop at the first following entry whose code sorts
            ' below "A", such as an empty one.
            If history(o + 1).td < "A" Then o = 999
        Next
        ' zum Abschluß speichern
        bmp.Save(foppp, ArrImgEnc(1), EncPar)
        bbmp.Dispose()
        bmp.Dispose()

        ' Exiftool - Eintrag von Exifwerten
        exewo = gf(exiftool) & " "
        exewo &= "-make=" & gf(TextBox1.Text) & " "
        exewo &= "-model=" & gf(TextBox2.Text) & " "
        exewo &= "-exifimagewidth=" & gf(TextBox3.Text) & " "
        exewo &= "-exifimageheight=" & gf(TextBox4.Text) & " "
        exewo &= "-gpslatitude=" & gf(TextBox7.Text) & " "
        exewo &= "-gpslatituderef=" & gf(TextBox6.Text) & " "
        exewo &= "-gpslongitude=" & gf(TextBox9.Text) & " "
        exewo &= "-gpslongituderef=" & gf(TextBox8.Text) & " "
        exewo &= "-gpsaltitude=" & gf(TextBox12.Text) & " "
        ' Date and time boxes are joined with a space into one value that sets all date tags at
        ' once.
        exewo &= "-alldates=" & gf(TextBox13.Text & " " & TextBox14.Text) & " "
        exewo &= "-artist=" & gf(TextBox15a.Text) & " "
        exewo &= "-imagedescription=" & gf(TextBox15b.Text) & " "
        exewo &= "-software=" & gf("Mibelio's Panorama Program") & " "
        If CheckRight.Checked Then
            exewo &= "-rights=" & gf(crecom) & " "
            exewo &= "-usageterms=" & gf(crecom) & " "
        End If
        exewo &= gf(foppp)   'Quelle
        exewo &= " -o " & gf(foto)   'Ziel

        ' File number 1 must be free here. Print writes the whole command as a single line of the
        ' batch file.
        FileOpen(1, exifbat, OpenMode.Output)
        Print(1, exewo)
        FileClose(1)
        ' Shell waits until the batch file has run, so the work files are no longer needed below.
        Shell(gf(exifbat), AppWinStyle.Hide, True)
        Application.DoEvents()
        Thread.Sleep(1000)
        Application.DoEvents()
        If CheckDelWork.Checked Then
            ' The batch, log and temp JPEG are removed only when the user asked for it; otherwise
            ' they stay for inspection.
            Kill(exifbat)
            If FileIO.FileSystem.FileExists(exiflog) Then Kill(exiflog)
            If FileIO.FileSystem.FileExists(foppp) Then Kill(foppp)
        End If
        If CheckDelOrig.Checked Then
            ' The source goes only once ExifTool has made the new file from it.
            For i = 1 To 300
                If FileIO.FileSystem.FileExists(foto) Then Exit For
                Thread.Sleep(100)
            Next
            If FileIO.FileSystem.FileExists(foto) Then Kill(fo)
        End If
        Enabled = True
        ErrorPanel.Visible = False
        TabControl.Visible = True
        StatusStatus.Text = msg(38, lang)
        Cursor = Cursors.Default
        todoset(5)
    End Sub

    'Grad/Minuten/Sekunden in Dezimalgrad umrechnen
    '----------------------------------------------
    Function degs(ti As String) As String
        ' Turns text like 12 deg 34' 56.7" N into decimal degrees. The parts before "deg", between
        ' "deg" and the apostrophe, and between the apostrophe and the double quote are degrees,
        ' minutes and seconds; Val skips their leading spaces. For example, 12 + 34/60 + 56.7/3600
        ' gives about 12.58242.
        Dim d1 As Integer, d2 As Integer, d3 As Single, pos As Integer
        pos = InStr(ti, "'")
        d1 = InStr(ti, Chr(34))
        d2 = InStr(ti, "deg")
        ' Only when none of the three markers is present does the text come back unchanged, so
        ' plain decimal values pass through.
        If pos + d1 + d2 < 1 Then
            degs = ti
            Exit Function
        End If
        d3 = Val(ti.Substring(0, d2 - 2)) + Val(ti.Substring(d2 + 2, pos - d2 - 3)) / 60
        d3 += Val(ti.Substring(pos, d1 - pos)) / 3600
        ' An S or W anywhere in the text makes the result negative, following the south and west
        ' sign convention.
        If InStr(ti, "S") > 0 Or InStr(ti, "W") > 0 Then d3 = -d3
        degs = LTrim(Str(d3))
    End Function

    'Menüauswahl
    '-----------
    Private Sub TabControl_Click(sender As Object, e As EventArgs) Handles TabControl.Click
        ' Clicking the tab that is already current does nothing.
        If TabControl.SelectedIndex = Flag.currtab Then Return
        ' While Flag.staytab is 1 to 4, the selection is forced back to the last tab and focus
        ' goes to the text box tied to that value.
        If Flag.staytab = 1 Then
            TabControl.SelectedIndex = TabControl.TabCount - 1
            TextBox86.Focus()
            Return
        End If
        If Flag.staytab = 2 Then
            TabControl.SelectedIndex = TabControl.TabCount - 1
            TextBox87.Focus()
            Return
        End If
        If Flag.staytab = 3 Then
            TabControl.SelectedIndex = TabControl.TabCount - 1
            TextBox88.Focus()
            Return
        End If
        If Flag.staytab = 4 Then
            TabControl.SelectedIndex = TabControl.TabCount - 1
            TextBox89.Focus()
            Return
        End If
        ' The tab has already switched by now. The panel asks first, and StayButton puts
        ' Flag.currtab back.
        If Flag.change = "CHAN" And TabControl.SelectedIndex <> Flag.currtab Then
            ' errorstat 1 marks that the discard/stay question is open; both answer buttons reset
            ' it to 0.
            Flag.errorstat = 1
            ErrorLabel.Text = msg(70, lang) 'Im Bearbeitungsgang gibt es noch ungesicherte Veränderungen!
            DiscButton.Text = msg(71, lang)
            StayButton.Text = msg(72, lang)
            TabControl.Visible = False
            ErrorPanel.Visible = True
            PanelBlur.Width = 0
            DiscButton.Visible = True
            StayButton.Visible = True
            PanelTodo.Visible = False
            PanelSuccess.Visible = False
            Return
        End If
        TabChange()
    End Sub

    'Abspeichern und Reset beim Tabwechsel
    '-------------------------------------
    Sub TabChange()
        ' Saved changes on tabs 1, 2 and 3 are committed before the tab's reset throws away the
        ' working copy; the Blur tab's OK commits its own.
        If Flag.change = "SAVE" And Flag.currtab = 1 Then nextbitmap()
        If Flag.change = "SAVE" And Flag.currtab = 2 Then nextbitmap()
        If Flag.change = "SAVE" And Flag.currtab = 3 Then nextbitmap()
        ' Opening Tab8 rebuilds the readable step list from history, numbered from 1.
        If TabControl.SelectedTab.Name = "Tab8" Then
            ToDoList.Items.Clear()
            Dim todo As String, Ti As Integer = 0
            If history(1).td = "M" Then Ti = 0
            For i = 1 To 99
                todo = LTrim(Str(i + Ti)) & ". "
                ' Single-digit numbers get a leading space so " 9. " and "10. " line up.
                If i + Ti < 10 Then todo = " " & todo
                ' Entries with other codes, including empty ones, add nothing, but the loop still
                ' checks all 99 slots.
                Select Case history(i).td
                    Case "F"
                        todo &= "Col:"
                        ' Only values that differ from neutral are listed: 1000 for the factors
                        ' and 0 for he.
                        If history(i).ro <> 1000 Then todo &= " ro=" & LTrim(Str(history(i).ro))
                        If history(i).gr <> 1000 Then todo &= " gr=" & LTrim(Str(history(i).gr))
                        If history(i).bl <> 1000 Then todo &= " bl=" & LTrim(Str(history(i).bl))
                        If history(i).he <> 0 Then todo &= " he=" & LTrim(Str(history(i).he))
                        If history(i).ko <> 1000 Then todo &= " ko=" & LTrim(Str(history(i).ko))
                        If history(i).sa <> 1000 Then todo &= " sa=" & LTrim(Str(history(i).sa))
                        If history(i).ga <> 1000 Then todo &= " ga=" & LTrim(Str(history(i).ga))
                        ToDoList.Items.Add(todo)
                    Case "H"
                        todo &= "Sky:"
                        If history(i).he <> 0 Then todo &= " enh=" & prozent(history(i).he, 1000)
                        todo &= " upp=" & prozent(history(i).co, 1000)
                        todo &= " low=" & prozent(history(i).cu, 1000)
                        todo &= " col=" & history(i).fo.ToString()
                        ToDoList.Items.Add(todo)
                    Case "G"
                        todo &= "Gnd:"
                        If history(i).he <> 0 Then todo &= " enh=" & prozent(history(i).he, 1000)
                        todo &= " upp=" & prozent(history(i).co, 1000)
                        todo &= " low=" & prozent(history(i).cu, 1000)
                        todo &= " col=" & history(i).fo.ToString()
                        ToDoList.Items.Add(todo)
                    Case "M"
                        todo &= "Move:"
                        ' The move step always reads its angles from history(1).
                        If history(1).sx <> 0 Then todo &= " horz=" & LTrim(Str(history(1).sx)) & "°"
                        If history(1).sy <> 0 Then todo &= " vert=" & LTrim(Str(history(1).sy)) & "°"
                        ToDoList.Items.Add(todo)
                    Case "B"
                        todo &= "Blur:" & history(i).el
                        ToDoList.Items.Add(todo)
                End Select
            Next
        End If

        If TabControl.SelectedIndex = 0 Then
            ' Tab 0 shows the current output size, which Button4 writes as the EXIF image width
            ' and height.
            TextBox3.Text = LTrim(Str(maxw))
            TextBox4.Text = LTrim(Str(maxh))
        End If
        Dim tabi As Integer = TabControl.SelectedIndex
        ' Tabs 1 to 5 need a loaded file; without one, the form falls back to tab 0.
        If tabi > 0 And tabi < 6 And fo = "" Then TabControl.SelectedIndex = 0
        ' currtab is updated only after that fallback, so it always names the tab actually shown.
        Flag.currtab = TabControl.SelectedIndex
        If TabControl.SelectedIndex = 1 Then
            Reset1()
            RadioH.Checked = True
        End If
        If TabControl.SelectedIndex = 2 Then Reset2()
        If TabControl.SelectedIndex = 3 Then Reset3()
        If TabControl.SelectedIndex = 4 Then Reset4()
        If TabControl.SelectedIndex = 5 Then Reset5()
    End Sub

    'prozentangabe formatieren
    '-------------------------
    Public Function prozent(z As Integer, n As Integer) As String
        ' Rounds half up to one decimal: z 1234, n 1000 gives Int(1234.5)/10 = 123.4, shown as
        ' "123.4%".
        Return LTrim(Str(Int(1000 * z / n + 0.5) / 10)) & "%"
    End Function


    'Helligkeit eines Punktes errechnen
    '       BackColor.B ist ein Integer von 0...255
    '       Umrechnung von R.G.B in Helligkeit im Intervall 0...255
    '--------------------------------------------------------------------------------------
    Public Function brightness(co As Color) As Single
        ' The weights add up to 1, so the result stays in 0 to 255: white gives 255, and pure
        ' green gives sqrt(0.587·255²) ≈ 195.4.
        Return CSng(Math.Sqrt(0.299 * co.R ^ 2 + 0.587 * co.G ^ 2 + 0.114 * co.B ^ 2))
    End Function

    'Ausrichten Horizont
    '-------------------
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        MoveHorizont()
    End Sub
    Sub MoveHorizont()
        ' Each column of the previous bitmap WorkMap(wmapz-1) votes for one horizon row, and the
        ' row with the most votes is moved to row 200.
        Dim i As Integer, x As Integer, y As Integer, j As Integer, k As String
        Dim pb As Integer, pu As Integer
        Dim col As Color, help(ph) As Integer, pixel(6) As Integer
        Cursor = Cursors.WaitCursor
        Enabled = False
        For i = 0 To ph
            help(i) = 0
        Next
        j = wmapz - 1
        For i = 0 To pw - 1
            k = "R"
            ' The first pixel with blue above 20 starts a 6-pixel brightness window below it; in the
            ' bottom six rows there is no room for one.
            For y = 5 To ph - 1              'Rote Boje suchen
                col = WorkMap(j).GetPixel(i, y)
                If col.B > 20 And k = "R" And y < 394 Then
                    For x = 1 To 6
                        pixel(x) = CInt(brightness(WorkMap(j).GetPixel(i, y + x))) 'Brightness ergibt die Helligkeit eines Farbwerts
                    Next
                    k = "H"
                    y = y + 6
                End If
                If k = "H" Then
                    For x = 1 To 5
                        pixel(x) = pixel(x + 1)
                    Next
                    ' The six-pixel window slides down one row at a time. Pixels 1 to 3 are the
                    ' upper half and 4 to 6 the lower half.
                    pixel(6) = CInt(brightness(WorkMap(j).GetPixel(i, y)))
                    pb = CInt((pixel(1) + pixel(2) + pixel(3)) / 3)
                    pu = CInt((pixel(4) + pixel(5) + pixel(6)) / 3)
                    ' A drop of more than 50 in mean brightness from the upper to the lower half
                    ' counts as the horizon. Setting y to ph ends the scan for this column, so
                    ' each column votes at most once.
                    If pb - pu > 50 Then
                        help(y) = help(y) + 1
                        y = ph
                        k = "G"
                    End If
                End If
            Next
        Next
        x = 0
        For i = 0 To ph
            ' The strict ">" keeps the topmost row when counts tie.
            If help(i) > x Then
                y = i
                x = help(i)
            End If
        Next
        ' For example, a winning row of 230 gives yv = -30, which shifts the picture up by 30
        ' pixels.
        shift.yv = 200 - y
        Cursor = Cursors.Default
        Enabled = True
        Flag.conv = 2
        Button10.Enabled = True
        Button19.Enabled = True
        ' Marking the work "CHAN" makes a later tab switch ask before the change is thrown away.
        Flag.change = "CHAN"
        aktstatus()
        Display1()
    End Sub

    'Karte öffnen auf dem derzeitigen Ort
    '------------------------------------
    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        Dim uri As String, search As String
        ' degs turns degree-minute-second text into signed decimal degrees, which are used both
        ' for the place marker and for the map centre at zoom 17.
        Dim lat As String = degs(TextBox7.Text)
        Dim lon As String = degs(TextBox9.Text)

        uri = "https://www.google.com/maps/place/" & lat & "+" & lon & "/@" & lat & "," & lon & ",17z"
        search = uri & "/data=!3m1!1e3!4m5!3m4!1s0x0:0x0!8m2!3d" & lat & "!4d" & lon
        System.Diagnostics.Process.Start(search)
    End Sub
    Private Sub StayButton_Click(sender As Object, e As EventArgs) Handles StayButton.Click
        ' currtab still holds the tab that was left, because TabChange did not run. Setting
        ' SelectedIndex from code does not raise Click, so the question panel does not return.
        TabControl.SelectedIndex = Flag.currtab
        Flag.errorstat = 0
        ErrorPanel.Visible = False
        TabControl.Visible = True
    End Sub
    Private Sub DiscButton_Click(sender As Object, e As EventArgs) Handles DiscButton.Click
        ' Clearing the change flag means TabChange commits nothing, since only "SAVE" is
        ' committed, and then resets the newly chosen tab.
        Flag.change = ""
        aktstatus()
        Flag.errorstat = 0
        ErrorPanel.Visible = False
        TabControl.Visible = True
        TabChange()
    End Sub

    'Reset bei Tab Wechsel
    '---------------------
    Sub Reset()
        If fo = "" Or Flag.imgload = False Then
            Stop 'darf nicht passieren
        Else
            ' The working bitmap wmapz is overwritten with the last committed one, wmapz-1, which
            ' discards any edits that were not saved.
            Using gr As Graphics = Graphics.FromImage(WorkMap(wmapz))
                gr.DrawImage(WorkMap(wmapz - 1), 0, 0)
                gr.Flush(CType(-1, System.Drawing.Drawing2D.FlushIntention))  'auch so wird das Bild sofort in die Basis eingetragen
            End Using
        End If

        Flag.change = "" 'hier überhaupt nicht kommentieren, da sonst beim Hin- und Herschalten der Tabs immer der Hinweis-
        ' Previous changes will be lost kommt
        aktstatus()
        ' Str gives a leading space for positive numbers, so this shows e.g. "Bitmap 1".
        StatusBitmap.Text = "Bitmap" & Str(wmapz)
    End Sub

    Sub Reset1()

        shift.xp = 0
        shift.yp = 0
        shift.xg = 0
        shift.yg = 0
        shift.xv = 0
        shift.yv = 0
        ' Setting the step count to 0 empties the recorded history, and wmapz 1 makes bitmap 1 the
        ' working copy of bitmap 0.
        history(0).ro = 0
        Button10.Enabled = False    'fixansich überhaupt auf false
        Button19.Enabled = False
        ' The map button needs both coordinates filled in.
        If TextBox7.Text = "" Or TextBox9.Text = "" Then
            Button17.Enabled = False
        Else
            Button17.Enabled = True
        End If
        wmapz = 1
        Reset()
        Display1()
    End Sub

    'Errechnen der Schiebewerte
    '--------------------------
    Sub calcmove(ByVal sk As Integer)
        'Parameter sk= Skalierung
        Dim ylimit As Single, ps As String = ""
        ' sk is the pixel width for 360°. The vertical limit 0.4722·sk is about 170°, e.g. 340
        ' pixels when sk is 720.
        ylimit = 0.4722
        ' The horizontal total wraps into -sk/2 to sk/2, so turning past 180° continues from the
        ' other side.
        If shift.xp + shift.xv > sk / 2 Then shift.xv -= sk
        If shift.xp + shift.xv < -sk / 2 Then shift.xv += sk
        If shift.yp + shift.yv > ylimit * sk Then shift.yv = ylimit * sk - shift.yp ' maximal sk /2
        If shift.yp + shift.yv < -ylimit * sk Then shift.yv = -ylimit * sk - shift.yp
        ' Rounds the pixel total to the nearest whole degree: sk 720 with a total of 100 gives
        ' 36000/720 = 50, then Int(50.5) = 50.
        shift.xg = Int(0.5 + CInt((shift.xp + shift.xv) * 360) / sk)
        shift.yg = Int(0.5 + CInt((shift.yp + shift.yv) * 360) / sk)
        shift.xt = LTrim(Str(shift.xg)) & "°"
        ' The local arrow text uses the signed values before the "+" prefix is added to xt and yt.
        ' A negative yg means the picture moves up.
        If shift.xg > 0 Then ps = ChrW(&H2192) & " " & shift.xt & "    "

        If shift.xg < 0 Then ps = ChrW(&H2190) & " " & shift.xt & "    "
        If shift.xg > 0 Then shift.xt = "+" & shift.xt
        shift.yt = LTrim(Str(shift.yg)) & "°"
        If shift.yg < 0 Then ps &= ChrW(&H2191) & " " & shift.yt
        If shift.yg > 0 Then ps &= ChrW(&H2193) & " " & shift.yt
        If shift.yg > 0 Then shift.yt = "+" & shift.yt
    End Sub

    'Visueller Mauszeiger beim Verschieben
    '-------------------------------------
    Private Sub Foto1_MouseDown(sender As Object, e As MouseEventArgs) Handles Foto1.MouseDown
        If fo = "" Then Return
        ' A new drag starts only when none is running. The start point and direction come from the
        ' radio buttons.
        If Flag.movehv = "" Then
            shift.xm = e.X
            shift.ym = e.Y
            If RadioH.Checked Then
                Flag.movehv = "H"
                Foto1.Cursor = Cursors.SizeWE
            End If
            If RadioV.Checked Then
                Flag.movehv = "V"
                Foto1.Cursor = Cursors.SizeNS
            End If
        End If
    End Sub
    Private Sub Foto1_MouseUp(sender As Object, e As MouseEventArgs) Handles Foto1.MouseUp
        If Flag.movehv = "" Then Return
        ' When the drag ends, the live offset xp or yp is added to the stored offset and cleared,
        ' so the next drag starts from zero.
        If Flag.movehv = "H" Then
            shift.xv += shift.xp
            shift.xp = 0
        End If
        If Flag.movehv = "V" Then
            shift.yv += shift.yp
            shift.yp = 0
        End If
        Flag.movehv = ""
        Flag.conv = 2
        Foto1.Cursor = Cursors.SizeAll
        Button10.Enabled = True
        Button19.Enabled = True
        Flag.change = "CHAN"
        aktstatus()
        Display1()
    End Sub
End Class
