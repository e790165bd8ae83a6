Imports MisaRo

Public Class JobBoardTests

    ''' <summary>
    ''' Builds a tile carrying the four numbers the board's search compares. Hours defaults to 1
    ''' because these tests never look at the tile's width.
    ''' </summary>
    Private Shared Function Task(ByVal iID As Integer, ByVal iJobID As Integer, ByVal iParentTaskID As Integer, ByVal iTaskID As Integer, Optional ByVal dHours As Decimal = 1) As TaskElement
        Return New TaskElement With {.ID = iID, .JobID = iJobID, .ParentTaskID = iParentTaskID, .TaskID = iTaskID, .Hours = dHours}
    End Function

    <Fact>
    Public Sub SortLabel_ArrowMovesToTheSortedTitle()
        Dim board As New JobBoard
        board.AddTitle("job", "Job", 100)
        board.AddTitle("cust", "Customer", 120)

        ' Sorting on a title puts a 16x16 image on it. Sorting on another title then takes the
        ' image off the first, so only one title shows the arrow at a time.
        board.SortLabel(board.Title("job"), True)
        Assert.Equal(New Size(16, 16), board.Title("job").Image.Size)

        board.SortLabel(board.Title("cust"), False)
        Assert.Null(board.Title("job").Image)
        Assert.NotNull(board.Title("cust").Image)
    End Sub

    <Fact>
    Public Sub Titles_OnlySortableOnesClickAndTurnBlue()
        Dim board As New JobBoard
        board.AddTitle("job", "Job", 100)
        board.AddTitle("notes", "Notes", 80, False)
        ' The fourth argument False makes "notes" unsortable. That keeps it out of the click list
        ' and stops it turning blue on hover.
        Dim clicked As New List(Of String)
        AddHandler board.Header_TitleClick, Sub(l, e) clicked.Add(l.Name)

        For Each sKey As String In {"job", "notes"}
            Fire(board.GetLabelByKey(sKey), "OnClick", EventArgs.Empty)
            Fire(board.Title(sKey), "OnMouseEnter", EventArgs.Empty)
        Next

        ' Titles is one-based here: Titles(1) is "job" and Titles(2) is "notes". Only "job"
        ' reached the handler and took the RoyalBlue hover colour.
        Assert.Equal({"job"}, clicked)
        Assert.Equal(Color.RoyalBlue, board.Titles(1).ForeColor)
        Assert.Equal(Color.Black, board.Titles(2).ForeColor)
        Fire(board.Titles(1), "OnMouseLeave", EventArgs.Empty)
        Assert.Equal(Color.Black, board.Titles(1).ForeColor)
        ' An unknown key gives Nothing rather than an error.
        Assert.Null(board.GetLabelByKey("missing"))
    End Sub

    <Fact>
    Public Sub ResizeAll_GivesDefaultHeightToRowsWithoutSetHeight()
        ' Rows without SetHeight take DefaultRowHeight (40). The row with SetHeight 65 keeps its
        ' own height.
        Dim board As New JobBoard With {.DefaultRowHeight = 40}
        Dim tall As New JobRow With {.ID = "3", .SetHeight = 65}
        board.AddRow(New JobRow With {.ID = "1"})
        board.AddRow(New JobRow With {.ID = "2"})
        board.AddRow(tall)
        board.ResizeAll()

        Assert.Equal(40, board.Row(1).Height)
        Assert.Equal(65, tall.Height)
        ' ResizeAll writes one absolute RowStyle per row, in the order the rows were added. The
        ' panel height is their sum: 40 + 40 + 65 = 145.
        Assert.Equal({40.0F, 40.0F, 65.0F}, board.PanelRows.RowStyles.Cast(Of RowStyle).Select(Function(s) s.Height))
        Assert.Equal(145, board.PanelRows.Height)
        Assert.Equal(3, board.PanelRows.RowCount)
    End Sub

    <Fact>
    Public Sub GetTasksByID_MinusOneMatchesAnythingAndFiltersCombine()
        Dim board As New JobBoard
        Dim row1 As New JobRow With {.ID = "1"}
        Dim row2 As New JobRow With {.ID = "2"}
        board.AddRow(row1)
        board.AddRow(row2)
        ' The three tasks are spread over both rows and both lanes (TaskPanel and TaskPanel2). The
        ' search therefore has to visit every lane of every row.
        row1.TaskPanel.AddTask(Task(10, 42, 7, 100))
        row1.TaskPanel2.AddTask(Task(11, 42, 8, 101))
        row2.TaskPanel.AddTask(Task(12, 43, 7, 102))

        ' Arguments that are left out match anything, and the ones given must all match together.
        ' Job 42 finds tasks 10 and 11, parent 7 finds 10 and 12, and job 42 with parent 8 finds
        ' only 11.
        Assert.Equal(3, board.GetTasksByID().Count)
        Assert.Equal(2, board.GetTasksByID(, 42).Count)
        Assert.Equal(2, board.GetTasksByID(, , 7).Count)
        ' The result collection is read through Item(1), so its first entry is at index 1.
        Assert.Equal(11, CType(board.GetTasksByID(, 42, 8).Item(1), TaskElement).ID)
        Assert.Equal(102, CType(board.GetTasksByID(12, , , 102).Item(1), TaskElement).TaskID)
        ' Task 10 belongs to job 42, so adding job 43 to the filter leaves nothing.
        Assert.Equal(0, board.GetTasksByID(10, 43).Count)
        ' Only a left-out argument acts as the wildcard. -2 is compared like any other ID and
        ' matches no task.
        Assert.Equal(0, board.GetTasksByID(-2).Count)
    End Sub

    <Fact>
    Public Sub RemoveRowByID_AndClearRows_TakeRowsOff()
        Dim board As New JobBoard With {.DefaultRowHeight = 30}
        For Each sID As String In {"1", "2", "3"}
            board.AddRow(New JobRow With {.ID = sID})
        Next

        ' RemoveRowByID takes a number, while RowByID looks rows up by their string ID.
        board.RemoveRowByID(2)

        ' With row "2" gone, row "3" moves up to position 2. The panel shrinks to 2 x 30 = 60, and
        ' one control per remaining row is left in it.
        Assert.Equal(2, board.RowCount)
        Assert.Null(board.RowByID("2"))
        Assert.Equal("3", board.Row(2).ID)
        Assert.Equal(60, board.PanelRows.Height)
        Assert.Equal(2, board.PanelRows.Controls.Count)

        ' ClearRows takes every row out of both the board's list and PanelRows.
        board.ClearRows()
        Assert.Equal(0, board.RowCount)
        Assert.Equal(0, board.PanelRows.Controls.Count)
    End Sub

    <Fact>
    Public Sub RowAndTaskEvents_BubbleUpToTheBoard()
        Dim board As New JobBoard
        Dim row As New JobRow With {.ID = "5"}
        board.AddRow(row)
        Dim title As Label = row.AddTitle("job", "J100", 60)
        Dim tile As TaskElement = Task(1, 1, 1, 1)
        row.TaskPanel.AddTask(tile)
        Dim seen As New List(Of String)
        ' Each board event carries the sender and the row or task it came from, so handlers need
        ' not walk up the control tree.
        AddHandler board.Row_TitleClick, Sub(l, r, e) seen.Add("title " & l.Text & " " & r.ID)
        AddHandler board.Row_DoubleClick, Sub(r, e) seen.Add("double " & r.ID)
        AddHandler board.Row_MouseDown, Sub(r, e) seen.Add("down " & r.ID)
        AddHandler board.Task_MouseDown, Sub(t, e) seen.Add("task down " & t.ID)
        AddHandler board.Task_MouseUp, Sub(t, e) seen.Add("task up " & t.ID)
        AddHandler board.Task_MouseEnter, Sub(t, e) seen.Add("task enter " & t.ID)

        Fire(title, "OnClick", EventArgs.Empty)
        Fire(title, "OnDoubleClick", EventArgs.Empty)
        Fire(tile, "OnMouseEnter", EventArgs.Empty)
        Fire(tile, "OnMouseDown", UI.Left())
        Fire(tile, "OnMouseUp", UI.Left())

        ' The row's mouse-down ("down 5") comes before the task's own "task down 1". This shows
        ' the row reacts to a press on one of its tiles before the task event is passed on.
        Assert.Equal({"title J100 5", "double 5", "task enter 1", "down 5", "task down 1", "task up 1"}, seen)
    End Sub

End Class
