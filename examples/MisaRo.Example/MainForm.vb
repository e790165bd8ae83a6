Imports System.Globalization

''' <summary>
''' One form that hosts MisaRo's controls as a user's own form would, with small made-up data.
''' </summary>
Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' The 1280 by 900 size holds the right-hand controls, which start at x 730 and reach x 1030.
    ''' </summary>
    Public Sub New()
        Text = "MisaRo example"
        Size = New Size(1280, 900)
        BackColor = Color.White
    End Sub

    ''' <summary>
    ''' The controls are filled once they are on the shown form, after their own Load has run.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Days since Monday: Sunday is 0, so adding 6 and taking Mod 7 maps Monday to 0 and Sunday
        ' to 6. A Wednesday (3) gives 9 Mod 7 = 2 days back.
        Dim monday As Date = Date.Today.AddDays(-((Date.Today.DayOfWeek + 6) Mod 7))

        ' A header with two days, one of part hours, feeds a technician's row.
        Dim header As New Header With {.Location = New Point(10, 10), .Size = New Size(700, 56), .ShowColumns = True}
        header.TitleLabel.Text = "Technicians"
        Controls.Add(header)
        ' 7:30 to 10:15 is 2.75 hours, shown as a half hour, two whole hours and a quarter hour.
        header.AddColumn(monday, #7:30:00 AM#, #10:15:00 AM#, monday.ToString("ddd d"), "2 in", "1 out")
        header.AddColumn(monday.AddDays(1), #8:00:00 AM#, #4:00:00 PM#, monday.AddDays(1).ToString("ddd d"), "3 in", "2 out")
        ' Called after the last AddColumn. At 30 pixels an hour the two days take 82.5 and 240
        ' pixels.
        header.ResizeColumns()

        Dim hours As New DataTable
        hours.Columns.Add("ID", GetType(Integer))
        hours.Columns.Add("IsDock", GetType(Boolean))
        Dim values As New List(Of Object) From {1, False}
        ' Each pass adds a day's three columns and appends its three values in the same order, so
        ' the single row's array lines up with the columns.
        For Each dDay As Date In header.ColumnInfo.Keys
            ' Row.SetColumns looks the columns up by the en-AU day abbreviation.
            Dim sDay As String = dDay.ToString("ddd", New CultureInfo("en-AU"))
            hours.Columns.Add(sDay & "Hrs", GetType(Decimal))
            hours.Columns.Add(sDay & "StartTime")
            hours.Columns.Add(sDay & "EndTime")
            ' The two time columns are untyped, so they hold the text as given.
            values.AddRange({8D, "9:00 AM", "5:00 PM"})
        Next
        hours.Rows.Add(values.ToArray())
        Dim leave As New DataTable
        leave.Columns.Add("DateEntry")
        leave.Columns.Add("ParentID", GetType(Integer))
        leave.Columns.Add("Reason")
        ' ParentID 1 is the hours row's ID, and the date is the Tuesday as yyyy-MM-dd text.
        leave.Rows.Add(monday.AddDays(1).ToString("yyyy-MM-dd"), 1, "Annual leave")

        ' At y 70 it sits just under the 56 high header at y 10, and it is just as wide, 700
        ' pixels.
        Dim row As New Row With {.ID = "1", .Location = New Point(10, 70), .Size = New Size(700, 91), .TitleText = "Alex", .SubTitleText = "Technician", .DraggablePartsPerHour = 4, .Weighting = 1}
        Controls.Add(row)
        ' Added to the form before SetColumns fills it from the header's days, the hours table and
        ' the leave table.
        row.SetColumns(header.ColumnInfo, hours, leave)
        row(1).AddTask(New TaskElement With {.ID = 1, .Pos = 0, .Hours = 1.5D, .BaseColor = Color.LightSkyBlue, .Text1 = "J100", .Text2 = "Service"})
        row(2).AddTask(New TaskElement With {.ID = 2, .Pos = 0.25D, .Hours = 3, .BaseColor = Color.LightGreen, .Text1 = "J101", .Text2 = "Brakes", .Completed = True})

        ' A job board with two titles, one sortable, and two jobs.
        Dim board As New JobBoard With {.Location = New Point(10, 180), .Size = New Size(700, 200), .DefaultRowHeight = 40}
        Controls.Add(board)
        board.AddTitle("job", "Job", 80)
        board.AddTitle("notes", "Notes", 120, False)
        ' Each job row repeats the board's title keys with the same widths, 80 and 120.
        For Each sJob As String In {"100", "101"}
            Dim jobRow As New JobRow With {.ID = sJob}
            jobRow.AddTitle("job", "J" & sJob, 80)
            jobRow.AddTitle("notes", "Customer waiting", 120)
            ' CInt turns the job number text into the task IDs 100 and 101.
            jobRow.TaskPanel.AddTask(New TaskElement With {.ID = CInt(sJob), .Hours = 2, .BaseColor = Color.Khaki, .Text1 = "J" & sJob})
            board.AddRow(jobRow)
        Next
        board.ResizeAll()
        ' The board starts ordered by the job title, and later title clicks call SortLabel with
        ' True instead.
        board.SortLabel(board.Title("job"), False)
        AddHandler board.Header_TitleClick, Sub(l, args) board.SortLabel(l, True)

        Controls.Add(New Calendar With {.Location = New Point(730, 10)})

        Dim legend As New Legend With {.Location = New Point(10, 400), .Size = New Size(700, 50)}
        Controls.Add(legend)
        legend.AddLegend(1, Color.LightSkyBlue, "Service")
        legend.AddLegend(2, Color.LightGreen, "Repair")

        Dim user As New UserTile With {.Location = New Point(730, 300), .Size = New Size(300, 50), .Initials = "AL", .InitialsColour = Color.Orange, .Counter = "3"}
        user.Line1.Text = "Alex Lee"
        user.Line2.Text = "Online"
        Controls.Add(user)

        Dim notification As New NotificationTile With {.Location = New Point(730, 360)}
        notification.Line1.Text = "J100 ready"
        notification.Line2.Text = "Service finished"
        notification.Initials.Text = "AL"
        notification.DateTime.Text = "9:41 AM"
        ' The event passes the tile itself, and disposing it also takes it off the form.
        AddHandler notification.NotificationClosed, Sub(t) t.Dispose()
        Controls.Add(notification)

        Controls.Add(New SearchTile With {.Location = New Point(730, 430), .JobNum = "J100", .Customer = "Sam Smith", .Rego = "ABC123", .Vehicle = "Corolla", .TaskCount = 2, .HighlightBackColour = Color.LightYellow})

        Dim bubble As New MessageBubble With {.Location = New Point(10, 470), .Width = 400, .Padding = New Padding(8), .DateTime = Now, .ShowSMSIcon = True}
        Controls.Add(bubble)
        bubble.MessageText = "Hi Sam, your Corolla is ready for pick up."
    End Sub

End Class

Module Program

    Sub Main()
        ' Visual styles have to be on before any control is made, so this runs before the form is
        ' created.
        Application.EnableVisualStyles()
        Application.Run(New MainForm)
    End Sub

End Module
