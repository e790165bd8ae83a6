''' <summary>
''' A day header control that shows a title, due-in and due-out links, a total-hours label and a
''' strip of hour labels in panHours. SetHours clears the previous strip through ClearAll, works out
''' the time span, puts the designer's lblHour in the first column and adds further labels through
''' CreateHourLabel. ResizeAll then sizes each column from its label's Tag (the fraction of an hour
''' it covers) over the total hours. HourLabels must stay in the same order as the panHours columns,
''' because ResizeAll pairs them by index. Clicks on the two links are raised again as events that
''' carry this control as their source.
''' </summary>
Public Class HeaderColumn
    Private LocalDayDate As Date
    Private LocalHours As Decimal
    Private LocalStartTime As Date
    Private LocalShortcutHours As Boolean
    Private LocalSmallMode As Boolean
    Private LocalEndTime As Date
    Private HourLabels As New Collection
    Public Event DueInClick(ByVal SourceHeaderColumn As HeaderColumn, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
    Public Event DueOutClick(ByVal SourceHeaderColumn As HeaderColumn, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    Private Sub HeaderColumn_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub
    Public Property AutoResizeDisabled As Boolean

    Public Property DayDate As Date
        Set(value As Date)
            LocalDayDate = XsysConverter.cConverter.ToDate(value, "yyyy-MM-dd")
        End Set
        Get
            Return LocalDayDate
        End Get
    End Property

    Public Property DueInText() As String
        Set(value As String)
            Me.lnkDueIn.Text = value
        End Set
        Get
            Return Me.lnkDueIn.Text
        End Get
    End Property
    Public Property DueOutText() As String
        Set(value As String)
            Me.lnkDueOut.Text = value
        End Set
        Get
            Return Me.lnkDueOut.Text
        End Get
    End Property
    Public ReadOnly Property EndTime As DateTime
        Get
            Return LocalEndTime
        End Get
    End Property
    Public Property HeaderText() As String
        Set(value As String)
            Me.lblHeader.Text = value
        End Set
        Get
            Return Me.lblHeader.Text
        End Get
    End Property
    Public ReadOnly Property Hours() As Decimal
        Get
            Return LocalHours
        End Get
    End Property
    Public Property ShortcutHours() As Boolean
        Set(value As Boolean)
            LocalShortcutHours = value
            ' Shortcut mode hides the links and the hours label and uses the smaller header font.
            ' SmallMode sets the same font, so whichever of the two was set last decides the font.
            Me.lnkDueIn.Visible = Not LocalShortcutHours
            Me.lnkDueOut.Visible = Not LocalShortcutHours
            Me.lblHours.Visible = Not LocalShortcutHours
            If LocalShortcutHours Then
                Me.lblHeader.Font = New Font("Open Sans", 9)
            Else
                Me.lblHeader.Font = New Font("Open Sans", 11.25)
            End If
        End Set
        Get
            Return LocalShortcutHours
        End Get
    End Property
    Public Property SmallMode() As Boolean
        Set(value As Boolean)
            LocalSmallMode = value
            If LocalSmallMode Then
                Me.lblHeader.Font = New Font("Open Sans", 9)
            Else
                Me.lblHeader.Font = New Font("Open Sans", 11.25)
            End If
        End Set
        Get
            Return LocalSmallMode
        End Get
    End Property
    Public ReadOnly Property StartTime() As DateTime
        Get
            Return LocalStartTime
        End Get
    End Property
    Public Sub SetHours(ByVal dStartTime As Date, ByVal dEndTime As Date)

        ' A failing statement is skipped and the method carries on, so an error can leave a partly
        ' built strip.
        On Error Resume Next
        Dim tsDuration As TimeSpan
        Dim iCounter As Integer
        Dim cBackColor As Color

        ClearAll()

        ' Formatting to "HH:mm" and converting back keeps only the time of day. For 08:30 to 17:00
        ' the duration is 8.5 hours, and an end before the start gives a negative value that the
        ' range check rejects.
        LocalStartTime = Format(dStartTime, "HH:mm")
        LocalEndTime = Format(dEndTime, "HH:mm")
        tsDuration = LocalEndTime - LocalStartTime
        LocalHours = Math.Round(tsDuration.TotalHours, 2)
        ' Spans under 1 hour or over 24 hours leave the strip empty, so ResizeAll does nothing.
        If LocalHours < 1 Or LocalHours > 24 Then
            Exit Sub
        End If

        Me.lblHours.Text = LocalHours & " hrs"
        With lblHour
            ' Tag is the part of an hour that the column covers. A start at 08:30 gives Tag 0.5
            ' and an empty label unless shortcut mode is on.
            If LocalStartTime.Minute = 0 Then
                .Text = Format(LocalStartTime, "h t").ToLower()
                .Tag = 1
            Else
                If Me.ShortcutHours Then
                    .Text = Format(LocalStartTime, "h.m t").ToLower()
                Else
                    .Text = ""
                End If
                .Tag = (60 - LocalStartTime.Minute) / 60
            End If

            If Me.ShortcutHours Then
                .TextAlign = ContentAlignment.MiddleLeft
            End If
            .Dock = DockStyle.Fill
        End With
        panHours.Controls.Add(lblHour)
        HourLabels.Add(lblHour)

        If Me.ShortcutHours Then
            ' In shortcut mode only the end time is added, aligned right, opposite the start
            ' label.
            CreateHourLabel(LocalEndTime, 1, lblHour.BackColor, ContentAlignment.MiddleRight)
        Else
            cBackColor = Me.BackColor
            ' Each full hour between start and end gets a label with Tag 1, and the back colours
            ' alternate. For 08:30 to 17:00 the count is 17 - 8 - 1 = 8 labels, 9:30 through
            ' 16:30, each labelled by its hour.
            For iCounter = 1 To (LocalEndTime.Hour - LocalStartTime.Hour - 1)
                CreateHourLabel(LocalStartTime.AddHours(iCounter), 1, cBackColor, ContentAlignment.MiddleLeft)
                cBackColor = IIf(cBackColor = Me.BackColor, Color.Transparent, Me.BackColor)
            Next

            If LocalEndTime.Minute > 0 Then
                ' A partial final hour gets a fractional Tag, e.g. 17:15 gives 0.25.
                ' CreateHourLabel leaves text off when the fraction is under 0.5.
                CreateHourLabel(LocalEndTime, LocalEndTime.Minute / 60, cBackColor, ContentAlignment.MiddleLeft)
            End If
        End If

        ResizeAll()

    End Sub
    Public Sub ClearAll()
        Dim i As Integer
        ' Remove all existing columns. The designer's lblHour stays, because SetHours reuses it.
        For i = HourLabels.Count To 1 Step -1
            If HourLabels.Item(i) IsNot lblHour Then CType(HourLabels.Item(i), Label).Dispose()
        Next
        HourLabels = New Collection
        ' Clearing the controls also detaches lblHour, and the single remaining column is left for
        ' it.
        panHours.Controls.Clear()
        panHours.ColumnCount = 1
        LocalHours = 0
    End Sub
    Private Sub CreateHourLabel(ByVal dTime As Date, ByVal dPercentOfHour As Decimal, ByVal cColor As Color, ByVal oTextAlign As ContentAlignment)
        Dim lblSingleHour As New Label
        With lblSingleHour
            .BackColor = cColor
            .Font = lblHour.Font
            .TextAlign = oTextAlign
            If dPercentOfHour >= 0.5 Then
                .Text = Format(dTime, "h t").ToLower()
            End If
            .Tag = dPercentOfHour
            .Margin = New Padding(0)
            .Dock = DockStyle.Fill
        End With

        ' Each new label adds one column, so ColumnCount stays equal to HourLabels.Count.
        panHours.ColumnCount += 1
        panHours.Controls.Add(lblSingleHour)
        HourLabels.Add(lblSingleHour)

    End Sub
    Public Sub ResizeAll()
        ' Any non-zero count counts as True here.
        If HourLabels.Count Then
            ' The title panel takes 55% of the control's height and the hour strip gets the rest.
            Me.panTitle.Height = Me.Height * 0.55
            Me.panHours.ColumnStyles.Clear()

            Dim lblSingleHour As Label
            Dim dWidth As Decimal
            For iCounter As Integer = 0 To panHours.ColumnCount - 1
                lblSingleHour = CType(HourLabels(iCounter + 1), Label)
                ' The width is Tag / LocalHours as a percentage, e.g. 0.5 / 8.5 gives 5.9%.
                dWidth = Math.Round((CDbl(lblSingleHour.Tag) / LocalHours) * 100, 1)

                Me.panHours.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, dWidth))
            Next
        End If

    End Sub
    ''' <summary>
    ''' Passing Me lets a handler tell which column was clicked.
    ''' </summary>
    Private Sub lnkDueIn_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkDueIn.LinkClicked
        RaiseEvent DueInClick(Me, e)
    End Sub

    Private Sub lnkDueOut_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkDueOut.LinkClicked
        RaiseEvent DueOutClick(Me, e)
    End Sub

End Class
