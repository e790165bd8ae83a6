' Shows one row of a schedule grid. A title panel on the left holds an icon, a title and a
' subtitle, and the panRow table holds one RowColumn per date. SetColumns builds the columns from
' a date dictionary plus optional hours and leave tables, stripes their colours, wires their
' events and then sizes them through ResizeColumns. Column and task events are re-raised from the
' Row, with the Row added where the event signature allows, so a parent only listens to rows. The
' title panel is both the source and the target of row drags: MouseMove starts the drag,
' GiveFeedback draws the cursor, DragOver marks the upper or lower half, and DragDrop reports it
' in RowDrop. LocalColumns, NextColor and TotalHourSpan carry over between SetColumns calls until
' ClearAll resets them.
Imports XsysConverter

Public Class Row
#Region "Events"
    ''' <summary>
    ''' DroppedPart is 1 when the drop lands on the upper half of the target title and 2 on the
    ''' lower half. It is 0 when no DragOver recorded a half.
    ''' </summary>
    Public Event RowDrop(ByVal SourceRow As Row, ByVal TargetRow As Row, ByVal DroppedPart As Byte)
    Public Event RowDragEntered(ByVal SourceRow As Row, ByVal SourceRowColumn As RowColumn)
    Public Event RowDragLeft(ByVal SourceRow As Row, ByVal SourceRowColumn As RowColumn)
    Public Event RowMouseDown(ByVal SourceRow As Row, ByVal SourceRowColumn As RowColumn, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event RowMouseUp(ByVal SourceRow As Row, ByVal SourceRowColumn As RowColumn, ByVal e As System.Windows.Forms.MouseEventArgs)
    ''' <summary>
    ''' DroppedPos is handed through unchanged from the RowColumn's TaskDrop event.
    ''' </summary>
    Public Event RowTaskDrop(ByVal SourceTaskElement As TaskElement, ByVal TargetRowColumn As RowColumn, ByVal DroppedPos As Decimal)
    Public Event TitleDoubleClick(ByVal SourceRow As Row, ByVal e As System.EventArgs)
    Public Event TitleMouseDown(ByVal SourceRow As Row, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event TitleMouseUp(ByVal SourceRow As Row, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event Task_Click(ByVal SourceTaskElement As TaskElement, ByVal e As System.EventArgs)
    Public Event Task_DoubleClick(ByVal SourceTaskElement As TaskElement, ByVal e As System.EventArgs)
    Public Event Task_Dragged(ByVal SourceRow As Row, ByVal SourceRowColumn As RowColumn, ByVal SourceTaskElement As TaskElement, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs)
    Public Event Task_GotFocus(ByVal SourceTaskElement As TaskElement, ByVal e As System.EventArgs)
    Public Event Task_KeyDown(ByVal SourceTaskElement As TaskElement, ByVal e As System.Windows.Forms.KeyEventArgs)
    Public Event Task_MouseDown(ByVal SourceTaskElement As TaskElement, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event Task_MouseEnter(ByVal SourceTaskElement As TaskElement, ByVal e As System.EventArgs)
    Public Event Task_MouseLeave(ByVal SourceTaskElement As TaskElement, ByVal e As System.EventArgs)
    Public Event Task_MouseMove(ByVal SourceTaskElement As TaskElement, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event Task_MouseUp(ByVal SourceTaskElement As TaskElement, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event Task_TaskDrop(ByVal SourceTaskElement As TaskElement, ByVal TargetTaskElement As TaskElement, ByVal e As System.Windows.Forms.DragEventArgs)
#End Region
#Region "Variables"
    ''' <summary>
    ''' Shown as the back colour of lblBlock. It is Transparent until BlockColor is set.
    ''' </summary>
    Private LocalBlockColor As Color
    Private LocalBlockToolTip As String
    ''' <summary>
    ''' Holds the RowColumns in the order SetColumns added them. VB Collection indexes are 1-based,
    ''' and each column's Index matches its position here.
    ''' </summary>
    Private LocalColumns As New Collection
    Private LocalIcon As String
    Private LocalShrinkToFit As Boolean
    Private LocalSmallMode As Boolean
    Private LocalSubTitleText As String
    Private LocalTitleText As String
    ''' <summary>
    ''' Colour for the next column that SetColumns adds. It flips between ColumnColor1 and
    ''' ColumnColor2 after every column.
    ''' </summary>
    Private NextColor As Color
    ''' <summary>
    ''' Sum of the "Hours" values of every column added since the last ClearAll. In ShrinkToFit mode
    ''' it is the divisor for percentage widths.
    ''' </summary>
    Private TotalHourSpan As Decimal
    Private MyBackColour As String
    Private DraggableParts As Decimal
    ''' <summary>
    ''' Which half of the title the current drag is over: 0 for none, 1 for upper, 2 for lower.
    ''' DragOver compares against it so the insertion line is only redrawn when the half changes.
    ''' </summary>
    Private DraggedOverPart As Decimal
    Private CursorBitmap As Bitmap
    ''' <summary>
    ''' Built on the first GiveFeedback of a drag and disposed in Me_MouseMove once DoDragDrop
    ''' returns. The next drag therefore rebuilds it from the current icon and title.
    ''' </summary>
    Private DragCursor As System.Windows.Forms.Cursor
#End Region

#Region "New"

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        LocalBlockColor = Color.Transparent
        ' Two-colour striping for the column backgrounds. SetColumns relies on both values being
        ' set, because any other NextColor is treated as the start of a stripe.
        ColumnColor1 = Color.White : ColumnColor2 = Color.Gainsboro
        ' Setting SubTitleText here, instead of only the label, hides the empty subtitle and
        ' centres the title vertically.
        SubTitleText = ""

        lblBlock.BorderStyle = BorderStyle.None

        ' Every nested child gets a MouseDown handler that focuses panTitle. A click anywhere in
        ' the row then shows the title's focus highlight.
        AddControlHandlers(Me)

        'For each control in the title make it able to detect event actions
        For Each oControl As Control In panTitle.Controls
            AddHandler oControl.MouseDown, AddressOf Local_Title_MouseDown
            AddHandler oControl.MouseDoubleClick, AddressOf Local_Title_MouseDoubleClick
            AddHandler oControl.MouseUp, AddressOf Local_Title_MouseUp
            AddHandler oControl.DragDrop, AddressOf Me_DragDrop
            AddHandler oControl.DragEnter, AddressOf Me_DragEnter
            AddHandler oControl.DragLeave, AddressOf Me_DragLeave
            AddHandler oControl.DragOver, AddressOf Me_DragOver
            AddHandler oControl.MouseMove, AddressOf Me_MouseMove
        Next
    End Sub
    Private Sub AddControlHandlers(ByVal oControl As Control)
        'The purpose of this sub is to add specific event handlers to every 
        'control contained in the specified control
        Dim ChildControl As Control
        ' Recurses through the whole control tree at construction time. Controls added later, such
        ' as the RowColumns from SetColumns, are not wired here; they are wired in SetColumns
        ' instead.
        For Each ChildControl In oControl.Controls
            AddHandler ChildControl.MouseDown, AddressOf Me_MouseDown
            If ChildControl.Controls.Count > 0 Then
                AddControlHandlers(ChildControl)
            End If
        Next
    End Sub

#End Region

#Region "Control Events"

    Private Sub Row_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Fires on the title panel and, through the handlers wired in New, on its child controls. The
    ''' source Row is read back from the drag data under the "MisaRo.Row" format. That format
    ''' string must match the one checked in Me_DragEnter and Me_DragOver.
    ''' </summary>
    Private Sub Me_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles panTitle.DragDrop
        Dim TargetRow As Row
        Dim SourceRow As Row

        'Get the source and target panels
        Me.Refresh()
        ' DoDragDrop in Me_MouseMove passes the Row itself as the data object. Its format is
        ' therefore the dragged object's full type name, which is what this string names.
        SourceRow = e.Data.GetData("MisaRo.Row")

        TargetRow = Me
        ' A drop on the row being dragged raises nothing. The cleanup below still runs.
        If SourceRow IsNot TargetRow Then
            'Inform parent form that the drop is complete
            RaiseEvent RowDrop(SourceRow, TargetRow, DraggedOverPart)
        End If
        ' Resetting to 0 lets the next drag draw its line again, even over the same half.
        DraggedOverPart = 0
        e.Data.SetData("System.Null", Nothing)
    End Sub
    Private Sub Local_RowColumn_DragEntered(ByVal SourceRowColumn As RowColumn)
        ' Focuses this row's title as a dragged item passes over one of its columns, so the
        ' highlight follows the cursor from row to row.
        panTitle.Focus()
        'Bubble up the event
        RaiseEvent RowDragEntered(Me, SourceRowColumn)
    End Sub
    Private Sub Local_RowColumn_DragLeft(ByVal SourceRowColumn As RowColumn)
        RaiseEvent RowDragLeft(Me, SourceRowColumn)
    End Sub
    Private Sub Local_RowColumn_MouseDown(ByVal SourceRowColumn As RowColumn, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Focuses the title first, as a click on the row's own controls does, and then reports the
        ' column to listeners.
        Me_MouseDown(SourceRowColumn, e)
        RaiseEvent RowMouseDown(Me, SourceRowColumn, e)
    End Sub
    Private Sub Local_RowColumn_MouseUp(ByVal SourceRowColumn As RowColumn, ByVal e As System.Windows.Forms.MouseEventArgs)
        RaiseEvent RowMouseUp(Me, SourceRowColumn, e)
    End Sub
    Private Sub Local_RowColumn_TaskDrop(ByVal SourceTaskElement As TaskElement, ByVal TargetRowColumn As RowColumn, ByVal DroppedPos As Decimal)
        RaiseEvent RowTaskDrop(SourceTaskElement, TargetRowColumn, DroppedPos)
    End Sub

    Private Sub Local_Title_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles panTitle.MouseDoubleClick
        RaiseEvent TitleDoubleClick(Me, e)
    End Sub
    Private Sub Local_Title_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles panTitle.MouseDown
        RaiseEvent TitleMouseDown(Me, e)
    End Sub
    Private Sub Local_Title_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles panTitle.MouseUp
        RaiseEvent TitleMouseUp(Me, e)
    End Sub

    Private Sub Raise_Task_Click(ByVal SourceTaskElement As TaskElement, ByVal e As System.EventArgs)
        RaiseEvent Task_Click(SourceTaskElement, e)
    End Sub
    Private Sub Raise_Task_DoubleClick(ByVal SourceTaskElement As TaskElement, ByVal e As System.EventArgs)
        RaiseEvent Task_DoubleClick(SourceTaskElement, e)
    End Sub
    Private Sub Raise_Task_Dragged(ByVal SourceRowColumn As RowColumn, ByVal SourceTaskElement As TaskElement, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs)
        RaiseEvent Task_Dragged(Me, SourceRowColumn, SourceTaskElement, e)
    End Sub
    Private Sub Raise_Task_GotFocus(ByVal SourceTaskElement As TaskElement, ByVal e As System.EventArgs)
        RaiseEvent Task_GotFocus(SourceTaskElement, e)
    End Sub
    Private Sub Raise_Task_KeyDown(ByVal SourceTaskElement As TaskElement, ByVal e As System.Windows.Forms.KeyEventArgs)
        RaiseEvent Task_KeyDown(SourceTaskElement, e)
    End Sub
    Private Sub Raise_Task_MouseDown(ByVal SourceTaskElement As TaskElement, ByVal e As System.Windows.Forms.MouseEventArgs)
        RaiseEvent Task_MouseDown(SourceTaskElement, e)
    End Sub
    Private Sub Raise_Task_MouseEnter(ByVal SourceTaskElement As TaskElement, ByVal e As System.EventArgs)
        RaiseEvent Task_MouseEnter(SourceTaskElement, e)
    End Sub
    Private Sub Raise_Task_MouseLeave(ByVal SourceTaskElement As TaskElement, ByVal e As System.EventArgs)
        RaiseEvent Task_MouseLeave(SourceTaskElement, e)
    End Sub
    Private Sub Raise_Task_MouseMove(ByVal SourceTaskElement As TaskElement, ByVal e As System.Windows.Forms.MouseEventArgs)
        RaiseEvent Task_MouseMove(SourceTaskElement, e)
    End Sub
    Private Sub Raise_Task_MouseUp(ByVal SourceTaskElement As TaskElement, ByVal e As System.Windows.Forms.MouseEventArgs)
        RaiseEvent Task_MouseUp(SourceTaskElement, e)
    End Sub
    Private Sub Raise_Task_TaskDrop(ByVal SourceTaskElement As TaskElement, ByVal TargetTaskElement As TaskElement, ByVal e As System.Windows.Forms.DragEventArgs)
        RaiseEvent Task_TaskDrop(SourceTaskElement, TargetTaskElement, e)
    End Sub


#End Region

#Region "Methods"
	
    Public Sub SetColumns(ByRef dColumns As Dictionary(Of Date, Dictionary(Of String, Object)), ByRef rHoursTable As DataTable, ByRef rLeaveTable As DataTable)
        'Set the columns as defined in dColumns
        Dim rHourRows() As DataRow
        Dim rBlockRows() As DataRow
        Dim rDateVals As New Dictionary(Of String, Object)
        Dim rColumn As RowColumn
        Dim sColumnNameDay As String

        ' Each dictionary entry becomes one RowColumn. The key is the day, and the value must
        ' contain "StartTime", "EndTime" and "Hours".
        For Each odColumn As KeyValuePair(Of Date, Dictionary(Of String, Object)) In dColumns
            rColumn = New RowColumn
            rDateVals = odColumn.Value

            ' On the first call NextColor matches neither stripe colour, so the first column
            ' starts with ColumnColor1. Colours carry over between calls, so a second call
            ' continues the stripe.
            If NextColor <> ColumnColor1 And NextColor <> ColumnColor2 Then NextColor = ColumnColor1

            With rColumn
                ' The "ddd" pattern with the en-AU culture gives the prefix of the hours-table
                ' column names for that weekday, such as the prefix before "Hrs", "StartTime" and
                ' "EndTime".
                sColumnNameDay = cConverter.ToDateStr(odColumn.Key, "ddd", "en-AU", Nothing)

                'Determine the Company hours for that day adn set them in a column attribute
                'The column attribute must also know the row ID, so it will know which Company hours to display
                If Not rHoursTable Is Nothing Then
                    Dim dDayHours As Decimal = 0
                    Dim oDayWorkStartTime As Object = Nothing
                    Dim oDayWorkEndTime As Object = Nothing

                    ' Only the first hours row whose ID equals this row's ID is read. With no
                    ' match the column keeps 0 hours and no shading.
                    rHourRows = rHoursTable.Select("ID=" + ID)
                    If rHourRows.Length > 0 Then
                        dDayHours = cConverter.ToDec(rHourRows(0).Item(sColumnNameDay + "Hrs"), -1)
                        oDayWorkStartTime = rHourRows(0).Item(sColumnNameDay + "StartTime")
                        oDayWorkEndTime = rHourRows(0).Item(sColumnNameDay + "EndTime")

                        'Shade the entire column if the hours are 0
                        If dDayHours = 0 And cConverter.ToBool(rHourRows(0).Item("IsDock")) = False Then
                            .ShadeEntireDay = True
                        End If
                    End If

                    .WorkStartTime = IIf(IsDBNull(oDayWorkStartTime), Nothing, cConverter.ToDate(oDayWorkStartTime, "h:mm tt"))
                    .WorkEndTime = IIf(IsDBNull(oDayWorkEndTime), Nothing, cConverter.ToDate(oDayWorkEndTime, "h:mm tt"))
                    .WorkHours = dDayHours
                Else
                    .WorkStartTime = Nothing
                    .WorkEndTime = Nothing
                    .WorkHours = 0
                End If

                If Not rLeaveTable Is Nothing Then
                    'Get all the blocks that are relevant to this row & day
                    rBlockRows = rLeaveTable.Select("DateEntry='" + Format(odColumn.Key, "yyyy-MM-dd") + "' AND (ParentID=" + ID + " OR ParentID=0)")
                    If rBlockRows.Length > 0 Then
                        .BlockDay = True
                        ' A blocked day uses fixed pink colours instead of the stripe colour, and
                        ' its title is the Reason of the first matching leave row.
                        .BackColor = ColorTranslator.FromHtml("#ffcfdb")
                        .ForeColor = ColorTranslator.FromHtml("#ff7585")
                        .Title = rBlockRows(0).Item("Reason")
                    Else
                        .BackColor = NextColor
                    End If
                Else
                    .BackColor = NextColor
                End If
                ' Flips even on blocked days, so the stripes follow column position. With the
                ' default White and Gainsboro, a blocked third day still leaves the fourth column
                ' White.
                NextColor = IIf(NextColor = ColumnColor1, ColumnColor2, ColumnColor1)

                ' 1-based, so that Index equals the column's position in LocalColumns once it is
                ' added below.
                .Index = LocalColumns.Count + 1
                .IsDock = IsDock
                ' Builds a name from the row ID and the index; for example, ID "7" and the third
                ' column give "P7C3". ColumnByName looks columns up by this name.
                .Name = "P" & ID & "C" & .Index
                .ParentID = ID
                .DayDate = odColumn.Key
                .DayStartTime = CType(rDateVals.Item("StartTime"), Date)
                .DayEndTime = CType(rDateVals.Item("EndTime"), Date)

                .DraggablePartsPerHour = DraggablePartsPerHour
                .Hours = CType(rDateVals.Item("Hours"), Decimal)

                .Dock = DockStyle.Fill
                .Refresh()
            End With

            ' panRow starts with one layout column, and ClearAll resets it to one. The first
            ' RowColumn takes that column, and each later one adds a column, so n RowColumns use n
            ' layout columns.
            If panRow.Controls.Count > 0 Then panRow.ColumnCount = panRow.ColumnCount + 1
            panRow.Controls.Add(rColumn)
            LocalColumns.Add(rColumn)

            ' Column events are bubbled up with this Row attached. Task events below are passed
            ' through with their own arguments, except Task_Dragged, which also gets the Row.
            AddHandler rColumn.DragEntered, AddressOf Local_RowColumn_DragEntered
            AddHandler rColumn.DragLeft, AddressOf Local_RowColumn_DragLeft
            AddHandler rColumn.MouseDown, AddressOf Local_RowColumn_MouseDown
            AddHandler rColumn.MouseUp, AddressOf Local_RowColumn_MouseUp
            AddHandler rColumn.TaskDrop, AddressOf Local_RowColumn_TaskDrop

            AddHandler rColumn.Task_Click, AddressOf Raise_Task_Click
            AddHandler rColumn.Task_DoubleClick, AddressOf Raise_Task_DoubleClick
            AddHandler rColumn.Task_Dragged, AddressOf Raise_Task_Dragged
            AddHandler rColumn.Task_GotFocus, AddressOf Raise_Task_GotFocus
            AddHandler rColumn.Task_KeyDown, AddressOf Raise_Task_KeyDown
            AddHandler rColumn.Task_MouseDown, AddressOf Raise_Task_MouseDown
            AddHandler rColumn.Task_MouseEnter, AddressOf Raise_Task_MouseEnter
            AddHandler rColumn.Task_MouseLeave, AddressOf Raise_Task_MouseLeave
            AddHandler rColumn.Task_MouseMove, AddressOf Raise_Task_MouseMove
            AddHandler rColumn.Task_MouseUp, AddressOf Raise_Task_MouseUp
            AddHandler rColumn.Task_TaskDrop, AddressOf Raise_Task_TaskDrop

            'Accumulate the total hours spanned by all Columns
            TotalHourSpan += odColumn.Value("Hours")
        Next
        'Adjust the width fors the columns
        ResizeColumns()
    End Sub

    Public Sub ClearAll()
        ' Disposes from last to first. Each RowColumn is disposed before the Collection is
        ' replaced.
        For iCount As Integer = LocalColumns.Count To 1 Step -1
            CType(LocalColumns.Item(iCount), RowColumn).Dispose()
        Next
        LocalColumns = New Collection
        ' Returns the table, the stripe colour and the hour total to their start state, so the
        ' next SetColumns builds the row as if new.
        panRow.ColumnCount = 1
        NextColor = ColumnColor1
        TotalHourSpan = 0
    End Sub
    ''' <summary>
    ''' Keeps the columns but asks each one to clear its own contents.
    ''' </summary>
    Public Sub ClearTasks()
        For Each oColumn As RowColumn In LocalColumns
            oColumn.ClearAll()
        Next
    End Sub

#End Region

#Region "Drag & Drop"
    ''' <summary>
    ''' Builds a 32 pixel high image as wide as the title, with the icon at (4,4) and the title text
    ''' at (28,8). It is stored in CursorBitmap and replaces, and disposes, the one before.
    ''' </summary>
    Private Function CreateCursorBitmap() As Bitmap
        ' The bitmap is as wide as the title panel. A wider title panel, as set by SmallMode,
        ' gives a wider drag image.
        Dim rect As New Rectangle(0, 0, panTitle.Width, 32)
        If CursorBitmap IsNot Nothing Then CursorBitmap.Dispose()
        CursorBitmap = New Bitmap(rect.Width, rect.Height)
        Dim oGfx As Graphics = Graphics.FromImage(CursorBitmap)
        oGfx.FillRectangle(Brushes.Gainsboro, rect)
        oGfx.DrawRectangle(New Pen(Brushes.Silver, 2), rect)
        ' Looks the icon up by the resource name in LocalIcon.
        oGfx.DrawImage(My.Resources.ResourceManager.GetObject(LocalIcon), 4, 4)
        oGfx.DrawString(LocalTitleText, New Font("Open Sans", 10), Brushes.Black, 28, 8)
        oGfx.Dispose()
        Return CursorBitmap
    End Function
    Private Sub Me_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles panTitle.DragEnter
        ' Move is offered only when drag-drop is enabled and the data is a Row. Tasks or other
        ' data dragged over the title get no drop effect.
        If DragDropDisabled = False And e.Data.GetDataPresent("MisaRo.Row") = True Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub
    Private Sub Me_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles panTitle.DragLeave
        DraggedOverPart = 0
        ' Repaints the title to erase the insertion line that DragOver drew straight onto the
        ' panel.
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' A failure while building the cursor bitmap skips the rest of that statement instead of
    ''' aborting the drag. The default cursor is used for any effect other than Move. The cursor is
    ''' built once a drag and disposed when the drag ends.
    ''' </summary>
    Private Sub Me_GiveFeedback(ByVal sender As Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles panTitle.GiveFeedback
        'This event is fired while dragging
        On Error Resume Next
        ' Custom cursors are only used for a Move effect. Otherwise the default cursors come back.
        e.UseDefaultCursors = False
        If e.Effect = DragDropEffects.Move Then
            e.UseDefaultCursors = False
            ' Converts the bitmap to an icon handle to build the cursor.
            If DragCursor Is Nothing Then DragCursor = New System.Windows.Forms.Cursor(CreateCursorBitmap.GetHicon)
            Windows.Forms.Cursor.Current = DragCursor
        Else
            e.UseDefaultCursors = True
        End If

    End Sub
    Private Sub Me_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles panTitle.DragOver
        If DragDropDisabled = False And e.Data.GetDataPresent("MisaRo.Row") = True Then

            'Then show an insertion line
            If Not e.Data.GetData("MisaRo.Row").ID = ID Then
                Dim DroppedPart As Decimal

                ' Converts the screen cursor position to this Row's client coordinates and keeps
                ' only Y.
                DroppedPart = PointToClient(System.Windows.Forms.Cursor.Position).Y
                ' For example, with a 40 pixel title, Y = 25 is past the midpoint of 20, so the
                ' part is 2 (lower). Y = 12 gives 1 (upper).
                DroppedPart = IIf(DroppedPart > panTitle.Height / 2, 2, 1)

                If DroppedPart <> DraggedOverPart Then
                    DraggedOverPart = DroppedPart
                    Dim oBrushDarkDefault As New SolidBrush(Color.Black)
                    ' Part 1 puts the 2 pixel line on the title's top edge. Part 2 puts it on the
                    ' bottom edge; with a 40 pixel title that is Y = 38.
                    Dim iLineTopDefault As Integer = IIf(DroppedPart = 1, 0, panTitle.Height - 2)
                    ' Refresh erases the previous line before the new one is drawn. The line is
                    ' drawn outside Paint, so any later repaint clears it too.
                    Me.Refresh()
                    Dim gTitle As Graphics = panTitle.CreateGraphics
                    gTitle.FillRectangle(oBrushDarkDefault, 0, iLineTopDefault, panTitle.Width, 2)
                    gTitle.Dispose() : oBrushDarkDefault.Dispose()
                End If
            End If
        End If
    End Sub

#End Region

#Region "GotFocus LostFocus"
    Private Sub Me_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles panTitle.GotFocus
        ' Highlights the focused row's title. LostFocus restores the Row's own back colour.
        panTitle.BackColor = Color.White
        lblTitle.ForeColor = Color.RoyalBlue
    End Sub

    Private Sub Me_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles panTitle.LostFocus
        panTitle.BackColor = Me.BackColor
        lblTitle.ForeColor = Color.Black
    End Sub
#End Region

#Region "MouseDownMove"
    Private Sub Me_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        panTitle.Focus()
    End Sub
    Private Sub Me_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles panTitle.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' DoDragDrop blocks until the drag ends with a drop or a cancel. The cursor is
            ' disposed only after that.
            panTitle.DoDragDrop(Me, DragDropEffects.Move)
            If DragCursor IsNot Nothing Then DragCursor.Dispose() : DragCursor = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Asks every column to remove the task, without stopping at the first match. It returns True
    ''' if any column removed it and False otherwise.
    ''' </summary>
    Public Function RemoveTaskByID(ByVal lID As Long) As Boolean
        For Each oColumn As RowColumn In LocalColumns
            If oColumn.RemoveTaskByID(lID) = True Then RemoveTaskByID = True
        Next
    End Function
#End Region

#Region "ResizeColumnMaybe"
    Private Sub ResizeColumns()
        'Resize the columns based on the hour values entered
        If LocalColumns.Count = 0 Then Exit Sub
        Dim oColumn As RowColumn
        Dim dVarWidth As Decimal
        Dim dActualWidth As Decimal = 0

        ' Hiding panRow while its styles are rebuilt keeps it from laying out after each Add.
        panRow.Visible = False
        panRow.ColumnStyles.Clear()

        'Based on the calculated hours total, size each column proportionately
        For Each oColumn In LocalColumns
            If ShrinkToFit Then
                ' Percent mode: each column gets its share of the total hours. For example,
                ' columns of 8, 8 and 4 hours out of 20 get 40%, 40% and 20%.
                dVarWidth = (oColumn.Hours / TotalHourSpan) * 100
                panRow.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, dVarWidth))
            Else
                ' Absolute mode: 30 pixels per hour, so an 8 hour day is 240 pixels wide.
                dVarWidth = oColumn.Hours * 30
                panRow.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, dVarWidth))
            End If
            dActualWidth += dVarWidth
        Next

        ' Sums what was added above. In absolute mode this is pixels. In percent mode it is the
        ' sum of the percentages, about 100, plus panRow.Left.
        RowSuggestedWidth = dActualWidth + panRow.Left
        If ShrinkToFit Then
            panRow.Dock = DockStyle.Fill
        Else
            panRow.Dock = DockStyle.Left
            ' In absolute mode panRow is docked left at exactly the summed width, so the columns
            ' keep fixed sizes instead of stretching.
            panRow.Width = dActualWidth
        End If
        panRow.Visible = True

    End Sub
#End Region

#Region "Paint"
    Private Sub Title_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panTitle.Paint
        ' Errors are skipped statement by statement. A missing or unknown icon then does not stop
        ' the bottom line from being drawn.
        On Error Resume Next
        Dim gGfx As Graphics = e.Graphics
        Dim iTop As Integer
        Dim iIconHost As Integer
        Dim oIcon As Image = My.Resources.ResourceManager.GetObject(LocalIcon)

        If LocalIcon <> "" Then
            ' Centres the icon on the title label's vertical middle. For example, with lblTitle
            ' from 10 to 30 and a 16 pixel icon, the icon's top is 20 - 8 = 12. It is kept at 0 or
            ' below the panel top.
            iIconHost = (lblTitle.Top + lblTitle.Bottom) / 2 - (oIcon.Height / 2)
            If iIconHost < 0 Then iIconHost = 0
            gGfx.DrawImage(oIcon, New Point(2, iIconHost))
        End If

        ' The separator colour is the title's back colour passed through ColorShift with -20, so
        ' it follows the focus highlight.
        Dim oBrushDark As New SolidBrush(ColorShift(panTitle.BackColor, -20))

        ' Draws a 2 pixel line along the bottom edge of the title panel, where the lower-half drop
        ' line also appears.
        iTop = panTitle.Height - 2
        gGfx.FillRectangle(oBrushDark, 0, iTop, panTitle.Width, 2)
    End Sub


#End Region

#Region "Properties"
    Public Property BlockColor() As System.Drawing.Color
        Get
            Return LocalBlockColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            LocalBlockColor = Value
            lblBlock.BackColor = LocalBlockColor
        End Set
    End Property
    Public Property BlockTag() As String
    Public Property BlockToolTip() As String
        Get
            Return LocalBlockToolTip
        End Get
        Set(ByVal Value As String)
            LocalBlockToolTip = Value
            ctlToolTip.SetToolTip(lblBlock, LocalBlockToolTip)
        End Set
    End Property

    ''' <summary>
    ''' Default property, 1-based like LocalColumns, so row(1) is the first column.
    ''' </summary>
    Default Public ReadOnly Property Column(ByVal iColumnIndex As Integer) As RowColumn
        Get
            Return LocalColumns.Item(iColumnIndex)
        End Get
    End Property
    Public ReadOnly Property ColumnByDate(ByVal dDate As Date) As RowColumn
        Get
            Dim oColumn As RowColumn
            For iLoop As Integer = 1 To LocalColumns.Count
                oColumn = CType(LocalColumns.Item(iLoop), RowColumn)
                ' Compares the whole Date value, so a date with a different time part than the
                ' column's DayDate finds no column.
                If oColumn.DayDate = dDate Then
                    Return oColumn
                End If
            Next
            ' Returns Nothing when no column matches, here and in ColumnByName.
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property ColumnByName(ByVal sName As String) As RowColumn
        Get
            Dim oColumn As RowColumn
            For iLoop As Integer = 1 To LocalColumns.Count
                oColumn = CType(LocalColumns.Item(iLoop), RowColumn)
                If oColumn.Name = sName Then
                    Return oColumn
                End If
            Next
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property ColumnCount() As Integer
        Get
            Return LocalColumns.Count
        End Get
    End Property
    Public Property ColumnColor1() As System.Drawing.Color
    Public Property ColumnColor2() As System.Drawing.Color
    ''' <summary>
    ''' Returns the live Collection, not a copy, so changes through it affect the row.
    ''' </summary>
    Public ReadOnly Property Columns() As Collection
        Get
            Columns = LocalColumns
        End Get
    End Property
    Public Property DragDropDisabled() As Boolean
    Public Property DragDropHourly() As Boolean
    'Denotes how many parts per hour the column is divided into for starting / finishing task drags
    Public Property DraggablePartsPerHour() As Integer
    Public Property Icon() As String
        Get
            Return LocalIcon
        End Get
        Set(ByVal Value As String)
            LocalIcon = Value
            ' Refresh repaints the title so Title_Paint draws the new icon.
            Me.Refresh()
        End Set
    End Property

    Public Property ID() As String
    Public Property IsDock() As Boolean
    Public ReadOnly Property RowPanel() As Panel
        Get
            Return panRow
        End Get
    End Property
    Public Property RowSuggestedWidth() As Decimal
    Public Property ShrinkToFit() As Boolean
        Get
            Return LocalShrinkToFit
        End Get
        Set(ByVal Value As Boolean)
            LocalShrinkToFit = Value
            ' Recomputes widths straight away. With no columns yet this does nothing, and
            ' SetColumns sizes them later.
            ResizeColumns()
        End Set
    End Property
    Public Property SmallMode() As Boolean
        Get
            Return LocalSmallMode
        End Get
        Set(ByVal Value As Boolean)
            LocalSmallMode = Value

            If LocalSmallMode = True Then
                ' Small mode shrinks both fonts and narrows the title panel from 175 to 125
                ' pixels.
                lblTitle.Font = New Font(lblTitle.Font.Name, 8.25, lblTitle.Font.Style)
                lblSubTitle.Font = New Font(lblSubTitle.Font.Name, 7, lblTitle.Font.Style)
                panTitle.Width = 125
            Else
                lblTitle.Font = New Font(lblTitle.Font.Name, 11.25, lblTitle.Font.Style)
                lblSubTitle.Font = New Font(lblSubTitle.Font.Name, 8.25, lblTitle.Font.Style)
                panTitle.Width = 175
            End If
            ' The subtitle sits just under the title. In small mode it overlaps by 3 pixels.
            If LocalSmallMode = True Then
                lblSubTitle.Top = lblTitle.Bottom - 3
            Else
                lblSubTitle.Top = lblTitle.Bottom
            End If
        End Set
    End Property
    Public ReadOnly Property SubTitle() As Label
        Get
            Return lblSubTitle
        End Get
    End Property
    Public Property SubTitleText() As String
        Get
            Return lblSubTitle.Text
        End Get
        Set(ByVal Value As String)
            lblSubTitle.Text = Value
            LocalSubTitleText = Value

            lblSubTitle.Visible = (LocalSubTitleText <> "")
            If lblSubTitle.Visible Then
                ' With a subtitle the title's bottom sits at the panel's middle. Without one it is
                ' centred; for example, a 40 pixel panel and a 20 pixel label give Top = 10.
                lblTitle.Top = panTitle.Height / 2 - lblSubTitle.Height
            Else
                lblTitle.Top = panTitle.Height / 2 - lblTitle.Height / 2
            End If

            ' Re-applies SmallMode so the subtitle is placed again under the title's new position.
            SmallMode = LocalSmallMode

            panTitle.Refresh()
        End Set
    End Property
    Public Property TitleBold() As Boolean
        Get
            Return lblTitle.Font.Bold
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                ' Rebuilding the font keeps the current name and size. Turning bold off drops
                ' every style flag, not just bold.
                lblTitle.Font = New Font(lblTitle.Font.Name, lblTitle.Font.Size, FontStyle.Bold)
            Else
                lblTitle.Font = New Font(lblTitle.Font.Name, lblTitle.Font.Size)
            End If
        End Set
    End Property
    Public Property TitleText() As String
        Get
            Return lblTitle.Text
        End Get
        Set(ByVal Value As String)
            lblTitle.Text = Value
            LocalTitleText = Value
            ' An empty title hides the label. LocalTitleText is also the text drawn on the drag
            ' cursor.
            lblTitle.Visible = (LocalTitleText <> "")
        End Set
    End Property
    Public Property Weighting() As Decimal
#End Region

End Class
