' Lets the user place ellipse and rectangle areas on the displayed picture, move and resize them
' with the mouse, delete them, and then blur them into a new working bitmap; it also commits a
' colour adjustment as its own step. The blure table holds all area data: row 0 keeps the area
' count, the index of the area under the cursor and its grab handle, and rows 1 to count keep
' state, centre x and y, half width, half height and shape (0 ellipse, 1 rectangle). Flag.movehv
' drives the mouse handlers as a small state machine: NEU while a new area follows the cursor, NIX
' when idle, AKT when the cursor sits on an outline, RSZ while dragging. Display5 redraws the
' outlines over a copy in WorkMap(9) after every change, and Button49 hands the table to blur,
' which writes the result and records it in history.
Partial Public Class MiriDex
    Inherits System.Windows.Forms.Form

    Private Sub Button39_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button39.Click

        ' Stores the pending colour factors as thousandths in integer fields, so a factor of 1.25
        ' is kept as 1250; the record goes into the slot of the current bitmap before wmapz
        ' advances.
        history(wmapz).td = "F"
        history(wmapz).ro = CInt(vaeri.ro * 1000)
        history(wmapz).gr = CInt(vaeri.gr * 1000)
        history(wmapz).bl = CInt(vaeri.bl * 1000)
        history(wmapz).he = CInt(vaeri.he * 1000)
        history(wmapz).ko = CInt(vaeri.ko * 1000)
        history(wmapz).sa = CInt(vaeri.sa * 1000)
        history(wmapz).ga = CInt(vaeri.ga * 1000)

        ' faerbe renders the adjusted image from the previous bitmap into the new slot, and
        ' history(0).ro is then set to the new wmapz.
        wmapz = wmapz + 1
        Call faerbe(WorkMap(wmapz - 1), WorkMap(wmapz))
        history(0).ro = wmapz

        ' Sliders, tooltips and vaeri go back to neutral values so the next adjustment starts from
        ' the committed image: the multiplying factors become 1 and he becomes 0.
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

        vaeri.ro = 1
        vaeri.gr = 1
        vaeri.bl = 1
        vaeri.he = 0
        vaeri.ko = 1
        vaeri.sa = 1
        vaeri.ga = 1

        Flag.change = ""
        aktstatus()
        ' Disabling Button30 and Button39 stops the same adjustment from being committed again
        ' until they are re-enabled.
        Button30.Enabled = False
        Button39.Enabled = False
        Display4()
    End Sub
    ''' <summary>
    ''' Empties the area list by zeroing columns 0 to 4 of every row, which sets the count in
    ''' blure(0,0) to 0, disables the undo, apply and delete buttons and returns the mouse handlers
    ''' to idle before redrawing.
    ''' </summary>
    Sub Reset5()
        Dim i, j As Integer

        For i = 0 To maxmaps
            For j = 0 To 4
                blure(i, j) = 0
            Next
        Next

        Button40.Enabled = False
        Button49.Enabled = False
        Button47.Enabled = False
        Flag.movehv = "NIX"

        Reset()
        Display5()
    End Sub
    ''' <summary>
    ''' Discards the current area list; when the last action was an applied blur (Flag.change is
    ''' SAVE) it also rolls the image back by one step before the reset.
    ''' </summary>
    Private Sub Button40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button40.Click

        If Flag.change = "SAVE" Then

            ' After a committed blur, step back one bitmap and copy the earlier image over it, so
            ' the blur result and its recorded step are dropped. wmapz must be at least 2 here.
            wmapz = wmapz - 1
            history(wmapz).td = ""
            history(0).ro = wmapz - 1
            Using canvas4 As Graphics = Graphics.FromImage(WorkMap(wmapz))
                canvas4.DrawImage(WorkMap(wmapz - 1), 0, 0)
            End Using
        End If

        Call Reset5()
    End Sub
    ''' <summary>
    ''' Redraws the overlay: the current working bitmap is copied into WorkMap(9), so outlines never
    ''' touch the image itself, then each area's outline is drawn in a colour chosen by its state.
    ''' State 1 (being placed) is light green, 2 (placed) red, 3 (under the cursor) orange, 4 (being
    ''' resized) yellow; in delete mode placed areas turn blue and the hovered one red.
    ''' </summary>
    Sub Display5()

        Dim rx, ry As Integer
        Dim i As Integer
        Dim Blur_pen As Pen
        Dim x0, y0 As Integer

        Blur_pen = New Pen(Brushes.LightGreen, 2)
        If fo = "" Then Exit Sub

        Using canvas5 As Graphics = Graphics.FromImage(WorkMap(9))
            canvas5.DrawImage(WorkMap(wmapz), 0, 0)

            For i = 1 To blure(0, 0)
                Select Case blure(i, 0)
                    Case 1
                        Blur_pen.Color = Color.LightGreen
                    Case 2
                        Blur_pen.Color = Color.Red
                        If Flag.delete Then Blur_pen.Color = Color.Blue
                    Case 3
                        Blur_pen.Color = Color.Orange
                        If Flag.delete Then Blur_pen.Color = Color.Red
                    Case 4
                        Blur_pen.Color = Color.Yellow
                    Case Else
                        Blur_pen.Color = Color.Blue
                End Select
                rx = blure(i, 3)
                ry = blure(i, 4)
                ' x0, y0 are the left and top edges and rx, ry the half sizes. A centre x of 200
                ' with half width 50 draws from 150 with width 100.
                x0 = blure(i, 1) - rx
                y0 = blure(i, 2) - ry

                ' Column 5 picks the shape; both shapes use the same bounding box, so an ellipse
                ' is inscribed in the rectangle the other shape would draw.
                Select Case blure(i, 5)
                    Case 0       '  Ellipse

                        canvas5.DrawEllipse(Blur_pen, x0, y0, 2 * rx, 2 * ry)
                    Case 1       ' Rechteck

                        canvas5.DrawRectangle(Blur_pen, x0, y0, 2 * rx, 2 * ry)
                End Select

            Next i
            canvas5.Flush(True)
        End Using
        Blur_pen.Dispose()
        Foto5.Image = WorkMap(9)
        aktstatus()
        Call ERcounter()
    End Sub
    ''' <summary>
    ''' Shows the area count against the fixed text 9, for example 3 / 9.
    ''' </summary>
    Sub ERcounter()
        LabelER.Text = LTrim(Str(blure(0, 0))) & " / 9"
    End Sub
    ''' <summary>
    ''' Starts a new ellipse: a row is appended with state 1 and parked at -100,-100 until the first
    ''' mouse move puts its centre under the cursor. Half sizes are the two size boxes halved, so a
    ''' width of 75 gives CInt(37.5) = 38 by banker's rounding. Nothing happens once the count has
    ''' reached maxmaps.
    ''' </summary>
    Private Sub Button42_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button42.Click
        Dim i As Integer

        If blure(0, 0) >= maxmaps Then Exit Sub

        Flag.movehv = "NEU"
        i = blure(0, 0) + 1
        blure(0, 0) = i
        blure(i, 0) = 1
        blure(i, 1) = -100
        blure(i, 2) = -100
        blure(i, 3) = CInt(Val(TextBox86.Text) / 2)
        blure(i, 4) = CInt(Val(TextBox87.Text) / 2)
        blure(i, 5) = 0
        ' The add and delete buttons stay disabled while the new area is being placed, so only one
        ' area follows the cursor at a time.
        Button42.BackColor = Color.LimeGreen
        Button42.Enabled = False
        Button43.Enabled = False
        Button47.Enabled = False
        Foto5.Cursor = Cursors.Hand
        Call Display5()
    End Sub
    ''' <summary>
    ''' Same as Button42_Click, except that the new row's shape column is 1, a rectangle.
    ''' </summary>
    Private Sub Button43_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button43.Click
        Dim i As Integer

        If blure(0, 0) >= maxmaps Then Exit Sub

        Flag.movehv = "NEU"
        i = blure(0, 0) + 1
        blure(0, 0) = i
        blure(i, 0) = 1
        blure(i, 1) = -100
        blure(i, 2) = -100
        blure(i, 3) = CInt(Val(TextBox86.Text) / 2)
        blure(i, 4) = CInt(Val(TextBox87.Text) / 2)
        blure(i, 5) = 1
        Button43.BackColor = Color.LimeGreen
        Button42.Enabled = False
        Button43.Enabled = False
        Button47.Enabled = False
        Foto5.Cursor = Cursors.Hand
        Call Display5()
    End Sub
    ''' <summary>
    ''' A click ends placement when an area is following the cursor; otherwise it acts on the area
    ''' that MouseMove marked under the cursor, removing it in delete mode or else starting a resize
    ''' drag. The NEU branch sets movehv to NIX first, so the same click never also enters the AKT
    ''' branch.
    ''' </summary>
    Private Sub Foto5_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Foto5.MouseDown
        Dim k, v As Integer
        Dim blur As Integer

        If fo = "" Then Exit Sub

        If Flag.movehv = "NEU" Then
            Flag.movehv = "NIX"
            ' The new area is the last row, so its index is the count; state 2 marks it as placed.
            ' The add buttons come back only while the count is below maxmaps.
            blure(blure(0, 0), 0) = 2
            Button40.Enabled = True
            Button49.Enabled = True
            If blure(0, 0) < maxmaps Then
                Button42.Enabled = True
            End If
            If blure(0, 0) < maxmaps Then
                Button43.Enabled = True
            End If
            Button47.Enabled = True
            Button42.BackColor = Color.Transparent
            Button43.BackColor = Color.Transparent
            Foto5.Cursor = Cursors.Default
        End If


        If Flag.movehv = "AKT" Then
            blur = blure(0, 1)
            If Flag.delete Then
                ' Rows above the deleted one move down by one: with three areas and area 2
                ' removed, row 2 takes row 3 and the count becomes 2; the old last row remains but
                ' lies beyond the count.
                For k = blur To blure(0, 0) - 1
                    For v = 0 To 5
                        blure(k, v) = blure(k + 1, v)
                    Next
                Next
                blure(0, 1) = 0
                blure(0, 0) = blure(0, 0) - 1
                Button40.Enabled = True
                Button49.Enabled = True
                Button42.Enabled = True
                Button43.Enabled = True
                Button47.Enabled = True
                Button47.BackColor = Color.Transparent

                ' Deleting the last remaining area resets the whole tool.
                If blure(0, 0) < 1 Then
                    Call Reset5()
                    Exit Sub
                End If
            Else
                ' Saves the grab point and the area's original centre and half sizes in shift;
                ' MouseMove computes every resize step from these, not from the previous step, so
                ' rounding does not build up during a drag.
                Flag.movehv = "RSZ"
                shift.xm = e.X
                shift.ym = e.Y
                shift.xv = blure(blur, 1)
                shift.yv = blure(blur, 2)
                shift.xp = blure(blur, 3)
                shift.yp = blure(blur, 4)

                blure(blure(0, 1), 0) = 4
                Button40.Enabled = False
                Button42.Enabled = False
                Button43.Enabled = False
                Button47.Enabled = False
                Button49.Enabled = False
            End If
        End If
        Call Display5()
    End Sub
    Private Sub Foto5_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Foto5.MouseUp
        ' A release ends delete mode after one click, whether or not an area was removed.
        If Flag.delete = True Then
            Flag.movehv = "NIX"
            Flag.delete = False
            Call Display5()
            Exit Sub
        End If
        If Flag.movehv = "" Then Exit Sub

        ' Ending a drag returns to hover state; Abs repairs negative half sizes that arise when an
        ' edge is dragged past the opposite one, so a half width of -12 becomes 12.
        If Flag.movehv = "RSZ" Then
            Flag.movehv = "AKT"
            blure(blure(0, 1), 0) = 3
            blure(blure(0, 1), 3) = Math.Abs(blure(blure(0, 1), 3))
            blure(blure(0, 1), 4) = Math.Abs(blure(blure(0, 1), 4))
            Button40.Enabled = True
            Button42.Enabled = True
            Button43.Enabled = True
            Button47.Enabled = True
            Button49.Enabled = True
        End If

        ' Any release outside delete mode with a non-empty movehv marks the areas as changed.
        Flag.change = "CHAN"
        Call Display5()
    End Sub
    ''' <summary>
    ''' Does one of three jobs by movehv: in NEU the new area follows the cursor, in NIX or AKT each
    ''' area is tested for whether the cursor lies on its outline and which of eight handles is
    ''' nearest, and in RSZ the grabbed area is resized. All of it is skipped while Flag.busy is set
    ''' during blurring.
    ''' </summary>
    Private Sub Foto5_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Foto5.MouseMove

        Dim i As Integer
        Dim onBlur As Single
        Dim xp, yp, xd, yd As Single
        Dim a, b As Single
        Dim c As Single
        Dim treffer As Boolean
        treffer = False
        If Flag.busy Then Exit Sub


        If Flag.movehv = "NEU" Then
            blure(blure(0, 0), 1) = e.X
            blure(blure(0, 0), 2) = e.Y
        End If

        If Flag.movehv = "NIX" Or Flag.movehv = "AKT" Then
            For i = 1 To blure(0, 0)
                ' Only areas whose bounding box contains the cursor are tested further; any other
                ' area still in hover state drops back to placed.
                If Math.Abs(e.X - blure(i, 1)) <= blure(i, 3) And Math.Abs(e.Y - blure(i, 2)) <= blure(i, 4) Then

                    xp = blure(i, 1)
                    yp = blure(i, 2)

                    xd = e.X - xp
                    yd = e.Y - yp
                    a = blure(i, 3)
                    b = blure(i, 4)

                    Select Case blure(i, 5)

                        Case 0   'Ellipse xd=x  yd=y a=a b=b

                            ' Uses the focus property: on an ellipse the distances to the two foci
                            ' add up to the major axis. c is the focus offset along the longer
                            ' axis, and onBlur becomes the gap between that sum and the axis. With
                            ' a=30 and b=50, c=40; the top point xd=0, yd=-50 gives 90+10=100=2b,
                            ' so onBlur is 0.
                            If a < b Then
                                c = Math.Sqrt(b ^ 2 - a ^ 2)
                                onBlur = Math.Sqrt((yd - c) ^ 2 + xd ^ 2) + Math.Sqrt((yd + c) ^ 2 + xd ^ 2)
                                onBlur = Math.Abs(onBlur - 2 * b)
                            Else
                                c = Math.Sqrt(a ^ 2 - b ^ 2)
                                onBlur = Math.Sqrt((xd - c) ^ 2 + yd ^ 2) + Math.Sqrt((xd + c) ^ 2 + yd ^ 2)
                                onBlur = Math.Abs(onBlur - 2 * a)
                            End If

                            ' Points within 4 pixels of the outline count as a hit. The handle
                            ' number runs clockwise from 1 at the top: 2 top right, 3 right, 4
                            ' bottom right, 5 bottom, 6 bottom left, 7 left, 8 top left; the
                            ' middle half of each side maps to a side handle, the rest to a
                            ' corner, and the cursor shape follows.
                            If onBlur < 4 Then

                                If Math.Abs(xd) < a / 2 Then
                                    Foto5.Cursor = Cursors.SizeNS
                                    If yd < 0 Then
                                        onBlur = 1
                                    Else
                                        onBlur = 5
                                    End If
                                ElseIf Math.Abs(yd) < b / 2 Then
                                    Foto5.Cursor = Cursors.SizeWE
                                    If xd < 0 Then
                                        onBlur = 7
                                    Else
                                        onBlur = 3
                                    End If
                                ElseIf xd > 0 And yd > 0 Then
                                    Foto5.Cursor = Cursors.SizeNWSE
                                    onBlur = 4
                                ElseIf xd < 0 And yd < 0 Then
                                    Foto5.Cursor = Cursors.SizeNWSE
                                    onBlur = 8
                                ElseIf xd > 0 And yd < 0 Then
                                    Foto5.Cursor = Cursors.SizeNESW
                                    onBlur = 2
                                Else
                                    Foto5.Cursor = Cursors.SizeNESW
                                    onBlur = 6
                                End If

                                If Flag.delete = True Then Foto5.Cursor = Cursors.PanSouth

                                ' The hit area becomes the active one: its index and handle go
                                ' into row 0 for MouseDown and the resize code, and state 3
                                ' highlights it.
                                treffer = True
                                Flag.movehv = "AKT"
                                blure(0, 1) = i
                                blure(0, 2) = CInt(onBlur)
                                blure(i, 0) = 3
                            Else
                                ' Moving off the outline clears the highlight and leaves the
                                ' active mode.
                                If blure(i, 0) = 3 Then
                                    blure(i, 0) = 2
                                    Flag.movehv = "NIX"
                                End If

                            End If

                        ' Inside the bounding box a point is on the rectangle when it is within 4
                        ' pixels of a vertical edge (|xd| near a) or a horizontal edge (|yd| near
                        ' b); handles and state then follow the same rules as for the ellipse.
                        Case 1  ' Rechteck xd=x  => yd=y nur punkte auf der Kante sind ok 
                            onBlur = Math.Abs(Math.Abs(xd) - a)
                            c = Math.Abs(Math.Abs(yd) - b)
                            If onBlur < 4 Or c < 4 Then

                                If Math.Abs(xd) < a / 2 Then
                                    Foto5.Cursor = Cursors.SizeNS
                                    If yd < 0 Then
                                        onBlur = 1
                                    Else
                                        onBlur = 5
                                    End If
                                ElseIf Math.Abs(yd) < b / 2 Then
                                    Foto5.Cursor = Cursors.SizeWE
                                    If xd < 0 Then
                                        onBlur = 7
                                    Else
                                        onBlur = 3
                                    End If
                                ElseIf xd > 0 And yd > 0 Then
                                    Foto5.Cursor = Cursors.SizeNWSE
                                    onBlur = 4
                                ElseIf xd < 0 And yd < 0 Then
                                    Foto5.Cursor = Cursors.SizeNWSE
                                    onBlur = 8
                                ElseIf xd > 0 And yd < 0 Then
                                    Foto5.Cursor = Cursors.SizeNESW
                                    onBlur = 2
                                Else
                                    Foto5.Cursor = Cursors.SizeNESW
                                    onBlur = 6
                                End If

                                If Flag.delete = True Then Foto5.Cursor = Cursors.PanSouth

                                treffer = True
                                Flag.movehv = "AKT"
                                blure(0, 1) = i
                                blure(0, 2) = CInt(onBlur)
                                blure(i, 0) = 3
                            Else
                                If blure(i, 0) = 3 Then
                                    blure(i, 0) = 2
                                    Flag.movehv = "NIX"
                                End If

                            End If

                    End Select
                Else
                    If blure(i, 0) = 3 Then
                        blure(i, 0) = 2
                        Flag.movehv = "NIX"
                    End If
                End If
            Next
        End If

        ' Mouse travel is halved because centre and half size move together, keeping the opposite
        ' edge fixed. With centre 200 and half width 50 (edges 150 to 250), dragging the right
        ' handle 20 pixels gives xd=10, centre 210 and half width 60, edges 150 to 270. Top and
        ' left handles subtract instead, so dragging the top up 20 moves the centre up 10 and
        ' grows the half height by 10.
        If Flag.movehv = "RSZ" Then
            treffer = True
            i = blure(0, 1)

            xd = (e.X - shift.xm) / 2
            yd = (e.Y - shift.ym) / 2

            Select Case blure(0, 2)

                Case 1
                    blure(i, 2) = CInt(shift.yv + yd)
                    blure(i, 4) = CInt(shift.yp - yd)
                Case 2
                    blure(i, 2) = CInt(shift.yv + yd)
                    blure(i, 4) = CInt(shift.yp - yd)
                    blure(i, 1) = CInt(shift.xv + xd)
                    blure(i, 3) = CInt(shift.xp + xd)
                Case 3
                    blure(i, 1) = CInt(shift.xv + xd)
                    blure(i, 3) = CInt(shift.xp + xd)
                Case 4
                    blure(i, 1) = CInt(shift.xv + xd)
                    blure(i, 3) = CInt(shift.xp + xd)
                    blure(i, 2) = CInt(shift.yv + yd)
                    blure(i, 4) = CInt(shift.yp + yd)
                Case 5
                    blure(i, 2) = CInt(shift.yv + yd)
                    blure(i, 4) = CInt(shift.yp + yd)
                Case 6
                    blure(i, 2) = CInt(shift.yv + yd)
                    blure(i, 4) = CInt(shift.yp + yd)
                    blure(i, 1) = CInt(shift.xv + xd)
                    blure(i, 3) = CInt(shift.xp - xd)
                Case 7
                    blure(i, 1) = CInt(shift.xv + xd)
                    blure(i, 3) = CInt(shift.xp - xd)
                Case 8
                    blure(i, 1) = CInt(shift.xv + xd)
                    blure(i, 3) = CInt(shift.xp - xd)
                    blure(i, 2) = CInt(shift.yv + yd)
                    blure(i, 4) = CInt(shift.yp - yd)
            End Select
        End If

        ' When no area was hit, the cursor resets and the active index in row 0 is cleared.
        If treffer = False Then
            Foto5.Cursor = Cursors.Default
            blure(0, 1) = 0
        End If

        If Flag.busy = False Then Call Display5()
    End Sub
    ''' <summary>
    ''' Switches to delete mode: Display5 recolours the areas, MouseMove shows a pan cursor over
    ''' outlines, and the next click on an outline removes that area.
    ''' </summary>
    Private Sub Button47_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button47.Click
        Flag.delete = True
        Button47.BackColor = Color.Red
        Button40.Enabled = False
        Button42.Enabled = False
        Button49.Enabled = False
        Call Display5()
    End Sub
    ''' <summary>
    ''' Applies all areas: records them as text in the history entry of the current bitmap, blurs
    ''' WorkMap(wmapz-1) into WorkMap(wmapz), moves on with nextbitmap and empties the list.
    ''' Flag.change SAVE lets Button40 undo this step.
    ''' </summary>
    Private Sub Button49_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button49.Click
        Dim blurs As String
        Dim i As Integer
        Dim j As Integer

        ' Builds text such as "2: E:x=120,y=80,a=40,b=30, R:..." for the history.
        blurs = LTrim(Str(blure(0, 0))) & ":"

        For i = 1 To blure(0, 0)
            If blure(i, 5) = 0 Then blurs = blurs & " E:"
            If blure(i, 5) = 1 Then blurs = blurs & " R:"
            blurs = blurs & "x=" & LTrim(Str(blure(i, 1))) & ","
            blurs = blurs & "y=" & LTrim(Str(blure(i, 2))) & ","
            blurs = blurs & "a=" & LTrim(Str(blure(i, 3))) & ","
            blurs = blurs & "b=" & LTrim(Str(blure(i, 4))) & ","
        Next

        history(wmapz).td = "B"
        history(wmapz).el = blurs
        history(0).ro = wmapz    'letzte History

        Call blur(WorkMap(wmapz - 1), WorkMap(wmapz))
        Call nextbitmap()
        For i = 0 To maxmaps
            For j = 0 To 4
                blure(i, j) = 0
            Next
        Next

        Button40.Enabled = True
        Button49.Enabled = False
        Button47.Enabled = False
        Flag.movehv = "NIX"
        Flag.change = "SAVE"

        Call Display5()
    End Sub
    ''' <summary>
    ''' Copies Orig into Ziel whole, then has blur2 treat each area in list order while a progress
    ''' bar and status text track the count. Flag.busy and the disabled form keep the mouse handlers
    ''' and redraws from changing blure while DoEvents processes messages during the loop.
    ''' </summary>
    Sub blur(ByVal Orig As Bitmap, ByVal Ziel As Bitmap)
        Dim i As Integer
        Flag.busy = True
        Me.Cursor = Cursors.WaitCursor
        Me.Enabled = False

        Using canvas As Graphics = Graphics.FromImage(Ziel)
            canvas.DrawImage(Orig, 0, 0)
            canvas.Flush()
        End Using

        For i = 1 To blure(0, 0)
            ' With three areas and a 300-pixel PanelTodo the bar grows to 100, 200 and 300 pixels.
            PanelBlur.Width = CInt(PanelTodo.Width * i / blure(0, 0))
            StatusStatus.Text = msg(49, lang) & Str(i) & " /" & Str(blure(0, 0))
            ' DoEvents lets the bar and status text repaint between areas.
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor
            Call blur2(Orig, Ziel, i)
        Next i
        PanelBlur.Width = 0
        Flag.busy = False
        Me.Cursor = Cursors.Default
        StatusStatus.Text = msg(38, lang)
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' Blurs area enr of Orig into Ziel with a radius that is full inside the area and fades to
    ''' zero across a margin PW around it. Coordinates are scaled to bitmap pixels by verh, a copy
    ''' of the area plus margin is cut out, each copy pixel is replaced by a weighted mean of its
    ''' Orig neighbours, and the copy is drawn back with outlines of the area and margin.
    ''' </summary>
    Sub blur1(ByVal Orig As Bitmap, ByVal Ziel As Bitmap, ByVal enr As Integer)

        Dim im_clone As Bitmap
        Dim xx, yy As Integer
        Dim farbe As System.Drawing.Color
        Dim gewicht As Single
        Dim zx, zy As Integer
        Dim wsum As Single
        Dim sr As Integer

        Dim ty, te As Integer
        Dim dx As Single
        Dim dist As Single
        Dim xΔ, yΔ As Integer
        Dim gy As Single
        Dim PW As Integer
        Dim wertmul As Single
        Dim randbreit As Integer
        Dim verh As Single
        Dim breite, höhe As Integer
        Dim mx, my As Integer
        Dim bumu, l As Single
        Dim sg, sb As Integer

        ' verh maps display coordinates to bitmap pixels: with Orig 3000 high and ph 600, verh is
        ' 5, so a centre x of 100 becomes 500. randbreit, the full blur radius, takes half of
        ' TextBox89, and the margin PW all of TextBox88, both scaled.
        verh = Orig.Height / ph
        wertmul = 1

        randbreit = CInt(Val(TextBox89.Text) * verh / 2)
        PW = CInt(Val(TextBox88.Text) * verh)

        mx = CInt(blure(enr, 1) * verh)
        my = CInt(blure(enr, 2) * verh)
        breite = CInt(blure(enr, 3) * verh)
        höhe = CInt(blure(enr, 4) * verh)

        ' The copy covers the area plus PW on each side, so half width 50 and PW 20 give a width
        ' of 140; drawing Orig shifted puts the margin's top-left corner at 0,0.
        im_clone = New Bitmap((breite + PW) * 2, (höhe + PW) * 2, Imaging.PixelFormat.Format24bppRgb)

        Using canvas3 As Graphics = Graphics.FromImage(im_clone)

            canvas3.DrawImage(Orig, breite + PW - mx, höhe + PW - my)
            canvas3.Flush(True)

        End Using
        For yy = 0 To im_clone.Height - 1
            PanelBlur.Width = CInt(PanelTodo.Width * yy / im_clone.Height)

            For xx = 0 To im_clone.Width - 1
                ' xΔ and yΔ are the distance of the copy pixel from the area centre.
                xΔ = Math.Abs(PW + breite - xx)
                yΔ = Math.Abs(PW + höhe - yy)

                ' Rectangle: inside the area the radius is randbreit; in a side strip of the
                ' margin it shrinks linearly with te or ty, which are PW at the area edge and 0 at
                ' the copy's outer edge, and in a corner both factors multiply. With randbreit 10
                ' and PW 20, a pixel 5 past the side gets 10*15/20 = 7.5.
                If blure(enr, 5) = 1 Then
                    te = PW - (xΔ - breite)
                    ty = PW - (yΔ - höhe)
                    gy = randbreit
                    If xx < PW And yΔ < höhe Then gy = randbreit * te / PW
                    If xx > PW + 2 * breite And yΔ < höhe Then gy = randbreit * te / PW
                    If xΔ < breite And yy < PW Then gy = randbreit * ty / PW
                    If xΔ < breite And yy > PW + 2 * höhe Then gy = randbreit * ty / PW
                    If xx < PW And yy < PW Then gy = randbreit * ty * te / PW ^ 2
                    If xx > PW + 2 * breite And yy < PW Then gy = randbreit * ty * te / PW ^ 2
                    If xx < PW And yy > PW + 2 * höhe Then gy = randbreit * ty * te / PW ^ 2
                    If xx > PW + 2 * breite And yy > PW + 2 * höhe Then gy = randbreit * ty * te / PW ^ 2
                Else

                    'höhe laenge die die Ellipse hat
                    If (höhe ^ 2 * xΔ ^ 2 + breite ^ 2 * yΔ ^ 2) < breite ^ 2 * höhe ^ 2 Then
                        gy = randbreit
                    Else
                        ' der zentrale punkt in höhe bunkt yΔ 1 test
                        bumu = yΔ * breite / höhe

                        ' Outside the ellipse, the y distance is stretched so the ellipse becomes
                        ' a circle of radius breite; l and bumu then become the outline point on
                        ' the ray through the pixel, and dx the radial distance from that point to
                        ' the pixel. For a circle of radius 100, a pixel 120 right of the centre
                        ' has dx 20; with PW 40 and randbreit 10 its radius is 10 - 10*20/40 = 5.
                        dx = Math.Sqrt(xΔ ^ 2 + bumu ^ 2)   'bunkt Bereich test 2 der linke Schenkel
                        l = xΔ * breite / dx
                        bumu = bumu * breite / dx
                        bumu = bumu * höhe / breite

                        dist = Math.Sqrt(xΔ ^ 2 + yΔ ^ 2)
                        dx = Math.Sqrt(l ^ 2 + bumu ^ 2)
                        dx = Math.Abs(dist - dx)

                        ' -77 makes the kernel loops below run from 77 down to -77 with step 1, so
                        ' they do no iterations; wsum stays 0 and the pixel keeps the copied
                        ' original, meaning nothing beyond the fade margin is blurred.
                        gy = -77
                        ' Only pixels within PW of the outline get a fading radius.
                        If dx < PW Then
                            gy = randbreit - (randbreit * dx / PW)
                        End If

                    End If
                End If


                ' Sums Orig neighbours in a square of radius gy around the pixel; since zx and zy
                ' are Integer the Single bounds are rounded, so gy 7.5 becomes 8. The weight is
                ' 2.1*gy minus the offset distance, positive over the whole square since its
                ' corners lie only about 1.41*gy away; with gy 5 the centre weighs 10.5 and a
                ' corner about 3.4. A gy of 0 takes just the pixel itself.
                sr = 0
                sg = 0
                sb = 0
                wsum = 0
                For zx = -gy To gy
                    For zy = -gy To gy

                        ' xΔ and yΔ are reused here as the Orig coordinates of the sample; samples
                        ' outside Orig are skipped and wsum counts only those taken, so the mean
                        ' stays correct at picture borders.
                        xΔ = mx - breite - PW + xx + zx
                        yΔ = my - höhe - PW + yy + zy

                        If (xΔ >= 0 And yΔ >= 0 And xΔ < Orig.Width And yΔ < Orig.Height) Then

                            farbe = Orig.GetPixel(xΔ, yΔ)

                            gewicht = Math.Abs(gy * 2.1) - (Math.Sqrt(zy ^ 2 + zx ^ 2))
                            If gy = 0 Then gewicht = 1
                            sr = sr + (farbe.R * gewicht)
                            sg = sg + (farbe.G * gewicht)
                            sb = sb + (farbe.B * gewicht)
                            wsum = wsum + gewicht
                        End If
                    Next
                Next

                ' This also covers a copy pixel whose whole square lies outside Orig; it keeps the
                ' pixel copied from Orig.
                If wsum > 0 Then ' Sicherheitscheck
                    im_clone.SetPixel(xx, yy, Color.FromArgb(255, CInt(sr / wsum), CInt(sg / wsum), CInt(sb / wsum)))
                End If

            Next xx
        Next yy
        PanelBlur.Width = 0
        'Zeichen Farbe on Bild ueber blur setzen
        Using canvas As Graphics = Graphics.FromImage(Ziel)

            ' The copy goes back at the same offset it was cut from; the red outline marks the
            ' area and the blue one the outer edge of the margin.
            canvas.DrawImage(im_clone, mx - breite - PW, my - höhe - PW)
            canvas.DrawRectangle(Pens.Red, mx - breite, my - höhe, 2 * breite, 2 * höhe)
            canvas.DrawRectangle(Pens.Blue, mx - breite - PW, my - höhe - PW, 2 * (breite + PW), 2 * (höhe + PW))
            canvas.Flush(True)

        End Using
        im_clone.Dispose()
    End Sub
End Class
