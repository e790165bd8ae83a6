' A day column in a planner grid that lays out task elements horizontally by their fractional
' position and length in hours, tracks used, available and overhanging hours, and accepts task
' drops. AddTask and ResizeAll place each task as a child control using a pixel width per hour
' derived from the column width and Hours. During a drag, DragOver snaps the cursor to a slot of
' width hour width / DraggablePartsPerHour, paints a preview and records the slot in
' DraggedOverPart. DragDrop turns that slot back into a fraction and raises TaskDrop, leaving the
' actual move to the listener. Task events are re-raised so the owner can subscribe once per
' column.
Imports XsysConverter

Public Class RowColumn
    Private LocalAvailableHours As Decimal
    Private LocalBlockDay As Boolean
    Private LocalDayDate As Date
    Private LocalDayInfo As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
    Private LocalDragDropHourly As Boolean
    Private LocalHours As Decimal
    Private LocalOverhangHours As Decimal
    Private LocalTasks As Microsoft.VisualBasic.Collection = New Collection
    Private LocalTitle As String
    Private LocalUsedHours As Decimal

    ''' <summary>
    ''' Total number of snap slots across the column, set only by the Hours setter.
    ''' </summary>
    Private DraggableParts As Decimal
    ''' <summary>
    ''' Index of the slot last accepted by DragOver, or -1 when no free slot is selected; DragDrop
    ''' ignores the drop while it is -1.
    ''' </summary>
    Private DraggedOverPart As Decimal = -1

    Private TextFont As Font
    Private TextHeight As Integer

    Public Event DragEntered(ByVal SourceRowColumn As RowColumn)
    Public Event DragLeft(ByVal SourceRowColumn As RowColumn)
    Public Event TaskDrop(ByVal SourceTaskElement As TaskElement, ByVal TargetRowColumn As RowColumn, DroppedPos As Decimal)
    Public Event Task_Click(ByVal SourceTaskElement As TaskElement, ByVal e As System.EventArgs)
    Public Event Task_DoubleClick(ByVal SourceTaskElement As TaskElement, ByVal e As System.EventArgs)
    Public Event Task_Dragged(ByVal SourceRowColumn As RowColumn, ByVal SourceTaskElement As TaskElement, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs)
    Public Event Task_GotFocus(ByVal SourceTaskElement As TaskElement, ByVal e As System.EventArgs)
    Public Event Task_KeyDown(ByVal SourceTaskElement As TaskElement, ByVal e As System.Windows.Forms.KeyEventArgs)
    Public Event Task_MouseDown(ByVal SourceTaskElement As TaskElement, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event Task_MouseEnter(ByVal SourceTaskElement As TaskElement, ByVal e As System.EventArgs)
    Public Event Task_MouseLeave(ByVal SourceTaskElement As TaskElement, ByVal e As System.EventArgs)
    Public Event Task_MouseMove(ByVal SourceTaskElement As TaskElement, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event Task_MouseUp(ByVal SourceTaskElement As TaskElement, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event Task_TaskDrop(ByVal SourceTaskElement As TaskElement, ByVal TargetTaskElement As TaskElement, ByVal e As System.Windows.Forms.DragEventArgs)

    ''' <summary>
    ''' Measures the height of one line of the title font once, so Paint can centre the title
    ''' vertically.
    ''' </summary>
    Private Sub RowColumn_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim g As Graphics

        g = Me.CreateGraphics

        Me.TextFont = New Font("Open Sans", 12)
        Me.TextHeight = g.MeasureString("X", Me.TextFont).Height
        g.Dispose()

    End Sub

    ''' <summary>
    ''' Re-lays out the tasks on every resize unless AutoResizeDisabled is set, so a caller can
    ''' resize many columns and call ResizeAll itself afterwards.
    ''' </summary>
    Private Sub RowColumn_Resize(sender As Object, e As System.EventArgs) Handles MyBase.Resize
        If Not Me.AutoResizeDisabled Then ResizeAll()
    End Sub

    ''' <summary>
    ''' Converts the slot chosen in DragOver into a fraction of the day (0 = left edge, 1 = right
    ''' edge) and raises TaskDrop; the task itself is not moved here.
    ''' </summary>
    Private Sub Me_TaskDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragDrop
        If e.Data.GetDataPresent("MisaRo.TaskElement") Then
            If Not DraggedOverPart = -1 Then
                ' Repaints the column to erase the preview rectangle drawn with CreateGraphics in
                ' DragOver.
                Me.Refresh()

                Dim oTaskElement As TaskElement
                Dim _Pos As Decimal
                Dim dPartWidth As Decimal

                oTaskElement = e.Data.GetData("MisaRo.TaskElement")

                dPartWidth = Me.GetHourWidth / Me.DraggablePartsPerHour
                _Pos = 0

                If oTaskElement.ParentID = Me.ParentID And oTaskElement.DayDate = Me.DayDate And Not oTaskElement.Overhang Then       'This task is being dragged within the same Row

                    ' Same-row drops subtract the grab offset measured in slots; for example, with
                    ' part width 10 px, DraggedOverPart 12, DragOffsetX 20 and 40 parts, oX = 2
                    ' and the position is (12 + 1 - 2) / 40 = 0.275, matching the preview left of
                    ' 110 px drawn in DragOver.
                    Dim oX As Decimal = oTaskElement.DragOffsetX / (dPartWidth)
                    _Pos = Math.Round((DraggedOverPart + 1 - oX) / Me.DraggableParts, 3)

                Else                                                                                    'This task is being dragged from another Row

                    ' A task from another row or from an overhang row has no grab offset applied,
                    ' as in DragOver, so slot 12 of 40 lands at 0.3.
                    _Pos = Math.Round(DraggedOverPart / Me.DraggableParts, 3)

                End If

                ' A grab offset larger than the slot index would give a negative position, so it
                ' is clamped to the start of the day.
                If _Pos < 0 Then _Pos = 0

                If _Pos > 0 Then
                    Dim oTask As TaskElement

                    For Each oTask In Me.LocalTasks
                        If oTask.Pos > _Pos Then Exit For
                    Next
                End If

                ' Reset before raising the event so a later drop without a fresh DragOver is
                ' ignored.
                DraggedOverPart = -1
                RaiseEvent TaskDrop(oTaskElement, Me, _Pos)
            End If
        End If
    End Sub

    Private Sub RowColumn_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragEnter
        ' Equivalent to "drag and drop enabled and the data carries a task element"; anything else
        ' is refused with no drop effect.
        If Not (Me.DragDropDisabled Or Not e.Data.GetDataPresent("MisaRo.TaskElement")) Then
            e.Effect = DragDropEffects.Move
            RaiseEvent DragEntered(Me)
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Clears the selected slot and repaints to remove any preview left by DragOver.
    ''' </summary>
    Private Sub RowColumn_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DragLeave
        DraggedOverPart = -1
        Me.Refresh()
        RaiseEvent DragLeft(Me)
    End Sub

    ''' <summary>
    ''' Handlers wired to each child task in AddTask; they forward the task's events under this
    ''' column's events so owners need not subscribe to every task.
    ''' </summary>
    Private Sub Raise_DragEntered(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        RaiseEvent DragEntered(Me)
    End Sub

    Private Sub Raise_DragLeft(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent DragLeft(Me)
    End Sub

    Private Sub Raise_Task_Click(ByVal SourceTaskElement As TaskElement, ByVal e As System.EventArgs)
        RaiseEvent Task_Click(SourceTaskElement, e)
    End Sub

    Private Sub Raise_Task_DoubleClick(ByVal SourceTaskElement As TaskElement, ByVal e As System.EventArgs)
        RaiseEvent Task_DoubleClick(SourceTaskElement, e)
    End Sub

    ''' <summary>
    ''' GiveFeedback supplies its sender as Object, so it is cast back to the task element before
    ''' forwarding along with this column.
    ''' </summary>
    Private Sub Raise_Task_Dragged(ByVal SourceTaskElement As Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs)
        RaiseEvent Task_Dragged(Me, CType(SourceTaskElement, TaskElement), e)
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

    Public ReadOnly Property AvailableHours() As Decimal
        Get
            Return Me.LocalAvailableHours
        End Get
    End Property

    Private _AutoResizeDisabled As Boolean
    Public Property AutoResizeDisabled() As Boolean
        Get
            Return _AutoResizeDisabled
        End Get
        Set(ByVal value As Boolean)
            _AutoResizeDisabled = value
        End Set
    End Property

    Public Property BlockDay() As Boolean
        Get
            Return Me.LocalBlockDay
        End Get
        Set(ByVal value As Boolean)
            Me.LocalBlockDay = value
        End Set
    End Property

    Public Property DayDate() As Date
        Get
            Return Me.LocalDayDate
        End Get
        Set(ByVal value As Date)
            Me.LocalDayDate = cConverter.ToDate(value, "yyyy-MM-dd")
        End Set
    End Property

    Private _DragDropDisabled As Boolean
    Public Property DragDropDisabled() As Boolean
        Get
            Return _DragDropDisabled
        End Get
        Set(ByVal value As Boolean)
            _DragDropDisabled = value
        End Set
    End Property

    Private _DraggablePartsPerHour As Integer
    Public Property DraggablePartsPerHour() As Integer
        Get
            Return _DraggablePartsPerHour
        End Get
        Set(ByVal value As Integer)
            _DraggablePartsPerHour = value
        End Set
    End Property

    Private _DayStartTime As DateTime
    Public Property DayStartTime() As DateTime
        Get
            Return _DayStartTime
        End Get
        Set(ByVal value As DateTime)
            _DayStartTime = value
        End Set
    End Property

    Private _DayEndTime As DateTime
    Public Property DayEndTime() As DateTime
        Get
            Return _DayEndTime
        End Get
        Set(ByVal value As DateTime)
            _DayEndTime = value
        End Set
    End Property

    ''' <summary>
    ''' Setting Hours also recomputes AvailableHours from the hours already used and the slot count,
    ''' so DraggablePartsPerHour must be set before Hours; otherwise DraggableParts stays 0 and the
    ''' drop position divides by it.
    ''' </summary>
    Public Property Hours() As Decimal
        Get
            Return Me.LocalHours
        End Get
        Set(ByVal value As Decimal)
            Me.LocalHours = value
            Me.LocalAvailableHours = value - Me.LocalUsedHours
            Me.DraggableParts = Me.LocalHours * Me.DraggablePartsPerHour
        End Set
    End Property

    Private _Index As Integer
    Public Property Index() As Integer
        Get
            Return Me._Index
        End Get
        Set(ByVal value As Integer)
            Me._Index = value
        End Set
    End Property

    Private _IsDock As Boolean
    Public Property IsDock() As Boolean
        Get
            Return _IsDock
        End Get
        Set(ByVal value As Boolean)
            _IsDock = value
        End Set
    End Property

    Public ReadOnly Property OverhangHours() As Decimal
        Get
            Return Me.LocalOverhangHours
        End Get
    End Property

    Private _ParentID As Long
    Public Property ParentID() As Long
        Get
            Return _ParentID
        End Get
        Set(ByVal value As Long)
            _ParentID = value
        End Set
    End Property

    ''' <summary>
    ''' Looks for the owning Row two levels up first, then one level up, so the column can sit
    ''' inside an intermediate container; returns Nothing when neither parent is a Row.
    ''' </summary>
    Public ReadOnly Property ParentRow() As Row
        Get
            If TypeOf Me.Parent.Parent Is Row Then Return CType(Me.Parent.Parent, Row)
            If TypeOf Me.Parent Is Row Then Return CType(Me.Parent, Row)
            Return Nothing
        End Get
    End Property

    Private _ShadeEntireDay As Boolean
    Public Property ShadeEntireDay() As Boolean
        Get
            Return _ShadeEntireDay
        End Get
        Set(ByVal value As Boolean)
            _ShadeEntireDay = value
        End Set
    End Property

    ''' <summary>
    ''' Indexes the VB Collection, which is 1-based, so the first task is Task(1).
    ''' </summary>
    Default Public ReadOnly Property Task(ByVal iTaskIndex As Integer) As TaskElement
        Get
            Return CType(Me.LocalTasks(iTaskIndex), TaskElement)
        End Get
    End Property

    ''' <summary>
    ''' Linear scan returning the first task with the given ID, or Nothing when none matches.
    ''' </summary>
    Public ReadOnly Property TaskByID(ByVal lID As Long) As TaskElement
        Get
            Dim tTask As TaskElement

            For _Counter As Integer = 1 To Me.LocalTasks.Count
                tTask = CType(Me.LocalTasks(_Counter), TaskElement)
                If tTask.ID = lID Then Return tTask
            Next
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property TaskCount() As Integer
        Get
            Return Me.LocalTasks.Count
        End Get
    End Property

    Public ReadOnly Property Tasks() As Collection
        Get
            Return Me.LocalTasks
        End Get
    End Property

    ''' <summary>
    ''' Setting a title repaints immediately; while a title is set Paint draws text instead of the
    ''' working-hours shading.
    ''' </summary>
    Public Property Title() As String
        Get
            Return Me.LocalTitle
        End Get
        Set(ByVal value As String)
            Me.LocalTitle = value
            Me.Refresh()
        End Set
    End Property

    Public ReadOnly Property UsedHours() As Decimal
        Get
            Return Me.LocalUsedHours
        End Get
    End Property

    Private _WorkStartTime As DateTime
    Public Property WorkStartTime() As DateTime
        Get
            Return _WorkStartTime
        End Get
        Set(ByVal value As DateTime)
            _WorkStartTime = value
        End Set
    End Property

    Private _WorkEndTime As DateTime
    Public Property WorkEndTime() As DateTime
        Get
            Return _WorkEndTime
        End Get
        Set(ByVal value As DateTime)
            _WorkEndTime = value
        End Set
    End Property

    Private _WorkHours As Decimal
    Public Property WorkHours() As Decimal
        Get
            Return _WorkHours
        End Get
        Set(ByVal value As Decimal)
            _WorkHours = value
        End Set
    End Property
    ''' <summary>
    ''' Places the task from its Pos (fraction of the day) and Hours; for example, with width 400 px
    ''' and Hours 10 the hour width is 40, so Pos 0.8 with 3 task hours gives left 320 px, width 120
    ''' px, overrun 1 hour and HoursVisible 2.
    ''' </summary>
    Public Sub AddTask(ByVal oTaskElement As TaskElement)
        Dim _HourWidth As Decimal = Me.GetHourWidth
        Dim _Left As Decimal = 0
        Dim _LeftHours As Decimal = 0
        Dim _Overrun As Decimal

        With oTaskElement
            _LeftHours = .Pos * Me.LocalHours
            _Left = _LeftHours * _HourWidth
            _Overrun = (_LeftHours + .Hours) - Me.LocalHours

            ' Only the part that fits before the end of the day counts as visible, rounded to two
            ' decimals.
            .HoursVisible = cConverter.ToDec(.Hours - IIf(_Overrun > 0, _Overrun, 0), 2)
            .Top = 0
            .Left = _Left
            ' Width uses the full task hours, so an overrunning task extends past the right edge
            ' of the column.
            .Width = _HourWidth * .Hours
            .Height = Me.Height
            .Margin = New Padding(0)
            .DayDate = Me.LocalDayDate
            ' TaskCount is read before the task is added, so Index is the zero-based position in
            ' insertion order.
            .Index = Me.TaskCount
            .ParentID = Me.ParentID
            .Overrun = (_Overrun > 0)
            .TabStop = True
        End With

        Me.Controls.Add(oTaskElement)
        Me.LocalTasks.Add(oTaskElement)
        ' Sending each new task to the back keeps earlier-added tasks above it where they overlap.
        oTaskElement.SendToBack()

        AddHandler oTaskElement.DragEnter, AddressOf Raise_DragEntered
        AddHandler oTaskElement.DragLeave, AddressOf Raise_DragLeft
        AddHandler oTaskElement.GiveFeedback, AddressOf Raise_Task_Dragged
        AddHandler oTaskElement.TaskClick, AddressOf Raise_Task_Click
        AddHandler oTaskElement.TaskDoubleClick, AddressOf Raise_Task_DoubleClick
        AddHandler oTaskElement.TaskDrop, AddressOf Raise_Task_TaskDrop
        AddHandler oTaskElement.TaskGotFocus, AddressOf Raise_Task_GotFocus
        AddHandler oTaskElement.TaskKeyDown, AddressOf Raise_Task_KeyDown
        AddHandler oTaskElement.TaskMouseDown, AddressOf Raise_Task_MouseDown
        AddHandler oTaskElement.TaskMouseEnter, AddressOf Raise_Task_MouseEnter
        AddHandler oTaskElement.TaskMouseLeave, AddressOf Raise_Task_MouseLeave
        AddHandler oTaskElement.TaskMouseMove, AddressOf Raise_Task_MouseMove
        AddHandler oTaskElement.TaskMouseUp, AddressOf Raise_Task_MouseUp

        ' Used hours count the full task length, including any overrun past the end of the day, so
        ' AvailableHours can go negative.
        Me.LocalUsedHours = Me.LocalUsedHours + oTaskElement.Hours
        Me.LocalAvailableHours = Me.LocalHours - Me.LocalUsedHours

        ' OverhangHours keeps the largest overrun of any task added since the last reset, not
        ' their sum.
        If _Overrun > Me.LocalOverhangHours Then
            Me.LocalOverhangHours = _Overrun
        End If
    End Sub

    ''' <summary>
    ''' Disposes tasks from the end so indexes stay valid, then starts a new collection and resets
    ''' the hour totals; event handlers added in AddTask are not removed here.
    ''' </summary>
    Public Sub ClearAll()
        Dim i As Integer

        For i = Me.LocalTasks.Count To 1 Step -1
            CType(Me.LocalTasks(i), TaskElement).Dispose()
        Next

        Me.LocalTasks = New Microsoft.VisualBasic.Collection

        Me.LocalAvailableHours = Me.LocalHours
        Me.LocalOverhangHours = 0
        Me.LocalUsedHours = 0
    End Sub

    ''' <summary>
    ''' Removes the first task with the given ID from both the collection and the child controls,
    ''' updates the hour totals and calls ResizeAll, which also recomputes OverhangHours and overrun
    ''' flags from the remaining tasks; returns False if no task matches.
    ''' </summary>
    Public Function RemoveTaskByID(lID As Long) As Boolean
        Dim ot As TaskElement
        For i As Integer = 1 To Me.LocalTasks.Count
            ot = Me.LocalTasks(i)
            If ot.ID = lID Then
                Me.LocalTasks.Remove(i)
                Me.Controls.Remove(ot)
                Me.LocalUsedHours = Me.LocalUsedHours - ot.Hours
                Me.LocalAvailableHours = Me.LocalHours - Me.LocalUsedHours
                ResizeAll()
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Snaps the cursor to a slot and, only when the slot changes, checks for a collision and draws
    ''' a preview rectangle directly on the control; for example, hour width 40 with 4 parts per
    ''' hour gives 10 px slots, so cursor X 123 maps to slot 12.
    ''' </summary>
    Private Sub RowColumn_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragOver
        If Not (Me.DragDropDisabled Or Not e.Data.GetDataPresent("MisaRo.TaskElement")) Then

            Dim _HourWidth As Decimal = Me.GetHourWidth
            Dim dPartWidth As Decimal = _HourWidth / Me.DraggablePartsPerHour
            ' The cursor position is read from the screen and converted to client coordinates, not
            ' taken from the event arguments.
            Dim mNewPos As Decimal = Math.Truncate((Me.PointToClient(System.Windows.Forms.Cursor.Position).X) / (dPartWidth))

            If Not mNewPos = DraggedOverPart Then

                Dim oTaskElement As TaskElement = e.Data.GetData("MisaRo.TaskElement")
                Dim PreviewBrush As New SolidBrush(oTaskElement.BaseColor)
                Dim graph As Graphics

                Dim _Width As Integer
                Dim _Height As Integer = Me.Height
                Dim _Left As Integer

                Dim _Hours As Decimal = oTaskElement.Hours + oTaskElement.HiddenHours           'Incase the user has hidden some it's hours (because the grid is too small to show them)
                Dim _HoursUsed As Decimal = oTaskElement.ActualHours                            'Use of ActualHours stops overruns creating unwanted overhang rows

                If oTaskElement.ParentID = Me.ParentID And oTaskElement.DayDate = Me.LocalDayDate And Not oTaskElement.Overhang Then       'This task is being dragged within the same Row
                    _Width = _Hours * _HourWidth
                    _Left = (mNewPos * (dPartWidth)) + dPartWidth - oTaskElement.DragOffsetX
                ElseIf oTaskElement.ParentID = Me.ParentID Then                                 'This task is being dragged from an overhang row within the same Column
                    _Width = _Hours * _HourWidth
                    _Left = mNewPos * dPartWidth
                Else                                                                            'This task is being dragged from another Column
                    ' Tasks from another column are sized by their actual hours scaled by the
                    ' Row's Weighting, so a cross-column drag needs ParentRow to be non-Nothing.
                    _Width = _HoursUsed * _HourWidth / Me.ParentRow.Weighting
                    _Left = mNewPos * dPartWidth
                End If

                For Each ot As TaskElement In Me.LocalTasks                                         'Check if other tasks are there
                    ' The dragged task itself is skipped so it does not block its own new
                    ' position.
                    If Not ot Is oTaskElement Then
                        If (ot.Left < _Left And ot.Right > _Left) Then                   'Check is we're over a task
                            ' Over an occupied spot the previous slot stays the drop target,
                            ' except slot 0, which is cleared so a drop there is ignored.
                            If DraggedOverPart = 0 Then DraggedOverPart = -1
                            PreviewBrush.Dispose()
                            Exit Sub
                        ElseIf ot.Left > _Left Then                                                 'Not over a task, so we're in the gap before it
                            ' Stopping at the first task to the right assumes tasks sit in the
                            ' collection in left-to-right order; tasks further on are not checked.
                            Exit For
                        End If
                    End If
                Next

                'We have a free slot, so update position and redraw background
                DraggedOverPart = mNewPos

                ' Both statements after Then are conditional: a preview that would start left of
                ' the column is pinned to x = 0 and the drop slot to 0.
                If _Left < 0 Then _Left = 0 : DraggedOverPart = 0

                graph = Me.CreateGraphics()
                ' Blocked days keep the control's back colour and open days clear to white before
                ' the shading and preview are redrawn.
                graph.Clear(IIf(Me.LocalBlockDay, Me.BackColor, Color.White))
                ShadeHours(graph)
                graph.FillRectangle(PreviewBrush, _Left, 0, _Width, _Height)
                graph.Dispose() : PreviewBrush.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pixel width of one hour; Hours must be non-zero before any layout or drag, or the Decimal
    ''' division throws.
    ''' </summary>
    Private Function GetHourWidth() As Decimal
        Return (Me.Width / Me.LocalHours)
    End Function

    ''' <summary>
    ''' Recomputes every task's pixel bounds from its Pos and Hours after a size change and rebuilds
    ''' OverhangHours as the largest overrun of the current tasks.
    ''' </summary>
    Public Sub ResizeAll()
        Dim _HourWidth As Decimal
        Dim _Height As Decimal
        Dim _Left As Decimal
        Dim _Overhang As Decimal
        Dim _Width As Decimal

        ' With no tasks there is no overhang either.
        Me.LocalOverhangHours = 0
        ' A non-zero count is treated as True, so the layout loop runs only when there are tasks.
        If Me.LocalTasks.Count Then
            _HourWidth = Me.GetHourWidth()
            _Overhang = 0
            _Height = Me.Height

            For Each ot As TaskElement In Me.LocalTasks
                With ot
                    ' Here _Left is in hours, not pixels; for example, Pos 0.5 with Hours 8 is 4
                    ' hours from the day start, and with 50 px per hour the task sits at 200 px.
                    _Left = .Pos * Me.LocalHours
                    _Overhang = (_Left + .Hours) - Me.LocalHours

                    ot.Left = _Left * _HourWidth
                    _Width = ot.Hours * _HourWidth
                    ot.Width = _Width
                    ot.Height = _Height
                    ot.Overrun = (_Overhang > 0)

                    If _Overhang > Me.LocalOverhangHours Then Me.LocalOverhangHours = _Overhang
                End With
            Next
        End If
    End Sub

    ''' <summary>
    ''' Errors are suppressed so a failed draw does not interrupt painting; a title replaces the
    ''' shading rather than drawing over it.
    ''' </summary>
    Private Sub RowColumn_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        On Error Resume Next

        Dim graph As Graphics = e.Graphics
        Dim mWidth As Integer = Me.Width
        Dim mHeight As Integer = Me.Height

        If Me.LocalTitle <> "" Then
            Dim YPos As Integer = mHeight / 2 - Me.TextHeight / 2

            Dim TitleBrush As New SolidBrush(Me.ForeColor)
            graph.DrawString(Me.LocalTitle, Me.TextFont, TitleBrush, 4, YPos)
            TitleBrush.Dispose()
        Else
            ShadeHours(graph)
        End If
    End Sub

    ''' <summary>
    ''' Hatches the whole column when ShadeEntireDay is set, otherwise only the time before
    ''' WorkStartTime and after WorkEndTime, and does nothing unless WorkHours and both work times
    ''' are set.
    ''' </summary>
    Private Sub ShadeHours(ByRef G As Graphics)
        On Error Resume Next
        If Me.ShadeEntireDay Or (Me.WorkHours > 0 And Not Me.WorkStartTime = Date.MinValue And Not Me.WorkEndTime = Date.MinValue) Then
            Dim mWidth As Integer = Me.Width
            Dim mHeight As Integer = Me.Height
            Dim ShadeBrush As New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.BackwardDiagonal, ColorShift(Me.BackColor, -50), Color.Transparent)

            If Me.ShadeEntireDay Then
                G.FillRectangle(ShadeBrush, New Rectangle(0, 0, mWidth, mHeight))
            Else
                Dim _HourWidth As Double = Me.Width / Me.LocalHours
                Dim _Hours As Double

                ' For example, with DayStartTime 07:00, WorkStartTime 09:00, Hours 12 and width
                ' 480 px, the hour width is 40 and the left band covers 0 to 80 px; a work start
                ' before the day start clamps to no band.
                _Hours = (Me.WorkStartTime - Me.DayStartTime).TotalHours
                If _Hours < 0 Then _Hours = 0
                G.FillRectangle(ShadeBrush, New Rectangle(0, 0, _HourWidth * _Hours, mHeight))

                _Hours = (Me.DayEndTime - Me.WorkEndTime).TotalHours
                If _Hours < 0 Then _Hours = 0
                ' The right band is measured back from the right edge; with DayEndTime 19:00 and
                ' WorkEndTime 17:00 in the same setup it starts at 480 - 80 = 400 px and is 80 px
                ' wide.
                Dim _LeftHours As Integer = mWidth - (_HourWidth * _Hours)
                G.FillRectangle(ShadeBrush, New Rectangle(_LeftHours, 0, _HourWidth * _Hours, mHeight))
            End If
            ShadeBrush.Dispose()
        End If
    End Sub

End Class
