' Shows one month as a Monday-first grid of day numbers and tracks a selected date. SetDate
' updates CurrentDate, the month caption and the grid. Load, the binding-context override and both
' month buttons all go through SetDate. FillDatesInGrid derives FirstDate and LastDate from
' CurrentDate and selects the cell for its day. The click and selection handlers rebuild
' CurrentDate from the chosen day number within the same month and raise DateSelected or
' DateSelectionChanged.
Imports XsysConverter

Public Class Calendar
    ''' <summary>
    ''' Backing value for MultiSelectDates. It starts False and is passed to the grid only when the
    ''' property is set.
    ''' </summary>
    Private LocalMultiSelect As Boolean = False


#Region "Properties"
    Public Property ButtonInvertIconColours() As Boolean
        Get
            ' The setter writes both buttons together, so reading the back button stands for both.
            Return butBackMonth.InvertIconColours
        End Get
        Set(ByVal value As Boolean)
            butBackMonth.InvertIconColours = value
            butNextMonth.InvertIconColours = value
        End Set
    End Property

    Public ReadOnly Property CalendarGrid() As DataGridView
        Get
            Return grdCalendar
        End Get
    End Property

    Public Property CalendarSelectionBackColor() As Color
        Get
            Return grdCalendar.RowsDefaultCellStyle.SelectionBackColor
        End Get
        Set(ByVal value As Color)
            grdCalendar.RowsDefaultCellStyle.SelectionBackColor = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to the first day of the current month. Assigning CurrentDate directly does not
    ''' redraw the grid; SetDate does that.
    ''' </summary>
    Private _CurrentDate As Date = New Date(Now.Year, Now.Month, 1)
    Public Property CurrentDate() As Date
        Get
            Return _CurrentDate
        End Get
        Set(ByVal value As Date)
            _CurrentDate = value
        End Set
    End Property


    ''' <summary>
    ''' FirstDate and LastDate are rewritten by FillDatesInGrid on each fill as the first and last
    ''' day of the shown month.
    ''' </summary>
    Private _FirstDate As Date
    Public Property FirstDate() As Date
        Get
            Return _FirstDate
        End Get
        Set(ByVal value As Date)
            _FirstDate = value
        End Set
    End Property


    Private _LastDate As Date
    Public Property LastDate() As Date
        Get
            Return _LastDate
        End Get
        Set(ByVal value As Date)
            _LastDate = value
        End Set
    End Property


    Public Property MultiSelectDates() As Boolean
        Get
            Return LocalMultiSelect
        End Get
        Set(ByVal value As Boolean)
            LocalMultiSelect = value
            grdCalendar.MultiSelect = value
        End Set
    End Property
#End Region

#Region "Events"
    Public Event DateSelectionChanged(ByVal selectedDate As Date, ByVal selectionCount As Integer, ByRef selectedCells As DataGridViewSelectedCellCollection)
    Public Event DateSelected(ByVal selectedDate As Date)
