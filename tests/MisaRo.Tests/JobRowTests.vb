Imports MisaRo

Public Class JobRowTests

    <Fact>
    Public Sub Titles_ToolTipAndID_ReachTheirParts()
        Dim row As New JobRow
        Dim job As Label = row.AddTitle("job", "J100", 100)
        row.AddTitle("rego", "ABC123", 40)
        ' The row's default property, keyed by a title label, stores a second string for that
        ' label. It is read back below.
        row(job) = "Job 100"
        ' Setting the string ID "77" reaches both task lanes as the Long ParentID 77.
        row.ID = "77"

        Assert.Same(job, row.Title("job"))
        Assert.Equal("ABC123", row.Titles(2).Text)
        Assert.Null(row.Title("missing"))
        Assert.Equal("Job 100", row(job))
        ' The title panel's width is the sum of its titles' widths (100 + 40 = 140), with one
        ' column per title.
        Assert.Equal(140, row.TitlePanel.Width)
        Assert.Equal(2, row.TitlePanel.ColumnCount)
        Assert.Equal(77L, row.TaskPanel.ParentID)
        Assert.Equal(77L, row.TaskPanel2.ParentID)

        ' Clearing the row takes its titles away, so the next title is the first again.
        row.ClearAll()
        row.AddTitle("job", "J101", 60)
        Assert.Equal(1, row.TitlePanel.Controls.Count)
        Assert.Equal(60, row.TitlePanel.Width)
        Assert.Equal("J101", row.Titles(1).Text)
    End Sub

    <Fact>
    Public Sub AddTask_LaysTasksLeftToRightAtFiftyPixelsAnHour_AndRemoveClosesTheGap()
        Dim row As New JobRow With {.ID = "3"}
        Dim lane As JobRowColumn = row.TaskPanel
        Dim first As New TaskElement With {.ID = 1, .Hours = 2}
        Dim second As New TaskElement With {.ID = 2, .Hours = 1.5D}
        Dim third As New TaskElement With {.ID = 3, .Hours = 1}
        ' Lanes place tasks end to end at 50 pixels an hour. Widths are 2 h = 100, 1.5 h = 75 and
        ' 1 h = 50; each Left is the running total, giving 0, 100 and 175.
        lane.AddTask(first)
        lane.AddTask(second)
        lane.AddTask(third)

        Assert.Equal({0, 100, 175}, {first.Left, second.Left, third.Left})
        Assert.Equal({100, 75, 50}, {first.Width, second.Width, third.Width})
        Assert.Equal(4.5D, lane.TotalHours)
        Assert.Equal(3, lane.TaskCount)
        ' Indexing the lane by a task gives its one-based position (2 for the second task), or 0
        ' for a task that isn't in the lane. Index on the task itself is zero-based, so the third
        ' task has Index 2.
        Assert.Equal(2, lane(second))
        Assert.Equal(0, lane(New TaskElement))
        Assert.Same(third, lane.TaskByID(3))
        Assert.Equal(3, third.ParentID)
        Assert.Equal(2, third.Index)

        ' RemoveTaskByID returns True only when a task was taken out. Removing the 1.5-hour task
        ' drops the total to 3 hours and slides the third task from 175 back to 100.
        Assert.True(lane.RemoveTaskByID(2))
        Assert.False(lane.RemoveTaskByID(2))
        Assert.Equal(3D, lane.TotalHours)
        Assert.Equal(100, third.Left)
        Assert.Null(lane.TaskByID(2))

        ' ClearAll on the row also empties its lanes, resets their hours to 0 and disposes the
        ' removed tiles.
        row.ClearAll()
        Assert.Equal(0, lane.TaskCount)
        Assert.Equal(0D, lane.TotalHours)
        Assert.True(third.IsDisposed)
    End Sub

    <Fact>
    Public Sub MouseDown_HighlightsTheRowUntilFocusLeaves()
        Dim row As New JobRow With {.BackColor = Color.White}
        Dim other As New TextBox With {.Top = 200}
        Dim title As Label = row.AddTitle("job", "J100", 100)
        Using form As Form = Host(row, other)
            Dim downs As Integer
            AddHandler row.RowMouseDown, Sub(r, e) downs += 1

            ' A press on a title colours the whole row Silver and raises RowMouseDown once.
            ' DoEvents lets the queued focus messages run before the checks.
            Fire(title, "OnMouseDown", UI.Left())
            Application.DoEvents()
            Assert.Equal(Color.Silver, row.BackColor)
            Assert.Equal(1, downs)

            ' When focus moves to another control, the row goes back to the BackColor it had
            ' before (White).
            other.Focus()
            Application.DoEvents()
            Assert.Equal(Color.White, row.BackColor)
        End Using
    End Sub

End Class
