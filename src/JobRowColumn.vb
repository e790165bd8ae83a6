''' <summary>
''' Shows a horizontal strip of task elements placed end to end, each sized at a fixed 50 pixels per
''' hour of its Hours value, and keeps a running total of those hours. AddTask places a new element
''' after the last one, adds it as a child control and subscribes to its four mouse events. The
''' private Raise_ handlers pass those events on as the column's own Task_ events, and a task
''' mouse-down raises OnFocus first. RemoveTaskByID drops an element and calls ResizeAll to close
''' the gap, while ClearAll disposes every element and resets the collection and total.
''' </summary>
Public Class JobRowColumn
    Public Event OnFocus()
    Public Event Task_MouseDown(ByVal SourceTaskElement As TaskElement, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event Task_MouseEnter(ByVal SourceTaskElement As TaskElement, ByVal e As System.EventArgs)
    Public Event Task_MouseLeave(ByVal SourceTaskElement As TaskElement, ByVal e As System.EventArgs)
    Public Event Task_MouseUp(ByVal SourceTaskElement As TaskElement, ByVal e As System.Windows.Forms.MouseEventArgs)

    Private LocalDayDate As Date
    Private LocalParentID As Long
    ''' <summary>
    ''' Running sum of task Hours, updated by AddTask, RemoveTaskByID and ClearAll rather than
    ''' recomputed, so it reflects each task's Hours at the moment it was added or removed.
    ''' </summary>
    Private LocalTotalHours As Decimal
    ''' <summary>
    ''' One-based VB Collection of task elements; every lookup walks it from 1 to Count, and
    ''' ResizeAll lays the elements out in this order.
    ''' </summary>
    Private LocalTasks As New Collection

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        lblText.Text = ""

        ' Clicks on the caption label would otherwise reach only the label, so its mouse-down is
        ' routed to the handler that raises OnFocus.
        AddHandler lblText.MouseDown, AddressOf Me_MouseDown
    End Sub

    Private Sub JobRowColumn_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub

#End Region

    Private Sub Me_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        RaiseEvent OnFocus()
    End Sub

    ''' <summary>
    ''' OnFocus is raised before Task_MouseDown, so listeners see the column focused before they
    ''' handle the task click; the three handlers below only pass their event through.
    ''' </summary>
    Private Sub Raise_Task_MouseDown(ByVal SourceTaskElement As TaskElement, ByVal e As System.Windows.Forms.MouseEventArgs)
        RaiseEvent OnFocus()
        RaiseEvent Task_MouseDown(SourceTaskElement, e)
    End Sub
    Private Sub Raise_Task_MouseEnter(ByVal SourceTaskElement As TaskElement, ByVal e As System.EventArgs)
        RaiseEvent Task_MouseEnter(SourceTaskElement, e)
    End Sub
    Private Sub Raise_Task_MouseLeave(ByVal SourceTaskElement As TaskElement, ByVal e As System.EventArgs)
        RaiseEvent Task_MouseLeave(SourceTaskElement, e)
    End Sub
    Private Sub Raise_Task_MouseUp(ByVal SourceTaskElement As TaskElement, ByVal e As System.Windows.Forms.MouseEventArgs)
        RaiseEvent Task_MouseUp(SourceTaskElement, e)
    End Sub

    Public Property DayDate() As Date
        Get
            Return LocalDayDate
        End Get
        Set(ByVal Value As Date)
            LocalDayDate = Value
        End Set
    End Property

    Public Property ParentID() As Long
        Get
            Return LocalParentID
        End Get
        Set(ByVal Value As Long)
            LocalParentID = Value
        End Set
    End Property

    Public Overrides Property Text() As String
        Get
            Return Me.lblText.Text
        End Get
        Set(ByVal Value As String)
            Me.lblText.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the 1-based position of the element, compared by reference, or 0 when it is absent;
    ''' the third element added reports 3.
    ''' </summary>
    Default Public ReadOnly Property TaskIndex(ByVal oTaskElement As TaskElement) As Integer
        Get
            Dim i As Integer
            For i = 1 To LocalTasks.Count
                If oTaskElement Is LocalTasks.Item(i) Then Return i
            Next
            Return 0
        End Get
    End Property

    Public ReadOnly Property TaskCount() As Integer
        Get
            Return LocalTasks.Count
        End Get
    End Property

    Public ReadOnly Property Tasks() As Collection
        Get
            Return LocalTasks
        End Get
    End Property

    Public ReadOnly Property TextLabel() As Label
        Get
            Return lblText
        End Get
    End Property

    Public ReadOnly Property TotalHours() As Decimal
        Get
            Return LocalTotalHours
        End Get
    End Property

    ''' <summary>
    ''' Linear search returning the first element with a matching ID, or Nothing when none matches
    ''' or the column is empty.
    ''' </summary>
    Public ReadOnly Property TaskByID(ByVal lID As Long) As TaskElement
        Get
            Dim i As Integer
            For i = 1 To LocalTasks.Count
                Dim oTaskElement As TaskElement = LocalTasks.Item(i)
                If oTaskElement.ID = lID Then Return oTaskElement
            Next
            Return Nothing
        End Get
    End Property

    Public Sub AddTask(ByVal oTaskElement As TaskElement, Optional ByRef oAfterTaskIndex As Object = Nothing)
        Dim dPixelsPerHour As Decimal = GetHourWidth()
        Dim dLeft As Decimal = 0
        Dim dRight As Decimal = 0

        With oTaskElement
            If LocalTasks.Count > 0 Then
                ' The new element starts at the right edge of the last one in the collection:
                ' after one element at Left 0 with 2 hours (100 pixels), the next starts at 100.
                Dim oTE As TaskElement = LocalTasks.Item(LocalTasks.Count)
                dRight = oTE.Left + oTE.Width
            End If
            dLeft = dRight
            .Location = New System.Drawing.Point(CInt(dLeft), 0)
            .Margin = New System.Windows.Forms.Padding(0)
            ' Width is Hours times 50 rounded by CInt, so 1.5 hours gives 75 pixels; height
            ' follows the column's current height.
            .Size = New System.Drawing.Size(CInt(dPixelsPerHour * .Hours), Me.Height)
            .Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Top
            ' Taken before the element is added, so it is 0-based: the first element gets 0, while
            ' TaskIndex reports 1 for it.
            .Index = TaskCount
            .ParentID = LocalParentID
            .TabStop = True
            dRight = dLeft + .Width
        End With

        Me.Controls.Add(oTaskElement)
        ' The optional argument is the Collection's After position, which changes only the order
        ' in the collection; Location was already set from the last element.
        LocalTasks.Add(oTaskElement, , , oAfterTaskIndex)

        AddHandler oTaskElement.TaskMouseDown, AddressOf Raise_Task_MouseDown
        AddHandler oTaskElement.TaskMouseEnter, AddressOf Raise_Task_MouseEnter
        AddHandler oTaskElement.TaskMouseLeave, AddressOf Raise_Task_MouseLeave
        AddHandler oTaskElement.TaskMouseUp, AddressOf Raise_Task_MouseUp

        LocalTotalHours = LocalTotalHours + oTaskElement.Hours
    End Sub

    Public Sub ClearAll()
        Dim i As Integer
        ' Each element is disposed, then the whole collection is replaced with a new empty one
        ' instead of being emptied item by item.
        For i = LocalTasks.Count To 1 Step -1
            Dim oTE As TaskElement = LocalTasks.Item(i)
            oTE.Dispose()
        Next
        LocalTasks = New Collection
        LocalTotalHours = 0
    End Sub

    Public Function RemoveTaskByID(ByVal lID As Long) As Boolean
        Dim i As Integer
        For i = 1 To LocalTasks.Count
            Dim oTaskElement As TaskElement = LocalTasks.Item(i)
            If oTaskElement.ID = lID Then
                ' Returning right after Remove keeps the loop from reading past the shortened
                ' collection, and only the first element with that ID is removed.
                LocalTasks.Remove(i)
                Me.Controls.Remove(oTaskElement)
                LocalTotalHours = LocalTotalHours - oTaskElement.Hours
                ' Repacks the remaining elements from Left 0 so the removed element leaves no gap.
                ResizeAll()
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Fixed scale shared by AddTask and ResizeAll, so placement and later resizing agree.
    ''' </summary>
    Private Function GetHourWidth() As Decimal
        Return 50
    End Function

    Public Sub ResizeAll()
        If LocalTasks.Count = 0 Then Exit Sub

        Dim dHourWidth As Decimal = GetHourWidth()
        Dim dLeft As Decimal = 0
        Dim dRight As Decimal = 0
        Dim dHeight As Decimal = Me.Height

        Dim oTaskElement As TaskElement
        For Each oTaskElement In LocalTasks
            With oTaskElement
                dLeft = dRight
                .Left = dLeft
                Dim dWidth As Decimal = .Hours * dHourWidth
                .Size = New System.Drawing.Size(CInt(dWidth), CInt(dHeight))
                ' Each element starts where the previous one ended: hours of 2 then 1 give Left 0
                ' and width 100, then Left 100 and width 50.
                dRight = oTaskElement.Left + oTaskElement.Width
            End With
        Next

    End Sub

End Class
