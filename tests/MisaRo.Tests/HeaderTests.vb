Imports MisaRo

Public Class HeaderTests

    ''' <summary>
    ''' 14 December 2026 is a Monday.
    ''' </summary>
    Private Shared ReadOnly Monday As New Date(2026, 12, 14)

    ''' <summary>
    ''' Each label in the hours strip carries in its Tag the part of an hour it covers.
    ''' </summary>
    Private Shared Function HourTags(ByVal column As HeaderColumn) As Decimal()
        Return Child(Of TableLayoutPanel)(column, "panHours").Controls.Cast(Of Label).Select(Function(l) CDec(l.Tag)).ToArray()
    End Function

    ''' <summary>
    ''' Passing a header lets a test host it first and add the columns afterwards. ShortcutHours is
    ''' set before any column exists.
    ''' </summary>
    Private Shared Function TwoDays(Optional ByVal bShortcut As Boolean = False, Optional ByVal header As Header = Nothing) As Header
        If header Is Nothing Then header = New Header
        header.ShortcutHours = bShortcut
        ' 7:30 to 10:15 is 2.75 hours and the Tuesday's 8:00 to 4:00 is 8 hours, 10.75 in all.
        header.AddColumn(Monday, #7:30:00 AM#, #10:15:00 AM#, "Mon 14", "3 in", "2 out")
        header.AddColumn(Monday.AddDays(1), #8:00:00 AM#, #4:00:00 PM#, "Tue 15", "1 in", "0 out")
        Return header
    End Function

    <Fact>
    Public Sub AddColumn_BuildsDayColumnsAndTheirInfo()
        Dim header As New Header
        Using form As Form = Host(header)
            TwoDays(, header)

            Assert.Equal(2, header.ColumnCount)
            Assert.Equal(10.75D, header.TotalHours)
            ' Columns count from 1. An index with no column, such as 3 or 0, gives Date.MinValue
            ' or 0 hours.
            Assert.Equal(Monday, header(1))
            Assert.Equal(8D, header.ColumnHours(2))
            Assert.Equal(Date.MinValue, header(3))
            Assert.Equal(0D, header.ColumnHours(0))
            Assert.Equal("2026-12-14", header.DateStart)
            Assert.Equal("2026-12-15", header.DateEnd)
            Assert.Equal(2.75D, header.ColumnInfo(Monday)("Hours"))
            Assert.Equal(#8:00:00 AM#, header.ColumnInfo(Monday.AddDays(1))("StartTime"))
            Assert.Equal(Color.Gainsboro, CType(header.Columns(1), HeaderColumn).BackColor)
            Assert.Equal(Color.LightBlue, CType(header.Columns(2), HeaderColumn).BackColor)

            ' ClearColumns empties the hours, the info and the date range along with the columns.
            header.ClearColumns()
            Assert.Equal(0, header.ColumnCount)
            Assert.Equal(0D, header.TotalHours)
            Assert.Empty(header.ColumnInfo)
            Assert.Equal("", header.DateStart)
        End Using
    End Sub

    <Fact>
    Public Sub SetHours_SplitsPartHoursAtEitherEnd()
        Dim header As Header = TwoDays()
        Dim partDay As HeaderColumn = header.Columns(1)

        ' From 7:30 there is a half hour to 8, then whole hours 8 and 9, then 10:00 to 10:15. Only
        ' the whole hours get label text.
        Assert.Equal({0.5D, 1D, 1D, 0.25D}, HourTags(partDay))
        Assert.Equal({"", "8 a", "9 a", ""}, Child(Of TableLayoutPanel)(partDay, "panHours").Controls.Cast(Of Label).Select(Function(l) l.Text))
        Assert.Equal(8, HourTags(header.Columns(2)).Length)
        ' Widths are percents of the 2.75 hours, to one place: 0.5 / 2.75 = 18.2, 1 / 2.75 = 36.4
        ' and 0.25 / 2.75 = 9.1.
        Assert.Equal({18.2F, 36.4F, 36.4F, 9.1F}, Child(Of TableLayoutPanel)(partDay, "panHours").ColumnStyles.Cast(Of ColumnStyle).Select(Function(s) s.Width))

        ' A :45 start covers a quarter of its first hour, and the widths still fill the day.
        header.AddColumn(Monday.AddDays(2), #8:45:00 AM#, #1:30:00 PM#, "Wed 16", "", "")
        Dim quarterDay As HeaderColumn = header.Columns(3)
        ' 8:45 to 13:30 is 4.75 hours: a quarter hour, four whole hours, then a half hour.
        Assert.Equal({0.25D, 1D, 1D, 1D, 1D, 0.5D}, HourTags(quarterDay))
        ' A range is allowed because rounding each width can move the sum off 100, as 18.2 + 36.4
        ' + 36.4 + 9.1 = 100.1 above.
        Assert.InRange(Child(Of TableLayoutPanel)(quarterDay, "panHours").ColumnStyles.Cast(Of ColumnStyle).Sum(Function(s) s.Width), 99.5F, 100.5F)

        ' Setting the hours again rebuilds the strip around the same first-hour label.
        partDay.SetHours(#9:00:00 AM#, #11:30:00 AM#)
        ' 9:00 to 11:30 gives two whole hours and a half hour.
        Assert.Equal({1D, 1D, 0.5D}, HourTags(partDay))
        Assert.False(Child(Of Label)(partDay, "lblHour").IsDisposed)
    End Sub

    <Fact>
    Public Sub ShortcutHours_ShowsOnlyStartAndEndAndHidesTheLinks()
        Dim header As Header = TwoDays(True)
        Dim partDay As HeaderColumn = header.Columns(1)

        ' Shortcut mode leaves only two tags, 0.5 and 1, with the start shown as 7.30 a, while
        ' Hours still counts all 2.75.
        Assert.Equal({0.5D, 1D}, HourTags(partDay))
        Assert.Equal("7.30 a", Child(Of Label)(partDay, "lblHour").Text)
        Assert.False(Child(Of LinkLabel)(partDay, "lnkDueIn").Visible)
        Assert.Equal(2.75D, partDay.Hours)
    End Sub

    <Fact>
    Public Sub ResizeColumns_ShareByHoursOrThirtyPixelsAnHour()
        Dim header As Header = TwoDays()
        header.ResizeColumns()
        ' At 30 pixels an hour, 2.75 × 30 = 82.5 and 8 × 30 = 240, and the panel takes 322 of
        ' their 322.5 pixel sum.
        Assert.Equal({82.5F, 240.0F}, CType(header.ColumnPanel, TableLayoutPanel).ColumnStyles.Cast(Of ColumnStyle).Select(Function(s) s.Width))
        Assert.Equal(322, header.ColumnPanel.Width)

        ' ShrinkToFit switches to percents of the 10.75 hours, 2.75 / 10.75 = 25.58 and 8 / 10.75
        ' = 74.42, and docks the panel to fill the header.
        header.ShrinkToFit = True
        Dim styles As ColumnStyle() = CType(header.ColumnPanel, TableLayoutPanel).ColumnStyles.Cast(Of ColumnStyle).ToArray()
        Assert.Equal(SizeType.Percent, styles(0).SizeType)
        Assert.Equal(25.58F, styles(0).Width, 2)
        Assert.Equal(74.42F, styles(1).Width, 2)
        Assert.Equal(DockStyle.Fill, header.ColumnPanel.Dock)
    End Sub

    <Fact>
    Public Sub ShowColumnsSmallModeAndAbsoluteLeft()
        Dim header As Header = TwoDays()
        header.ResizeColumns()
        header.ShowColumns = True
        header.SmallMode = True
        Dim second As HeaderColumn = header.Columns(2)

        Assert.True(second.Visible)
        Assert.True(second.SmallMode)
        Assert.Equal(125, header.TitlePanel.Width)
        ' AbsoluteLeft adds the 125 pixel title panel to the column's own Left.
        Assert.Equal(second.Left + 125, CInt(header.AbsoluteLeft(second)))
        Assert.Equal(9.0F, Child(Of Label)(second, "lblHeader").Font.Size)
    End Sub

    <Fact>
    Public Sub DueLinks_RaiseTheHeaderEventsWithTheirColumn()
        Dim header As Header = TwoDays()
        Dim seen As New List(Of String)
        AddHandler header.Column_DueInClick, Sub(c, e) seen.Add("in " & c.HeaderText)
        AddHandler header.Column_DueOutClick, Sub(c, e) seen.Add("out " & c.HeaderText)
        Dim second As HeaderColumn = header.Columns(2)

        ' The Tuesday column's link clicks come out as the header's events, carrying that column,
        ' whose HeaderText is Tue 15.
        Fire(Child(Of LinkLabel)(second, "lnkDueIn"), "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Nothing))
        Fire(Child(Of LinkLabel)(second, "lnkDueOut"), "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Nothing))

        Assert.Equal({"in Tue 15", "out Tue 15"}, seen)
    End Sub

End Class