#End Region

    Private Sub Calendar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetDate(Me.CurrentDate)
    End Sub

    ''' <summary>
    ''' Under Mono the grid makes its first cell current when the binding context changes, which
    ''' happens after Load when the host form is shown, so the date is selected again.
    ''' </summary>
    Protected Overrides Sub OnBindingContextChanged(ByVal e As System.EventArgs)
        MyBase.OnBindingContextChanged(e)
        If grdCalendar.Rows.Count > 0 Then SetDate(Me.CurrentDate)
    End Sub

    Private Sub Calendar_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.BackColorChanged
        ' Border and hover use the back colour shifted by -25, and the click colour uses it
        ' shifted by +25; both month buttons get the same values.
        Dim borderColor As Color = ColorShift(Me.BackColor, -25)
        Dim backColor As Color = ColorShift(Me.BackColor, 25)

        With butBackMonth
            .BaseColor = Me.BackColor
            .BorderColor = borderColor
            .HoverBackColor = borderColor
            .ClickBackColor = backColor
        End With

        With butNextMonth
            .BaseColor = Me.BackColor
            .BorderColor = borderColor
            .HoverBackColor = borderColor
            .ClickBackColor = backColor
        End With
    End Sub

    Public Sub SetDate(ByVal dDate As Date)
        Me.CurrentDate = dDate
        lblCalendarMY.Text = cConverter.ToDateStr(Me.CurrentDate, "MMMM yyyy", "", Nothing)
        FillDatesInGrid()
    End Sub

    Private Sub FillDatesInGrid()
        On Error GoTo ErrorHandler
        Dim i As Integer, j As Integer
        Dim DayOfWeek As Integer = 0

        Dim nDays As Integer = Date.DaysInMonth(Me.CurrentDate.Year, Me.CurrentDate.Month)
        Me.FirstDate = New Date(Me.CurrentDate.Year, Me.CurrentDate.Month, 1)
        Me.LastDate = New Date(Me.CurrentDate.Year, Me.CurrentDate.Month, nDays)

        ' DayOfWeek counts Sunday as 0, so it is remapped to make Monday column 0 and Sunday
        ' column 6. For example, a month starting on Wednesday (3) puts day 1 in column 2, and one
        ' starting on Sunday puts it in column 6.
        DayOfWeek = Me.FirstDate.DayOfWeek
        If DayOfWeek = 0 Then
            DayOfWeek = 6
        Else
            DayOfWeek -= 1
        End If

        Dim mDay As Integer = 0
        ' Clearing and re-adding rows drops the previous month's numbers and selection before
        ' refilling.
        grdCalendar.Rows.Clear()
        grdCalendar.Rows.Add(6)

        ' In the first row, columns before the start column stay blank and the rest take days from
        ' 1 upward.
        For i = 0 To 6
            If i >= DayOfWeek Then
                mDay += 1
                grdCalendar.Rows(0).Cells(i).Value = mDay
                ' Selecting the cell whose number equals CurrentDate's day keeps the highlight on
                ' the current date.
                If mDay = Me.CurrentDate.Day Then
                    grdCalendar.Rows(0).Cells(i).Selected = True
                End If
            End If
        Next

        ' The remaining days fill row by row. Exit For leaves only the inner loop, so later rows
        ' still loop, but mDay already exceeds nDays and nothing more is written. For example, a
        ' 31-day month starting on Sunday ends with day 31 in row 5.
        For j = 1 To 6
            For i = 0 To 6
                mDay += 1
                If j <= 6 Then
                    If mDay <= nDays Then
                        grdCalendar.Rows(j).Cells(i).Value = mDay
                        If mDay = Me.CurrentDate.Day Then
                            grdCalendar.Rows(j).Cells(i).Selected = True
                        End If
                    End If
                    If mDay >= nDays Then Exit For
                End If
            Next
        Next

ErrorHandler:
        cConverter.ShowError(Err, "")
    End Sub

    Private Sub grdCalendar_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdCalendar.CellClick
        If e.RowIndex < 0 Or e.ColumnIndex < 0 Then Exit Sub
        Dim thisCell As DataGridViewCell = grdCalendar.Rows(e.RowIndex).Cells(e.ColumnIndex)

        ' Only a cell holding a positive day number changes the date; the year and month stay
        ' those of CurrentDate.
        If cConverter.ToInt(thisCell.Value) > 0 Then
            Me.CurrentDate = New Date(Me.CurrentDate.Year, Me.CurrentDate.Month, cConverter.ToInt(thisCell.Value))
            RaiseEvent DateSelected(Me.CurrentDate)
        End If
    End Sub

    Private Sub grdCalendar_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCalendar.SelectionChanged
        ' A single day cell reports its date with count 1. Any other selection, such as several
        ' cells or a blank cell, reports Nothing, which for a Date is its minimum value, along
        ' with the real selected count.
        If grdCalendar.SelectedCells.Count = 1 Then
            Dim thisCell As DataGridViewCell = grdCalendar.SelectedCells(0)
            If cConverter.ToInt(thisCell.Value) > 0 Then
                Me.CurrentDate = New Date(Me.CurrentDate.Year, Me.CurrentDate.Month, cConverter.ToInt(thisCell.Value))
                RaiseEvent DateSelectionChanged(Me.CurrentDate, 1, grdCalendar.SelectedCells)
                Exit Sub
            End If
        End If
        RaiseEvent DateSelectionChanged(Nothing, grdCalendar.SelectedCells.Count, grdCalendar.SelectedCells)
    End Sub

    Private Sub butBackMonth_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles butBackMonth.MouseUp
        ' DateAdd keeps the day where it can and clamps it to the month's end: from 31 March, one
        ' month back gives 28 or 29 February, and that day is then selected.
        SetDate(DateAdd(DateInterval.Month, -1, Me.CurrentDate))
    End Sub

    Private Sub butNextMonth_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles butNextMonth.MouseUp
        SetDate(DateAdd(DateInterval.Month, 1, Me.CurrentDate))
    End Sub

End Class
