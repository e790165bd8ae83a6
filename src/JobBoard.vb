' A WinForms user control that shows a header of title labels above a table of JobRow controls,
' and re-raises the events of those rows and their task elements as its own events, so a host form
' subscribes in one place. AddTitle grows the titles table by one fixed-width column per call, and
' AddRow appends a row and wires its events. ResizeAll rebuilds the row heights from each row's
' SetHeight or the default height. Sort state is shared through the Sortable dictionary, keyed by
' label name, and through SortedLabel, the one label that shows a sort arrow. Rows are held in a
' 1-based Collection in the order they were added.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Public Class JobBoard
    ''' <summary>
    ''' Copied into each new row's AutoSize by AddRow and used by the AutoWidth setter to choose how
    ''' panRows is anchored.
    ''' </summary>
    Private LocalAutoWidth As Boolean
    ''' <summary>
    ''' A value of 0 or less means there is no default height. When set, it applies only to rows
    ''' whose SetHeight is 0.
    ''' </summary>
    Private LocalDefaultRowHeight As Decimal
    Private LocalHeaderVisible As Boolean
    Private LocalHours As Decimal
    Private LocalRows As New Collection
    ''' <summary>
    ''' Counts the titles added so far and becomes each label's Tag. While it is 0, AddTitle resets
    ''' panTitles to a single column.
    ''' </summary>
    Private LocalTitleCount As Integer
    Private LocalTitles As New Collection
    Private TotalHourSpan As Decimal
    ''' <summary>
    ''' Maps each title key to whether it is clickable and sortable. It is filled by AddTitle and
    ''' read by the title click and hover handlers.
    ''' </summary>
    Private Sortable As New Dictionary(Of String, Boolean)
    ''' <summary>
    ''' The one label that currently carries a sort arrow. SortLabel clears its image before
    ''' replacing it.
    ''' </summary>
    Private SortedLabel As Label

    Public Event Header_TitleClick(SourceHeaderLabel As Label, e As EventArgs)
    Public Event Row_DoubleClick(SourceJobRow As JobRow, e As EventArgs)
    Public Event Row_MouseDown(SourceJobRow As JobRow, e As EventArgs)
    Public Event Row_TitleClick(SourceLabel As Label, SourceJobRow As JobRow, e As EventArgs)
    Public Event Row_TitleMouseEnter(SourceLabel As Label, e As EventArgs)
    Public Event Row_TitleMouseLeave(SourceLabel As Label, e As EventArgs)
    Public Event Task_MouseDown(SourceTaskElement As TaskElement, e As MouseEventArgs)
    Public Event Task_MouseEnter(SourceTaskElement As TaskElement, e As EventArgs)
    Public Event Task_MouseLeave(SourceTaskElement As TaskElement, e As EventArgs)
    Public Event Task_MouseUp(SourceTaskElement As TaskElement, e As MouseEventArgs)

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LocalAutoWidth = True
        LocalHeaderVisible = True

    End Sub

    Private Sub JobBoard_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub JobBoard_BackColorChanged(sender As Object, e As EventArgs) Handles Me.BackColorChanged

        ' Keeps the inner panels the same colour as the control so that no seams show.
        panBoard.BackColor = Me.BackColor
        panRows.BackColor = Me.BackColor

    End Sub

    ''' <summary>
    ''' Attached only in AddTitle, which always records the label's key in Sortable first, so the
    ''' direct dictionary lookup finds the key. Non-sortable titles raise nothing.
    ''' </summary>
    Private Sub TitleClick(sender As Object, e As EventArgs)

        Dim oLabel As Label = sender

        If Me.Sortable(oLabel.Name) = True Then

            RaiseEvent Header_TitleClick(sender, e)

        End If

    End Sub

    ''' <summary>
    ''' This handler and the ones below are attached in AddRow and pass each row event on unchanged.
    ''' </summary>
    Private Sub Raise_Task_MouseDown(SourceTaskElement As TaskElement, e As MouseEventArgs)
        
        RaiseEvent Task_MouseDown(SourceTaskElement, e)

    End Sub

    Private Sub Raise_Task_MouseEnter(SourceTaskElement As TaskElement, e As EventArgs)

        RaiseEvent Task_MouseEnter(SourceTaskElement, e)

    End Sub

    Private Sub Raise_Task_MouseLeave(SourceTaskElement As TaskElement, e As EventArgs)

        RaiseEvent Task_MouseLeave(SourceTaskElement, e)

    End Sub

    Private Sub Raise_Task_MouseUp(SourceTaskElement As TaskElement, e As MouseEventArgs)

        RaiseEvent Task_MouseUp(SourceTaskElement, e)

    End Sub

    Private Sub JobRow_DoubleClick(SourceJobRow As JobRow, e As EventArgs)

        RaiseEvent Row_DoubleClick(SourceJobRow, e)

    End Sub

    Private Sub JobRow_MouseDown(SourceJobRow As JobRow, e As EventArgs)

        RaiseEvent Row_MouseDown(SourceJobRow, e)

    End Sub

    Private Sub JobRow_TitleClick(SourceLabel As Label, SourceJobRow As JobRow, e As EventArgs)

        RaiseEvent Row_TitleClick(SourceLabel, SourceJobRow, e)

    End Sub

    Private Sub JobRow_TitleMouseEnter(SourceLabel As Label, e As EventArgs)

        RaiseEvent Row_TitleMouseEnter(SourceLabel, e)

    End Sub

    Private Sub JobRow_TitleMouseLeave(SourceLabel As Label, e As EventArgs)

        RaiseEvent Row_TitleMouseLeave(SourceLabel, e)

    End Sub

    Public Property AutoWidth As Boolean

        Get

            Return LocalAutoWidth

        End Get

        Set

            LocalAutoWidth = Value

            ' True pins panRows to the top-left so it keeps its own width. False stretches it to
            ' the control's width and anchors the right edge so it follows resizes.
            If LocalAutoWidth = True Then

                panRows.Anchor = AnchorStyles.Top Or AnchorStyles.Left

            Else

                panRows.Width = Me.Width
                panRows.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right

            End If

        End Set

    End Property

    Public Property DefaultRowHeight As Decimal

        Get

            Return LocalDefaultRowHeight

        End Get

        Set

            ' Only stored here. It affects rows added later and the next ResizeAll, not the
            ' current layout.
            LocalDefaultRowHeight = Value

        End Set

    End Property

    Public Property HeaderVisible As Boolean

        Get

            Return LocalHeaderVisible

        End Get

        Set

            LocalHeaderVisible = Value

            panHeader.Visible = LocalHeaderVisible

        End Set

    End Property

    Public Property HeaderBackColor As Color

        Get

            Return panHeader.BackColor

        End Get

        Set

            panHeader.BackColor = Value

        End Set

    End Property

    ''' <summary>
    ''' These expose the designer panels directly, so callers can change layout that the control
    ''' manages elsewhere.
    ''' </summary>
    Public ReadOnly Property PanelBoard As Panel

        Get

            Return panBoard

        End Get

    End Property

    Public ReadOnly Property PanelHeader As Panel

        Get

            Return panHeader

        End Get

    End Property

    Public ReadOnly Property PanelRows As TableLayoutPanel

        Get

            Return panRows

        End Get

    End Property

    ' returns JobRow by index in collection
    Default Public ReadOnly Property Row(iRowIndex As Integer) As JobRow

        Get

            ' The Collection index is 1-based, so 1 is the first row added. An index out of range
            ' makes the Collection throw.
            Return LocalRows(iRowIndex)

        End Get

    End Property

    ' return JobRow by id
    Public ReadOnly Property RowByID(sID As String) As JobRow

        Get

            ' Linear scan that returns the first row whose ID matches, or Nothing when none does.
            Dim iC As Integer
            Dim oJobRow As JobRow

            For iC = 1 To LocalRows.Count

                oJobRow = LocalRows(iC)

                If oJobRow.ID = sID Then

                    Return oJobRow

                End If

            Next

            Return Nothing

        End Get

    End Property

    ' returns count of all rows
    Public ReadOnly Property RowCount() As Integer

        Get

            Return LocalRows.Count

        End Get

    End Property

    ' returns collection of rows
    Public ReadOnly Property Rows() As Collection

        Get

            ' Returns the live collection itself. ClearRows replaces it, so a reference kept from
            ' before a clear goes stale. Items added to it directly are neither shown nor wired.
            Return LocalRows

        End Get

    End Property

    ' return label from titles collection by key
    Public ReadOnly Property Title(sKey As String) As Label

        Get

            ' Label names equal the keys given to AddTitle. Returns Nothing when no label matches.
            For Each oItem As Label In LocalTitles

                If oItem.Name = sKey Then

                    Return oItem

                End If

            Next

            Return Nothing

        End Get

    End Property

    ' return label in titles collection by index
    Public ReadOnly Property Titles(iIndex As Integer) As Label

        Get

            ' 1-based, in the order the titles were added.
            Return LocalTitles(iIndex)

        End Get

    End Property

    ' add title to the titles section of the board
    Public Sub AddTitle(sKey As String, sText As String, iWidth As Integer, Optional bClickableSortable As Boolean = True, Optional sTooltip As String = "")

        Dim oLabel As New Label

        ' increase panel width by width of newly added column
        With panTitles

            ' The first title drops any existing column setup and leaves one column. Each later
            ' title appends a column and widens the panel by the same amount, so widths 120, 80
            ' and 60 give three columns and a width of 260.
            If LocalTitleCount = 0 Then

                .ColumnCount = 1
                .ColumnStyles.Clear()
                .ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, iWidth))

                .Width = iWidth

            Else

                .ColumnCount += 1
                .ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, iWidth))
                .Width += iWidth

            End If

        End With

        LocalTitleCount += 1

        With oLabel

            .BackColor = Color.Transparent
            .ForeColor = Color.Black
            .Font = New Font("Open Sans", 9, FontStyle.Bold)
            .TextAlign = ContentAlignment.MiddleLeft
            .ImageAlign = ContentAlignment.MiddleRight
            .Name = sKey
            ' The 1-based column position, so the third title added gets Tag 3.
            .Tag = LocalTitleCount
            .Text = sText

        End With

        If sTooltip <> "" Then

            ToolTip1.SetToolTip(oLabel, sTooltip)

        End If

        With oLabel

            .Top = 0
            .Left = 0
            .Padding = New Padding(0)
            .Margin = New Padding(1)
            ' Fills its cell, so the label spans the column width less its 1-pixel margin.
            .Dock = DockStyle.Fill

        End With

        ' A repeated key overwrites the flag here, but LocalTitles.Add below then throws on the
        ' duplicate key after the column and label have already been added.
        Sortable.Item(sKey) = bClickableSortable
        panTitles.Controls.Add(oLabel)

        ' Keyed by sKey so that GetLabelByKey can look the label up directly.
        LocalTitles.Add(oLabel, sKey)

        AddHandler oLabel.Click, AddressOf TitleClick
        AddHandler oLabel.MouseEnter, AddressOf TitleMouseEnter
        AddHandler oLabel.MouseLeave, AddressOf TitleMouseLeave

    End Sub

    ' add a JobRow to the rows area
    Public Sub AddRow(oJobRow As JobRow)

        With oJobRow

            ' Read at add time only, so changing AutoWidth later leaves existing rows as they are.
            .AutoSize = LocalAutoWidth
            ' Code handling automatic resize elsewhere. If setheight = 0 it's not overriden
            If LocalDefaultRowHeight > 0 And .SetHeight = 0 Then

                .Height = LocalDefaultRowHeight

            End If

            .Margin = New Padding(0)
            .Dock = DockStyle.Fill

        End With

        ' make row 0 auto
        If panRows.Controls.Count > 0 Then

            ' The first row fills the single row that panRows already has. Each later row adds
            ' one, so RowCount tracks the number of rows.
            panRows.RowCount += 1

        End If

        panRows.Controls.Add(oJobRow)

        ' This order is what Row, ResizeAll and RemoveRowByID index by.
        LocalRows.Add(oJobRow)

        ' Every row event is forwarded through the handlers above. They are not removed here;
        ' ClearRows disposes the rows instead.
        AddHandler oJobRow.RowDoubleClick, AddressOf JobRow_DoubleClick
        AddHandler oJobRow.RowMouseDown, AddressOf JobRow_MouseDown
        AddHandler oJobRow.Task_MouseDown, AddressOf Raise_Task_MouseDown
        AddHandler oJobRow.Task_MouseEnter, AddressOf Raise_Task_MouseEnter
        AddHandler oJobRow.Task_MouseLeave, AddressOf Raise_Task_MouseLeave
        AddHandler oJobRow.Task_MouseUp, AddressOf Raise_Task_MouseUp
        AddHandler oJobRow.TitleClick, AddressOf JobRow_TitleClick
        AddHandler oJobRow.TitleMouseEnter, AddressOf JobRow_TitleMouseEnter
        AddHandler oJobRow.TitleMouseLeave, AddressOf JobRow_TitleMouseLeave

    End Sub

    ' clear the rows area
    Public Sub ClearRows()

        Dim iC As Integer

        ' Walks backwards while disposing each row. The collection is then replaced rather than
        ' emptied, and panRows goes back to the one row that AddRow fills first.
        For iC = LocalRows.Count To 1 Step -1

            LocalRows(iC).Dispose()

        Next

        LocalRows = New Collection

        panRows.RowCount = 1

        TotalHourSpan = 0

        GC.Collect()

    End Sub

    ' returns a label from the board by key
    Public Function GetLabelByKey(skey As String) As Label

        ' VB Collection keys compare without regard to case. A missing key returns Nothing instead
        ' of throwing.
        If LocalTitles.Contains(skey) Then

            Return LocalTitles(skey)

        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' Each argument left at -1 means no filter on that field, so a call with no arguments returns
    ''' every task. lBoardID is compared with ID, lTaskID with ParentTaskID and lSubTaskID with
    ''' TaskID. GetTasksByID(lJobID:=5) returns all tasks whose JobID is 5. Any negative value other
    ''' than -1 fails both tests and matches nothing.
    ''' </summary>
    Public Function GetTasksByID(Optional lBoardID As Long = -1, Optional lJobID As Long = -1, Optional lTaskID As Long = -1, Optional lSubTaskID As Long = -1) As Collection

        Dim oColTasks As New Collection
        Dim oJobRow As JobRow
        Dim oJobRowColumn As JobRowColumn
        Dim oTaskElement As TaskElement
        Dim bMatch As Boolean = False

        ' get all the taskelements matching the passed params
        For Each oJobRow In LocalRows

            ' Only JobRowColumn children are searched. Other controls in a row are skipped.
            For Each oControl As Control In oJobRow.Controls

                If TypeOf oControl Is JobRowColumn Then

                    oJobRowColumn = oControl

                    For Each oTaskElement In oJobRowColumn.Tasks

                        bMatch = False

                        ' if the current taskelement matches all passed parameters
                        If (lBoardID = -1 Or (lBoardID > -1 And oTaskElement.ID = lBoardID)) And _
                           (lJobID = -1 Or (lJobID > -1 And oTaskElement.JobID = lJobID)) And _
                           (lTaskID = -1 Or (lTaskID > -1 And oTaskElement.ParentTaskID = lTaskID)) And _
                           (lSubTaskID = -1 Or (lSubTaskID > -1 And oTaskElement.TaskID = lSubTaskID)) Then

                            bMatch = True

                        End If

                        If bMatch = True Then

                            oColTasks.Add(oTaskElement)

                        End If

                    Next

                End If

            Next

        Next

        Return oColTasks

    End Function

    ' removes a row from the board by it's JobID
    Public Sub RemoveRowByID(lID As Long)

        Dim iC As Integer
        Dim oRow As JobRow

        ' Only the first row with a matching ID is removed. Exit For is needed because the loop's
        ' upper bound was fixed at the start and the removal shortens the collection.
        For iC = 1 To LocalRows.Count

            oRow = LocalRows(iC)

            If oRow.ID = lID Then

                panRows.GetRow(oRow)
                panRows.Controls.Remove(oRow)

                ' Lowers the table's row count by one for the control just removed.
                If panRows.RowCount > 0 Then

                    panRows.RowCount -= 1

                End If

                LocalRows.Remove(iC)
                oRow.Dispose()

                ' Rebuilds the row styles so the remaining rows get their heights in the new
                ' order.
                ResizeAll()

                Exit For

            End If

        Next

    End Sub

    ''' <summary>
    ''' Moves the sort arrow: the previous label loses its image, and the new one shows down for
    ''' descending and up otherwise. Passing Nothing only clears it.
    ''' </summary>
    Public Sub SortLabel(ByRef oLabel As Label, bDescending As Boolean)

        If SortedLabel Is Nothing = False Then

            SortedLabel.Image = Nothing

        End If

        SortedLabel = oLabel

        If SortedLabel Is Nothing = False Then

            If bDescending = True Then

                SortedLabel.Image = My.Resources.arrowdown

            Else

                SortedLabel.Image = My.Resources.arrowup

            End If

        End If

    End Sub

    ''' <summary>
    ''' Builds one absolute RowStyle per row in collection order and sets panRows.Height to their
    ''' sum. With default 30 and SetHeight values 0, 50 and 0, the styles are 30, 50 and 30 and the
    ''' height is 110. With no rows it returns before clearing, so the old styles stay.
    ''' </summary>
    Public Sub ResizeAll()

        Dim iC As Integer
        Dim oJobRow As JobRow
        Dim dTotal As Decimal

        If LocalRows.Count = 0 Then

            Exit Sub

        End If

        dTotal = 0
        panRows.RowStyles.Clear()

        For iC = 1 To LocalRows.Count

            oJobRow = LocalRows(iC)

            ' Code takes care of full resize programmatically. That's why if setheight = 0 automatic resizing happens
            If LocalDefaultRowHeight > 0 And oJobRow.SetHeight = 0 Then

                panRows.RowStyles.Add(New RowStyle(SizeType.Absolute, LocalDefaultRowHeight))
                dTotal += LocalDefaultRowHeight

            Else

                panRows.RowStyles.Add(New RowStyle(SizeType.Absolute, oJobRow.SetHeight))
                dTotal += oJobRow.SetHeight

            End If

        Next

        panRows.Height = dTotal

    End Sub

    ''' <summary>
    ''' Highlights only titles marked sortable. ContainsKey guards against labels that were never
    ''' registered.
    ''' </summary>
    Private Sub TitleMouseEnter(sender As Object, e As EventArgs)

        Dim oLabel As Label = sender

        If Sortable.ContainsKey(oLabel.Name) Then

            If Sortable.Item(oLabel.Name) = True Then

                oLabel.ForeColor = Color.RoyalBlue

            End If

        End If

    End Sub

    Private Sub TitleMouseLeave(sender As Object, e As EventArgs)

        Dim oLabel As Label = sender

        If Sortable.ContainsKey(oLabel.Name) Then

            If Sortable.Item(oLabel.Name) = True Then

                ' Restores the black set by AddTitle.
                oLabel.ForeColor = Color.Black

            End If

        End If

    End Sub

    Private Sub panBoard_Scroll(sender As Object, e As ScrollEventArgs) Handles panBoard.Scroll

        ' Keeps the titles lined up horizontally with the rows when the board scrolls.
        panTitles.Left = panRows.Left

    End Sub

End Class
