Imports MisaRo

Public Class CalendarTests

    ''' <summary>
    ''' Presses and then releases the left button 5 pixels inside the top-left corner of the cell's
    ''' whole display rectangle.
    ''' </summary>
    Private Shared Sub ClickCell(ByVal cal As Calendar, ByVal iColumn As Integer, ByVal iRow As Integer)
        Dim r As Rectangle = cal.CalendarGrid.GetCellDisplayRectangle(iColumn, iRow, False)
        Fire(cal.CalendarGrid, "OnMouseDown", UI.Left(r.X + 5, r.Y + 5))
        Fire(cal.CalendarGrid, "OnMouseUp", UI.Left(r.X + 5, r.Y + 5))
    End Sub

    <Fact>
    Public Sub Load_ShowsTheMonthMondayFirstWithItsDateSelected()
        ' 18 November 2026 is a Wednesday. With Monday in column 0, row 3 holds the 16th to the
        ' 22nd, which puts the 18th in column 2, and the 30th, a Monday, starts row 5.
        Dim cal As New Calendar With {.CurrentDate = New Date(2026, 11, 18)}
        Using form As Form = Host(cal)
            Dim grid As DataGridView = cal.CalendarGrid

            ' November 2026 starts on a Sunday, the last column.
            Assert.Null(grid.Rows(0).Cells(5).Value)
            Assert.Equal(1, grid.Rows(0).Cells(6).Value)
            Assert.Equal(2, grid.Rows(1).Cells(0).Value)
            Assert.Equal(30, grid.Rows(5).Cells(0).Value)
            Assert.Null(grid.Rows(5).Cells(1).Value)
            Assert.True(grid.Rows(3).Cells(2).Selected)
            Assert.Equal(18, grid.Rows(3).Cells(2).Value)
            Assert.Equal(New Date(2026, 11, 18).ToString("MMMM yyyy"), Child(Of Label)(cal, "lblCalendarMY").Text)
            Assert.Equal(New Date(2026, 11, 1), cal.FirstDate)
            Assert.Equal(New Date(2026, 11, 30), cal.LastDate)
        End Using
    End Sub

    <Fact>
    Public Sub MonthButtons_MoveTheShownMonthOnMouseUp()
        ' Starting on the 31st shows the day being clamped: one month back gives 28 February,
        ' which sits in row 4, column 5 because 1 February 2026 is a Sunday.
        Dim cal As New Calendar With {.CurrentDate = New Date(2026, 3, 31)}
        Using form As Form = Host(cal)
            Fire(Child(Of MetroButton)(cal, "butBackMonth"), "OnMouseUp", UI.Left())
            Assert.Equal(New Date(2026, 2, 28), cal.CurrentDate)
            Assert.Equal(28, cal.CalendarGrid.Rows(4).Cells(5).Value)
            Assert.True(cal.CalendarGrid.Rows(4).Cells(5).Selected)

            ' The day stays at 28 after the clamp, so two steps forward give 28 April, not the
            ' 31st.
            Fire(Child(Of MetroButton)(cal, "butNextMonth"), "OnMouseUp", UI.Left())
            Fire(Child(Of MetroButton)(cal, "butNextMonth"), "OnMouseUp", UI.Left())
            Assert.Equal(New Date(2026, 4, 28), cal.CurrentDate)
            Assert.Equal(New Date(2026, 4, 28).ToString("MMMM yyyy"), Child(Of Label)(cal, "lblCalendarMY").Text)
        End Using
    End Sub

    <Fact>
    Public Sub DayClick_RaisesDateSelectedAndABlankCellRaisesNothing()
        Dim cal As New Calendar With {.CurrentDate = New Date(2026, 11, 1)}
        Using form As Form = Host(cal)
            Dim picked As New List(Of Date)
            AddHandler cal.DateSelected, Sub(d) picked.Add(d)

            ' Row 2 runs from Monday 9 to Sunday 15 November, so column 3 is Thursday the 12th.
            ClickCell(cal, 3, 2)
            ' Column 0 of row 0 is the blank Monday before the 1st, so it adds nothing to picked
            ' and leaves CurrentDate on the 12th.
            ClickCell(cal, 0, 0)

            Assert.Equal({New Date(2026, 11, 12)}, picked)
            Assert.Equal(New Date(2026, 11, 12), cal.CurrentDate)
        End Using
    End Sub

    <Fact>
    Public Sub SelectionChanged_ReportsTheDayOrNothingForABlankCell()
        Dim cal As New Calendar With {.CurrentDate = New Date(2026, 11, 1)}
        Using form As Form = Host(cal)
            ' MultiSelectDates sets the grid's MultiSelect, and it is switched back off so that
            ' each click leaves one cell selected.
            cal.MultiSelectDates = True
            Assert.True(cal.CalendarGrid.MultiSelect)
            cal.MultiSelectDates = False
            Dim changes As New List(Of String)
            AddHandler cal.DateSelectionChanged, Sub(d As Date, n As Integer, ByRef cells As DataGridViewSelectedCellCollection) changes.Add(d.ToString("yyyy-MM-dd") & " x" & n)

            ' Column 0 of row 1 is Monday 2 November.
            ClickCell(cal, 0, 1)
            ClickCell(cal, 0, 0)

            ' Only the last report is pinned to the blank cell, so the Monday's report need only
            ' appear somewhere in the list.
            Assert.Contains("2026-11-02 x1", changes)
            ' The blank cell still counts as one selected cell, but it reports Date's default
            ' value, which prints as 0001-01-01.
            Assert.Equal("0001-01-01 x1", changes.Last())
            Assert.False(cal.CalendarGrid.MultiSelect)
        End Using
    End Sub

    <Fact>
    Public Sub BackColor_RestylesBothButtonsAndIconInversionAppliesToBoth()
        Dim cal As New Calendar
        ' Set before the calendar is hosted. Its buttons take this grey as their base, 25 darker
        ' (75) for border and hover, and 25 lighter (125) when pressed.
        cal.BackColor = Color.FromArgb(100, 100, 100)
        cal.ButtonInvertIconColours = False

        For Each sName As String In {"butBackMonth", "butNextMonth"}
            Dim button As MetroButton = Child(Of MetroButton)(cal, sName)
            Assert.Equal(Color.FromArgb(100, 100, 100), button.BaseColor)
            Assert.Equal(Color.FromArgb(75, 75, 75), button.BorderColor)
            Assert.Equal(Color.FromArgb(75, 75, 75), button.HoverBackColor)
            Assert.Equal(Color.FromArgb(125, 125, 125), button.ClickBackColor)
            Assert.False(button.InvertIconColours)
            ' Round: the square's corner lies outside the button, so the calendar shows there.
            Assert.False(button.Region.IsVisible(1, 1))
            Assert.True(button.Region.IsVisible(button.Width \ 2, button.Height \ 2))
        Next
        Assert.False(cal.ButtonInvertIconColours)
        ' Turning inversion off leaves the icon itself in place.
        Assert.NotNull(Child(Of MetroButton)(cal, "butNextMonth").Icon)
    End Sub

End Class
