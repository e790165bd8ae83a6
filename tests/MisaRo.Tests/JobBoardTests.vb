Imports MisaRo

Public Class JobBoardTests

    <Fact>
    Public Sub SortLabel_ArrowMovesToTheSortedTitle()
        Dim board As New JobBoard
        board.AddTitle("job", "Job", 100)
        board.AddTitle("cust", "Customer", 120)

        board.SortLabel(board.Title("job"), True)
        Assert.Equal(New Size(16, 16), board.Title("job").Image.Size)

        board.SortLabel(board.Title("cust"), False)
        Assert.Null(board.Title("job").Image)
        Assert.NotNull(board.Title("cust").Image)
    End Sub

End Class
