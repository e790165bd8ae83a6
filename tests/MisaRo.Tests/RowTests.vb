Imports System.Globalization
Imports MisaRo

Public Class RowTests

    ''' <summary>
    ''' Fixed to a Monday so the three header days, the en-AU short day names and the two leave rows
    ''' all line up. The leave rows fall on the Tuesday and Wednesday after it.
    ''' </summary>
    Private Shared ReadOnly Monday As New Date(2026, 12, 14)

    ''' <summary>
    ''' Three days from a Header: Monday has part hours, Tuesday is on leave and Wednesday has no
    ''' work hours in the hours table.
    ''' </summary>
    Private Shared Function Schedule(Optional ByVal bIsDock As Boolean = False) As Row
        Dim header As New Header
        ' Monday's header span of 7:30 to 10:15 gives the column 2.75 hours. The other two days
        ' get 8 hours each.
        header.AddColumn(Monday, #7:30:00 AM#, #10:15:00 AM#, "Mon", "", "")
        header.AddColumn(Monday.AddDays(1), #8:00:00 AM#, #4:00:00 PM#, "Tue", "", "")
        header.AddColumn(Monday.AddDays(2), #8:00:00 AM#, #4:00:00 PM#, "Wed", "", "")

        Dim hours As New DataTable
        hours.Columns.Add("ID", GetType(Integer))
        hours.Columns.Add("IsDock", GetType(Boolean))
        Dim values As New List(Of Object) From {5, bIsDock}
        ' The hours table has one row for ID 5. Each header day adds three columns named from its
        ' en-AU short name, such as "MonHrs", "MonStartTime" and "MonEndTime". A fixed culture
        ' keeps these names the same on any machine.
        For Each dDay As Date In header.ColumnInfo.Keys
            Dim sDay As String = dDay.ToString("ddd", New CultureInfo("en-AU"))
            hours.Columns.Add(sDay & "Hrs", GetType(Decimal))
            hours.Columns.Add(sDay & "StartTime")
            hours.Columns.Add(sDay & "EndTime")
            ' Every day works 9:00 AM to 5:00 PM with 8 hours, except Wednesday, which gets 0 work
            ' hours.
            values.AddRange({If(dDay.DayOfWeek = DayOfWeek.Wednesday, 0D, 8D), "9:00 AM", "5:00 PM"})
        Next
        hours.Rows.Add(values.ToArray())

        Dim leave As New DataTable
        leave.Columns.Add("DateEntry")
        leave.Columns.Add("ParentID", GetType(Integer))
        leave.Columns.Add("Reason")
        ' Only the first leave row has ParentID 5, matching this row's ID. The Wednesday row
        ' belongs to ID 9 and must not block this row.
        leave.Rows.Add("2026-12-15", 5, "Annual leave")
        leave.Rows.Add("2026-12-16", 9, "Someone else's leave")

        ' DraggablePartsPerHour 4 makes drop positions snap to quarter hours.
        Dim row As New Row With {.ID = "5", .DraggablePartsPerHour = 4, .Weighting = 1}
        row.SetColumns(header.ColumnInfo, hours, leave)
        Return row
    End Function

    ''' <summary>
    ''' Renders the column and reports True as soon as any pixel in the inclusive x range has a red
    ''' channel below 240. Anything darker than near-white counts as hatched.
    ''' </summary>
    Private Shared Function Hatched(ByVal column As RowColumn, ByVal x0 As Integer, ByVal x1 As Integer) As Boolean
        Using bmp As New Bitmap(column.Width, column.Height)
            column.DrawToBitmap(bmp, New Rectangle(0, 0, column.Width, column.Height))
            For x As Integer = x0 To x1
                For y As Integer = 0 To column.Height - 1
                    ' Scans each column of pixels top to bottom and stops at the first dark one.
                    If bmp.GetPixel(x, y).R < 240 Then Return True
                Next
            Next
        End Using
        Return False
    End Function

    <Fact>
    Public Sub SetColumns_BuildsNamedDayColumnsFromHeaderHoursAndLeave()
        Dim row As Row = Schedule()

        Assert.Equal(3, row.ColumnCount)
        ' Column names join "P", the row ID, "C" and the one-based column number.
        Assert.Equal({"P5C1", "P5C2", "P5C3"}, row.Columns.Cast(Of RowColumn).Select(Function(c) c.Name))
        Dim mon As RowColumn = row.ColumnByDate(Monday)
        Assert.Same(mon, row.ColumnByName("P5C1"))
        ' Hours comes from the header's start and end times. WorkHours and WorkStartTime come from
        ' the hours table.
        Assert.Equal(2.75D, mon.Hours)
        Assert.Equal(8D, mon.WorkHours)
        Assert.Equal(#9:00:00 AM#, mon.WorkStartTime)
        Assert.Equal(5L, mon.ParentID)
        Assert.Equal(Color.White, mon.BackColor)

        Dim tue As RowColumn = row(2)
        ' Leave for this row blocks the day, takes the leave Reason as the column title and
        ' colours the column pink.
        Assert.True(tue.BlockDay)
        Assert.Equal("Annual leave", tue.Title)
        Assert.Equal(ColorTranslator.FromHtml("#ffcfdb"), tue.BackColor)

        ' The stripe advances past the leave day, and another row's leave blocks nothing here.
        Dim wed As RowColumn = row(3)
        Assert.False(wed.BlockDay)
        Assert.Equal(Color.White, wed.BackColor)
        ' Wednesday has 0 work hours, so the whole day is shaded. Monday has 8 work hours, so it
        ' isn't.
        Assert.True(wed.ShadeEntireDay)
        Assert.False(mon.ShadeEntireDay)
        ' ColumnByDate needs an exact date match; one hour past midnight finds no column.
        Assert.Null(row.ColumnByDate(Monday.AddHours(1)))
    End Sub

    <Fact>
    Public Sub ShadeEntireDay_IsNotSetForADock()
        ' The same 0-hour Wednesday is not shaded when the hours row has IsDock True.
        Assert.False(Schedule(True)(3).ShadeEntireDay)
    End Sub

    <Fact>
    Public Sub Paint_ShadesTheHoursBeforeWorkStarts()
        Dim row As Row = Schedule()
        Dim mon As RowColumn = row(1)
        ' The hour width is 82.5 / 2.75 = 30 pixels. The day starts at 7:30 and work at 9:00, so
        ' the first 1.5 hours (45 pixels) are hatched. The 3-pixel margins keep the checks off
        ' that edge.
        Dim dHourWidth As Decimal = mon.Width / mon.Hours

        Assert.True(Hatched(mon, 0, CInt(dHourWidth * 1.5) - 3))
        Assert.False(Hatched(mon, CInt(dHourWidth * 1.5) + 3, mon.Width - 1))
        ' The 0-hour Wednesday is hatched all the way across.
        Assert.True(Hatched(row(3), 0, row(3).Width - 1))
    End Sub

    <Fact>
    Public Sub ResizeColumns_ThirtyPixelsAnHourOrSharesWhenShrinkToFit()
        Dim row As Row = Schedule()
        Dim panel As TableLayoutPanel = row.RowPanel

        ' Columns get 30 pixels an hour: 2.75 h gives 82.5 and 8 h gives 240. RowSuggestedWidth is
        ' their sum, 562.5, plus the panel's Left.
        Assert.Equal({82.5F, 240.0F, 240.0F}, panel.ColumnStyles.Cast(Of ColumnStyle).Select(Function(s) s.Width))
        Assert.Equal(562.5D + panel.Left, row.RowSuggestedWidth)
        Assert.Equal(240, row(3).Width)

        ' ShrinkToFit switches the columns to percent shares and docks the panel to fill.
        ' Tuesday's share is 240 / 562.5, which is 42.67 percent.
        row.ShrinkToFit = True
        Assert.Equal(SizeType.Percent, panel.ColumnStyles(0).SizeType)
        Assert.Equal(42.67F, panel.ColumnStyles(1).Width, 2)
        Assert.Equal(DockStyle.Fill, panel.Dock)
    End Sub

    <Fact>
    Public Sub AddTask_PlacesByPosAndCountsOverrunAndHours()
        Dim wed As RowColumn = Schedule()(3)
        Dim early As New TaskElement With {.ID = 1, .Pos = 0, .Hours = 2}
        Dim late As New TaskElement With {.ID = 2, .Pos = 0.75D, .Hours = 3}
        ' Wednesday is 240 pixels for 8 hours. Pos is a fraction of the column's width, so Pos 0
        ' gives Left 0 and Pos 0.75 gives Left 180. The widths are 2 h = 60 and 3 h = 90.
        wed.AddTask(early)
        wed.AddTask(late)

        Assert.Equal({0, 180}, {early.Left, late.Left})
        Assert.Equal({60, 90}, {early.Width, late.Width})
        ' The late task starts at hour 6 of 8, so only 2 of its 3 hours fit. It is marked Overrun,
        ' and the missing hour becomes the column's OverhangHours.
        Assert.Equal(2D, late.HoursVisible)
        Assert.True(late.Overrun)
        Assert.False(early.Overrun)
        Assert.Equal(1D, wed.OverhangHours)
        ' UsedHours counts the full 2 + 3 = 5 hours. AvailableHours is the 8 column hours less
        ' those 5.
        Assert.Equal(5D, wed.UsedHours)
        Assert.Equal(3D, wed.AvailableHours)
        ' AddTask stamps the column's date onto the task.
        Assert.Equal(Monday.AddDays(2), late.DayDate)
        Assert.Same(late, wed.TaskByID(2))

        ' Removing the overrunning task clears the overhang. Used hours fall to 2 and available
        ' hours rise to 6.
        Assert.True(wed.RemoveTaskByID(2))
        Assert.Equal(0D, wed.OverhangHours)
        Assert.Equal(1, wed.TaskCount)
        Assert.Equal(2D, wed.UsedHours)
        Assert.Equal(6D, wed.AvailableHours)

        ' Changing Pos does not move the tile; ResizeAll then places it at 0.5 x 240 = 120.
        early.Pos = 0.5D
        wed.ResizeAll()
        Assert.Equal(120, early.Left)

        ' The last task going takes its overrun with it.
        Assert.True(wed.RemoveTaskByID(1))
        wed.AddTask(New TaskElement With {.ID = 3, .Pos = 0.75D, .Hours = 3})
        Assert.True(wed.RemoveTaskByID(3))
        Assert.Equal(0D, wed.OverhangHours)
    End Sub

    <Fact>
    Public Sub ClearTasksAndClearAll_EmptyTheRow()
        Dim row As Row = Schedule()
        row(1).AddTask(New TaskElement With {.ID = 1, .Hours = 1})
        row(3).AddTask(New TaskElement With {.ID = 2, .Hours = 1})
        ' The row-level RemoveTaskByID looks in every column and returns False once the task is
        ' gone.
        Assert.True(row.RemoveTaskByID(2))
        Assert.False(row.RemoveTaskByID(2))

        ' ClearTasks keeps the columns and gives Monday back its full 2.75 available hours.
        ' ClearAll then removes the columns and their controls.
        row.ClearTasks()
        Assert.Equal(0, row(1).TaskCount)
        Assert.Equal(2.75D, row(1).AvailableHours)

        row.ClearAll()
        Assert.Equal(0, row.ColumnCount)
        Assert.Equal(0, row.RowPanel.Controls.Count)
    End Sub

    <Fact>
    Public Sub TitleSubtitleModesIconAndBlock()
        Dim row As New Row With {.TitleText = "Alex", .SubTitleText = "Technician", .TitleBold = True, .Icon = "tick"}
        ' SmallMode uses an 8.25-point title font and a 125-pixel title panel. Normal mode widens
        ' the panel to 175.
        row.SmallMode = True
        row.BlockColor = Color.Red
        row.BlockToolTip = "Off sick"
        Dim title As Label = Child(Of Label)(row, "lblTitle")
        Dim subtitle As Label = Child(Of Label)(row, "lblSubTitle")

        Assert.True(title.Font.Bold)
        Assert.Equal(8.25F, title.Font.Size)
        Assert.True(subtitle.Visible)
        ' A non-empty subtitle is shown with its top 3 pixels above the title's bottom. Setting it
        ' to empty hides it.
        Assert.Equal(title.Bottom - 3, subtitle.Top)
        Assert.Equal(125, Child(Of Panel)(row, "panTitle").Width)
        ' BlockColor is painted on the block label.
        Assert.Equal(Color.Red, Child(Of Label)(row, "lblBlock").BackColor)
        Assert.Equal("Off sick", row.BlockToolTip)

        row.SubTitleText = ""
        row.SmallMode = False
        row.TitleBold = False
        Assert.False(subtitle.Visible)
        Assert.False(title.Font.Bold)
        Assert.Equal(175, Child(Of Panel)(row, "panTitle").Width)
    End Sub

    <Fact>
    Public Sub DraggingARowOntoTheLowerHalfOfAnother_RaisesRowDropWithPartTwo()
        Dim target As New Row With {.ID = "1"}
        Dim source As New Row With {.ID = "2", .Top = 100, .Icon = "tick"}
        Using form As Form = Host(target, source)
            Dim drops As New List(Of String)
            AddHandler target.RowDrop, Sub(s, t, p) drops.Add(s.ID & ">" & t.ID & " part " & p)
            Dim title As Panel = Child(Of Panel)(target, "panTitle")
            ' The drag data holds the source row. DragEnter answers Move for it.
            Dim e As New DragEventArgs(New DataObject(source), 0, 0, 0, DragDropEffects.Move, DragDropEffects.None)

            Fire(title, "OnDragEnter", e)
            Assert.Equal(DragDropEffects.Move, e.Effect)
            ' The event args carry position 0,0, so the drop part is decided from Cursor.Position.
            ' A point 80 pixels down the target falls in its lower half, which gives part 2.
            Cursor.Position = target.PointToScreen(New Point(20, 80))
            Fire(title, "OnDragOver", e)
            Fire(title, "OnDragDrop", e)
            ' Dropping the target row onto itself raises nothing, so only one drop is recorded.
            Fire(title, "OnDragDrop", New DragEventArgs(New DataObject(target), 0, 0, 0, DragDropEffects.Move, DragDropEffects.None))

            Assert.Equal({"2>1 part 2"}, drops)

            ' The dragged row's cursor is built once, not again on every feedback.
            Dim sourceTitle As Panel = Child(Of Panel)(source, "panTitle")
            Fire(sourceTitle, "OnGiveFeedback", New GiveFeedbackEventArgs(DragDropEffects.Move, False))
            Dim dragCursor As Cursor = Cursor.Current
            Fire(sourceTitle, "OnGiveFeedback", New GiveFeedbackEventArgs(DragDropEffects.Move, False))
            Assert.NotSame(Cursors.Default, dragCursor)
            Assert.Same(dragCursor, Cursor.Current)
        End Using
    End Sub

    <Fact>
    Public Sub DraggingATaskIntoAColumn_RaisesRowTaskDropWithPos()
        Dim row As Row = Schedule()
        Using form As Form = Host(row)
            Dim wed As RowColumn = row(3)
            Dim drops As New List(Of String)
            AddHandler row.RowTaskDrop, Sub(t, c, p) drops.Add(t.ID & ">" & c.Name & " at " & p)
            Dim e As New DragEventArgs(New DataObject(New TaskElement With {.ID = 8, .ParentID = 9, .Hours = 1}), 0, 0, 0, DragDropEffects.Move, DragDropEffects.None)

            Fire(wed, "OnDragEnter", e)
            ' At 30 pixels an hour, x = 62 is about 2.07 hours into Wednesday. Quarter-hour
            ' snapping gives 2 hours, which is 2 / 8 = 0.25 of the column.
            Cursor.Position = wed.PointToScreen(New Point(62, 10))
            Fire(wed, "OnDragOver", e)
            Fire(wed, "OnDragDrop", e)

            ' A task from this column's overhang row lands where its preview showed, with no grab offset.
            e = New DragEventArgs(New DataObject(New TaskElement With {.ID = 9, .ParentID = 5, .DayDate = Monday.AddDays(2), .Overhang = True, .Hours = 1}), 0, 0, 0, DragDropEffects.Move, DragDropEffects.None)
            Fire(wed, "OnDragEnter", e)
            Fire(wed, "OnDragOver", e)
            Fire(wed, "OnDragDrop", e)

            ' Both drops report the column name and the snapped Pos.
            Assert.Equal({"8>P5C3 at 0.25", "9>P5C3 at 0.25"}, drops)
        End Using
    End Sub

    <Fact>
    Public Sub TaskEvents_AreForwardedByTheRow()
        Dim row As Row = Schedule()
        Dim tile As New TaskElement With {.ID = 4, .Hours = 1}
        ' Tile events are passed on through the column to the row's own Task_ events.
        row(1).AddTask(tile)
        Dim seen As New List(Of String)
        AddHandler row.Task_Click, Sub(t, e) seen.Add("click")
        AddHandler row.Task_DoubleClick, Sub(t, e) seen.Add("double")
        AddHandler row.Task_MouseMove, Sub(t, e) seen.Add("move")
        AddHandler row.Task_KeyDown, Sub(t, e) seen.Add("key")
        AddHandler row.Task_GotFocus, Sub(t, e) seen.Add("focus")
        ' RowMouseDown from a column also passes that column, so a press on Tuesday reports P5C2.
        AddHandler row.RowMouseDown, Sub(r, c, e) seen.Add("row down " & c.Name)

        Fire(tile, "OnClick", EventArgs.Empty)
        Fire(tile, "OnDoubleClick", EventArgs.Empty)
        Fire(tile, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 1, 1, 0))
        Fire(tile, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Fire(tile, "OnGotFocus", EventArgs.Empty)
        ' This press lands on the Tuesday column itself, not on a tile.
        Fire(row(2), "OnMouseDown", UI.Left())

        Assert.Equal({"click", "double", "move", "key", "focus", "row down P5C2"}, seen)
    End Sub

End Class
