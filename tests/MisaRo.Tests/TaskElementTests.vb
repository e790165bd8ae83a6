Imports MisaRo

Public Class TaskElementTests

    <Fact>
    Public Sub Hover_LightensTheBaseColourAndLeaveRestoresIt()
        Dim tile As New TaskElement With {.BaseColor = Color.SteelBlue}
        Fire(tile, "OnMouseEnter", EventArgs.Empty)
        ' Hovering shows ControlPaint.Light of BaseColor with a factor of 0.8. Leaving puts
        ' BaseColor back.
        Assert.Equal(ControlPaint.Light(Color.SteelBlue, 0.8), tile.BackColor)
        Fire(tile, "OnMouseLeave", EventArgs.Empty)
        Assert.Equal(Color.SteelBlue, tile.BackColor)

        ' A bordered tile stays highlighted until the border goes.
        tile.Bordered = True
        Fire(tile, "OnMouseEnter", EventArgs.Empty)
        Fire(tile, "OnMouseLeave", EventArgs.Empty)
        Assert.Equal(ControlPaint.Light(Color.SteelBlue, 0.8), tile.BackColor)
        tile.Bordered = False
        ' Taking the border off restores BaseColor without waiting for a mouse leave.
        Assert.Equal(Color.SteelBlue, tile.BackColor)
    End Sub

    <Fact>
    Public Sub CompletedHours_LessHiddenHours_GiveTheClampedPercentage()
        Dim tile As New TaskElement With {.Hours = 4}
        ' PercentageCompleted is (CompletedHours − HiddenHours) / Hours, clamped to 0–100. 5/4
        ' gives 125 and is clamped to 100; (5 − 2)/4 gives 75; (5 − 6)/4 is below zero and becomes
        ' 0.
        tile.CompletedHours = 5
        Assert.Equal(100D, tile.PercentageCompleted)
        tile.HiddenHours = 2
        Assert.Equal(75D, tile.PercentageCompleted)
        tile.HiddenHours = 6
        Assert.Equal(0D, tile.PercentageCompleted)
    End Sub

    <Fact>
    Public Sub CompletedHours_HatchTheTopHalfUpToTheRatio()
        Dim tile As New TaskElement With {.Hours = 4, .BaseColor = Color.White, .Size = New Size(200, 40)}
        ' 2 of 4 hours complete gives a ratio of 0.5, so hatching covers about the left half of
        ' the 200-pixel width.
        tile.CompletedHours = 2
        Dim hatched As Integer = 0
        For x As Integer = 2 To 90
            ' Two pixel rows are sampled so that either row of the hatch pattern counts as a hit.
            If Pixel(tile, x, 5).R < 250 OrElse Pixel(tile, x, 6).R < 250 Then hatched += 1
        Next
        Assert.True(hatched > 20)
        ' At x = 150, past the completed part, the tile stays plain white.
        Assert.Equal(Color.White.ToArgb(), Pixel(tile, 150, 5).ToArgb())
    End Sub

    <Fact>
    Public Sub Icon_FollowsCompletedThenRecordingThenRecorded()
        Dim tile As New TaskElement
        ' Icon priority is Completed, then TimeRecording, then TimeRecorded. With none of them
        ' set, Icon is Nothing.
        tile.TimeRecorded = True
        Assert.Equal("task_recorded", tile.Icon)
        tile.TimeRecording = True
        Assert.Equal("task_recording", tile.Icon)
        tile.Completed = True
        Assert.Equal("task_completed", tile.Icon)
        tile.Completed = False
        tile.TimeRecording = False
        tile.TimeRecorded = False
        Assert.Null(tile.Icon)
    End Sub

    <Fact>
    Public Sub Paint_DrawsCornerFlagsAndTheFadedWash()
        Dim tile As New TaskElement With {.BaseColor = Color.Black, .Size = New Size(100, 40), .Notes = "n", .FastTrack = True, .IsReversed = True, .IsShrunk = True}
        tile.FlagText(1) = "Parts"
        tile.FlagColor(1) = Color.Red
        tile.FlagColor(2) = Color.Blue
        ' Flag 1's colour fills the top-right corner. The bottom-right corner pixel is not flag
        ' 2's blue.
        Assert.Equal(Color.Red.ToArgb(), Pixel(tile, 98, 1).ToArgb())
        Assert.NotEqual(Color.Blue.ToArgb(), Pixel(tile, 98, 38).ToArgb())

        ' Fading washes over the black base, leaving a mid-grey red channel between 100 and 150 in
        ' the middle.
        tile.Faded = True
        Dim washed As Color = Pixel(tile, 50, 20)
        Assert.InRange(CInt(washed.R), 100, 150)
    End Sub

    <Fact>
    Public Sub Paint_WritesTheTextInsideATileThatSitsLowerInItsParent()
        ' The tile sits 60 pixels down in its host. The count of dark pixels shows its text is
        ' still drawn inside its own 100x40 area.
        Dim tile As New TaskElement With {.BaseColor = Color.White, .Size = New Size(100, 40), .Top = 60, .Text1 = "WWWW", .Text2 = "WWWW"}
        Using form As Form = Host(tile), bmp As New Bitmap(100, 40)
            tile.DrawToBitmap(bmp, New Rectangle(0, 0, 100, 40))
            Dim inked As Integer = 0
            For x As Integer = 2 To 97
                For y As Integer = 2 To 37
                    If bmp.GetPixel(x, y).R < 128 Then inked += 1
                Next
            Next
            Assert.True(inked > 20)
        End Using
    End Sub

    <Fact>
    Public Sub AutoRefresh_Off_BatchesChangesIntoOneRepaint()
        Dim tile As New TaskElement
        Using form As Form = Host(tile)
            Dim paints As Integer
            AddHandler tile.Paint, Sub(s, e) paints += 1
            ' With AutoRefresh at 0, changing the texts causes no repaint. Setting it back to 1
            ' repaints once, and after that each text change repaints.
            tile.AutoRefresh = 0
            tile.Text1 = "J100"
            tile.Text2 = "Service"
            Assert.Equal(0, paints)
            tile.AutoRefresh = 1
            Assert.Equal(1, paints)
            tile.Text1 = "J101"
            Assert.Equal(2, paints)
        End Using
    End Sub

    <Fact>
    Public Sub Interactive_False_SilencesEveryEvent()
        Dim tile As New TaskElement With {.BaseColor = Color.SteelBlue}
        Dim events As New List(Of String)
        AddHandler tile.TaskClick, Sub(t, e) events.Add("click")
        AddHandler tile.TaskDoubleClick, Sub(t, e) events.Add("double")
        AddHandler tile.TaskMouseDown, Sub(t, e) events.Add("down")
        AddHandler tile.TaskMouseMove, Sub(t, e) events.Add("move")
        AddHandler tile.TaskMouseUp, Sub(t, e) events.Add("up")
        AddHandler tile.TaskMouseEnter, Sub(t, e) events.Add("enter")
        AddHandler tile.TaskKeyDown, Sub(t, e) events.Add("key")
        AddHandler tile.TaskGotFocus, Sub(t, e) events.Add("focus")
        Dim input As Action =
            Sub()
                Fire(tile, "OnClick", EventArgs.Empty)
                Fire(tile, "OnDoubleClick", EventArgs.Empty)
                Fire(tile, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0))
                Fire(tile, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 6, 5, 0))
                Fire(tile, "OnMouseUp", UI.Left())
                Fire(tile, "OnMouseEnter", EventArgs.Empty)
                Fire(tile, "OnKeyDown", New KeyEventArgs(Keys.Delete))
                Fire(tile, "OnGotFocus", EventArgs.Empty)
            End Sub

        ' A first pass with Interactive on raises each of the eight task events in order.
        input()
        Assert.Equal({"click", "double", "down", "move", "up", "enter", "key", "focus"}, events)

        events.Clear()
        ' After Interactive is turned off, MouseLeave is ignored too. The hover colour left by the
        ' first pass's MouseEnter therefore stays.
        tile.Interactive = False
        Fire(tile, "OnMouseLeave", EventArgs.Empty)
        input()
        Assert.Empty(events)
        ' A non-interactive tile also stops accepting drops.
        Assert.False(tile.AllowDrop)
        Assert.Equal(ControlPaint.Light(Color.SteelBlue, 0.8), tile.BackColor)
    End Sub

    <Fact>
    Public Sub DragDrop_RaisesTaskDropOntoAnotherTileButNeverOntoItself()
        Dim source As New TaskElement With {.ID = 1, .BaseColor = Color.Orange}
        Dim target As New TaskElement With {.ID = 2, .BaseColor = Color.Teal}
        Dim drops As New List(Of String)
        AddHandler target.TaskDrop, Sub(s, t, e) drops.Add(s.ID & ">" & t.ID)
        Dim data As New DataObject(source)
        Dim enter As New DragEventArgs(data, 0, 0, 0, DragDropEffects.Move, DragDropEffects.None)
        ' The same tile's data is used for both events: once as a drag over itself and once over
        ' another tile.
        Dim self As New DragEventArgs(data, 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move)

        Fire(source, "OnDragEnter", self)
        Fire(target, "OnDragEnter", enter)
        ' Dragging a tile over itself gives None. Over another tile it gives Move and turns the
        ' target white while the drag is over it.
        Assert.Equal(DragDropEffects.None, self.Effect)
        Assert.Equal(DragDropEffects.Move, enter.Effect)
        Assert.Equal(Color.White, target.BackColor)

        ' The drop raises TaskDrop with the source and the target and puts the target's Teal back.
        Fire(target, "OnDragDrop", enter)
        Assert.Equal({"1>2"}, drops)
        Assert.Equal(Color.Teal, target.BackColor)

        ' With DragDropDisabled set, a further drop raises nothing.
        target.DragDropDisabled = True
        Fire(target, "OnDragDrop", New DragEventArgs(New DataObject(source), 0, 0, 0, DragDropEffects.Move, DragDropEffects.None))
        Assert.Single(drops)
    End Sub

    <Fact>
    Public Sub Flash_FramesTheTileSixTimesOverAboutOneSecond()
        Dim tile As New TaskElement
        Using form As Form = Host(tile)
            Dim watch As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
            ' Flash only returns after its frames, so the call itself takes the expected one to
            ' three seconds.
            tile.Flash()
            Assert.InRange(watch.ElapsedMilliseconds, 1100, 3000)
        End Using
    End Sub

End Class
