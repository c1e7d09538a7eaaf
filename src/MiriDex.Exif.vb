Imports System.IO
Imports System.Drawing.Imaging

Partial Public Class MiriDex
    Inherits System.Windows.Forms.Form

    Private Sub PanoExif_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim i As Integer

        ' Every slot from 0 to maxmaps gets its own pw x ph bitmap, and load3 draws into slots 0,
        ' 1 and 9.
        For i = 0 To maxmaps
            WorkMap(i) = New Bitmap(pw, ph, PixelFormat.Format24bppRgb)
        Next

        'directory

        currdir = CurDir()

        tempdir = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & IO.Path.DirectorySeparatorChar & tempsubdir
        If Not Directory.Exists(tempdir) Then
            MkDir(tempdir)
        End If

        ' The drive is changed before the folder because ChDir alone does not switch the current
        ' drive; this assumes tempdir starts with a drive letter.
        ChDrive(tempdir.Substring(0, 1))
        ChDir(tempdir)

        exifbat = exbat
        exiflog = exlog

        RegistryLoad()

        Text = "Mibelio's Panorama Program v" & version

        shift.yt = ""
        shift.xt = ""
        shift.yp = 0
        shift.xp = 0
        shift.xv = 0
        shift.yv = 0

        TextBoxBreite.Text = ""
        sprache()
        fi = ""
        fo = ""
        Flag.movehv = ""
        Flag.conv = -1
        Flag.delete = False
        ' Setting this text raises TextBoxBreite_TextChanged, which derives maxh and fills
        ' Label23.
        TextBoxBreite.Text = LTrim(Str(maxw))
        Button39.Enabled = False
        todoset(1)
        Flag.currtab = 0
    End Sub

    Private Sub PanoExif_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        RegistrySave()

        ' Restores the working directory that was saved in PanoExif_Load.
        ChDrive(currdir.Substring(0, 1))
        ChDir(currdir)
    End Sub

    Public Sub ListLanguage_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListLanguage.SelectedIndexChanged
        If Flag.busy Then Exit Sub
        ' The list index is zero-based, while lang counts from 1 as the msg table's second index.
        lang = ListLanguage.SelectedIndex + 1
        sprache()
    End Sub

    Public Sub Label31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label31.Click

        OpenFileDialog1.Filter = "EXE|*.exe"
        If OpenFileDialog1.ShowDialog <> DialogResult.OK Then Exit Sub
        ' The chosen exiftool path is kept only in the label's text; Button1_Click reads it back
        ' from there.
        Label31.Text = OpenFileDialog1.FileName
    End Sub

    Public Sub TextBoxBreite_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxBreite.TextChanged
        ' Empty text leaves maxw unchanged, but maxh is still recomputed.
        If TextBoxBreite.Text > "" Then maxw = Val(TextBoxBreite.Text)
        ' CInt rounds half to even, so a width of 5301 gives maxh 2650 (from 2650.5), and 6000
        ' gives 3000.
        maxh = CInt(maxw / 2)
        Label23.Text = msg(43, lang) & Str(maxh) & " px."
        Label23.ForeColor = System.Drawing.Color.Black
        If maxw < 5300 Or maxw > 12000 Then
            Label23.ForeColor = System.Drawing.Color.Red
        Else
            Label23.Text = Label23.Text & "  (OK.)"
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim namout = exiflog & ".tmp"
        ToolTip8.SetToolTip(LabelQN, "")
        ' A path shorter than 4 characters counts as not chosen, and the user is sent to tab 7 to
        ' pick the executable.
        If Len(Label31.Text) < 4 Then
            TabControl.SelectedIndex = 7
            Exit Sub
        End If
        exiftool = Label31.Text

        OpenFileDialog1.Filter = "JPG|*.jpg"
        If OpenFileDialog1.ShowDialog <> DialogResult.OK Then Exit Sub
        LabelQN.Text = ""
        LabelZN.Text = ""
        StatusStatus.Text = msg(36, lang)
        Cursor = Cursors.WaitCursor
        Enabled = False
        System.Windows.Forms.Application.DoEvents()
        fi = OpenFileDialog1.FileName
        ToolTip8.SetToolTip(LabelQN, fi)

        ' Keeps the folder part including its trailing backslash: "C:\Pics\pano.jpg" gives
        ' "C:\Pics\".
        Dim k = fi.Substring(0, lInstr(fi, "\"))
        StatusDir.Text = k & "  "
        Dim jl = 0
        Flag.conv = -1
        Button4.Enabled = False
        LabelQN.Text = fina(fi, 0)

        ' The old log is deleted so that the wait loop below only sees the log this run produces.
        If FileIO.FileSystem.FileExists(exiflog) Then
            Kill(exiflog)
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(1000)
            System.Windows.Forms.Application.DoEvents()
        End If

        FileOpen(1, exifbat, OpenMode.Output)
        ' Percent signs are doubled because cmd treats % in a batch file as variable expansion.
        ' The output goes to a .tmp name first.
        Print(1, gf(exiftool.Replace("%", "%%")) & " " & gf(fi.Replace("%", "%%")) & " > " & gf((tempdir & "\" & namout).Replace("%", "%%")) & Chr(10) & Chr(13))
        ' The rename makes the log appear only after exiftool has finished writing, so its
        ' existence signals completion.
        Print(1, "ren " & gf(namout) & " " & gf(exiflog) & Chr(10) & Chr(13))
        FileClose(1)
        Shell(gf(exifbat), AppWinStyle.Hide)
        ' Polls once a second with no time limit, keeping the UI responsive through DoEvents.
        Do
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(1000)
            System.Windows.Forms.Application.DoEvents()
        Loop Until FileIO.FileSystem.FileExists(exiflog)

        ' problem, if the file exists but is not ready to read
        On Error GoTo pr
        System.Windows.Forms.Application.DoEvents()
' While the handler is active, a failing FileOpen jumps back here, waits a second and tries again
' until the open succeeds.
pr:
        System.Threading.Thread.Sleep(1000)
        System.Windows.Forms.Application.DoEvents()
        FileOpen(1, exiflog, OpenMode.Input)
        System.Windows.Forms.Application.DoEvents()
        On Error GoTo 0

        Dim fulstring, s1, s2 As String, z2 As Integer
        ' The fields are emptied first, so a tag the new file lacks keeps no earlier file's value.
        For Each t As TextBox In {TextBox1, TextBox2, TextBox6, TextBox7, TextBox8, TextBox9, TextBox11, TextBox12, TextBox13, TextBox14, TextBox15b}
            t.Text = ""
        Next
        While Not EOF(1)
            fulstring = LineInput(1)
            ' The colon position from the first line is reused for every line, because exiftool
            ' pads all tag names to one column.
            If jl = 0 Then jl = InStr(fulstring, ":")
            ' For "Make   : RICOH" with the colon at 1-based position 8, the tag is the first 6
            ' characters, trimmed to "Make". The value starts two characters after the colon and
            ' is "RICOH".
            s1 = RTrim(fulstring.Substring(0, jl - 2))
            s2 = fulstring.Substring(jl + 1)
            If s1 = "Make" Then TextBox1.Text = s2
            If s1 = "Camera Model Name" Then TextBox2.Text = s2
            If s1 = "Exif Image Width" Then TextBox3.Text = s2
            If s1 = "Exif Image Height" Then TextBox4.Text = s2
            If s1 = "GPS Latitude Ref" Then TextBox6.Text = s2
            If s1 = "GPS Latitude" Then TextBox7.Text = s2
            If s1 = "GPS Longitude Ref" Then TextBox8.Text = s2
            If s1 = "GPS Longitude" Then TextBox9.Text = s2
            If s1 = "GPS Altitude Ref" Then TextBox11.Text = s2
            If s1 = "GPS Altitude" Then TextBox12.Text = s2
            If s1 = "Create Date" Then
                ' "2016:05:01 12:30:00" splits at the first space into the date part for TextBox13
                ' and the time part for TextBox14.
                z2 = InStr(s2, " ")
                TextBox13.Text = RTrim(s2.Substring(0, z2))
                TextBox14.Text = LTrim(s2.Substring(z2))
            End If
            If s1 = "Image Description" Then TextBox15b.Text = s2
        End While
        FileClose(1)
        ' The log is kept unless deletion is checked, so it can be inspected afterwards.
        If CheckDelWork.Checked Then Kill(exiflog)

        Enabled = True
        Cursor = Cursors.Default
        StatusStatus.Text = msg(35, lang)
        todoset(2)
    End Sub

    Function gf(ByVal tt As String) As String
        ' Wraps the text in double quotes so that paths with spaces stay one argument in the batch
        ' file.
        Return """" & tt & """"
    End Function


    Function fina(ByVal ff As String, ByVal az As Integer) As String

        '*-----------------------------------------------------------------------------
        '* finds string after az = slash number, az=0 first netry
        '*-----------------------------------------------------------------------------

        Dim ffi As String, ffp As Integer

        ffi = ff
        ' Drops leading segments up to the first backslash until only az backslashes remain, so
        ' fina("C:\Pics\pano.jpg", 0) passes through "Pics\pano.jpg" and returns "pano.jpg".
        While slashcnt(ffi) <> az
            If az < 0 Then
                ffi = ffi.Substring(0, lInstr(ffi, "\"))
            Else
                ffp = InStr(ffi, "\")
                ffi = ffi.Substring(ffp)
            End If
        End While

        fina = ffi
    End Function

    ''' <summary>
    ''' Counts backslashes in tt.
    ''' </summary>
    Function slashcnt(ByVal tt As String) As Integer

        Dim q, z As Integer

        q = 0
        Do
            ' Each search starts one character past the previous hit; InStr returns 0 when none is
            ' left, which ends the loop.
            z = InStr(z + 1, tt, "\")
            If z > 0 Then q = q + 1
        Loop While z >= 1
        slashcnt = q
    End Function

    Function lInstr(ByVal ti As String, ByVal ts As String) As Integer
        'last position of a string
        Dim qi, qp As Integer

        ' Only single characters are compared, so ts must be one character long; 0 is returned
        ' when it is not found.
        For qi = Len(ti) To 1 Step -1
            If Mid(ti, qi, 1) = ts Then
                qp = qi
                Exit For
            End If
        Next qi
        lInstr = qp
    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        fo = ""

        Flag.conv = 0
        ToolTip9.SetToolTip(LabelZN, "")
        OpenFileDialog1.Filter = "JPG|*.jpg"
        If OpenFileDialog1.ShowDialog <> DialogResult.OK Then Exit Sub

        ' The flag stays False until load3 has the picture, so a failed load leaves it cleared.
        Flag.imgload = False

        fo = OpenFileDialog1.FileName
        load2()
    End Sub

    Sub load2()
        ToolTip9.SetToolTip(LabelZN, fo)
        LabelZN.Text = fina(fo, 0)
        StatusFile.Text = fo

        ' Image.FromFile keeps the file open for as long as LoadImage holds the image, so the
        ' previous image is released first.
        If LoadImage IsNot Nothing Then LoadImage.Dispose()
        LoadImage = Image.FromFile(fo)

        load3()
    End Sub

    Sub load3()

        Dim ff As Single
        Flag.imgload = True
        ' Flag.conv becomes 1 when either side is smaller than the target maxw x maxh, and
        ' otherwise keeps the 0 set by Button2_Click.
        If LoadImage.Width < maxw Then Flag.conv = 1
        If LoadImage.Height < maxh Then Flag.conv = 1
        TextBox3.Text = LTrim(Str(LoadImage.Width))
        ' j1 is the source height scaled to width pw; a 6000x3000 source with pw 800 gives 400. ff
        ' = ph - j1 aligns the picture to the bottom, and a negative ff crops its top.
        Dim j1 = CInt(LoadImage.Height * pw / LoadImage.Width)
        ff = ph - j1

        ' A failure while drawing jumps to gd, which shows message 101 and skips all the state
        ' updates below.
        On Error GoTo gd

        'bild skaliert auf 800x400
        Using g As Graphics = Graphics.FromImage(WorkMap(0))
            g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            g.InterpolationMode = Drawing2D.InterpolationMode.Bicubic
            g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            g.Clear(Color.Black)
            g.DrawImage(LoadImage, 0, ff, pw, j1)
        End Using

        On Error GoTo 0

        Using g As Graphics = Graphics.FromImage(WorkMap(1))
            g.DrawImage(WorkMap(0), 0, 0, pw, ph)
        End Using

        'undomap
        Using g As Graphics = Graphics.FromImage(WorkMap(9))
            g.DrawImage(WorkMap(0), 0, 0, pw, ph)
        End Using

        wmapz = 1
        TextBox4.Text = LTrim(Str(LoadImage.Height))
        ff = LoadImage.Width / LoadImage.Height
        ' Rounds the aspect ratio to three decimals: 4000/2250 = 1.7777… becomes Int(1778.28) /
        ' 1000 = 1.778.
        ff = Int(1000 * ff + 0.5) / 1000.0
        LabelSV.Text = msg(39, lang) & Str(ff) & " : 1"
        history(0).ro = 0
        TextBox7.Text = degs(TextBox7.Text)
        TextBox9.Text = degs(TextBox9.Text)

        Button23.Enabled = True
        Button24.Enabled = True
        Button20.Enabled = True
        Button25.Enabled = True
        Button53.Enabled = True
        Button54.Enabled = True
        Button50.Enabled = True
        Button55.Enabled = True

        shift.yt = ""
        shift.xt = ""
        shift.yp = 0
        shift.xp = 0
        himmel.eh = -1
        himmel.ho = -1
        himmel.hu = -1
        Flag.change = ""
        aktstatus()
        Button4.Enabled = True
        Button5.Enabled = True
        Button39.Enabled = False
        Button20.Enabled = True
        Flag.errorstat = 0
        todoset(3)

        Dim j2, j3 As Integer
        j2 = LoadImage.Height
        j3 = LoadImage.Width
        ' Shows the planned resize, with height scaled in proportion: 5376x2688 with maxw 6000
        ' reads "5376x2688 --> 6000x3000".
        If j3 <> maxw Then
            ResizeResult.Text = LTrim(Str(j3)) & "x" & LTrim(Str(j2)) & " --> "
            j2 = CInt(maxw * j2 / j3)
            j3 = maxw
            ResizeResult.Text = ResizeResult.Text & LTrim(Str(j3)) & "x" & LTrim(Str(j2))
            ResizeResult.Visible = True
        Else
            ResizeResult.Visible = False
        End If
        Exit Sub
gd:
        MsgBox(msg(101, lang), MsgBoxStyle.Critical)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Fills fixed camera tags, with the size taken from the current maxw and maxh.
        TextBox1.Text = "RICOH"
        TextBox2.Text = "RICOH THETA S"
        TextBox3.Text = LTrim(Str(maxw))
        TextBox4.Text = LTrim(Str(maxh))
        TextBox15a.Text = TextBoxArtist.Text
        TextBox15b.Text = TextBoxDescr.Text
        todoset(4)
    End Sub
End Class
