''' <summary>
''' A job row with title labels on the left and two task columns, raising row, title and task events
''' to its host.
''' </summary>
Public Class JobRow

#Region "UserControl Events"

    ''' <summary>
    ''' Occurs when user double-clicks on UI element within JobRow
    ''' </summary>
    ''' <param name="SourceJobRow">JobRow instance that was double-clicked</param>
    Public Event RowDoubleClick(ByVal SourceJobRow As JobRow, ByVal e As EventArgs)

    ''' <summary>
    ''' Occurs when user mouses down on UI element within JobRow
    ''' </summary>
    ''' <param name="SourceJobRow">JobRow instance that mouse was pressed in</param>
    ''' <remarks>Used to set focus to JobRow when mousedown event occurs on UI element</remarks>
    Public Event RowMouseDown(ByVal SourceJobRow As JobRow, ByVal e As EventArgs)

    ''' <summary>
    ''' Raises event if a task in this jobrow raises MouseDown event
    ''' </summary>
    ''' <param name="SourceTaskElement">TaskElement instance that mouse was pressed in</param>
    Public Event Task_MouseDown(ByVal SourceTaskElement As TaskElement, ByVal e As MouseEventArgs)

    ''' <summary>
    ''' Raises event if a task in this jobrow raises MouseEnter event
    ''' </summary>
    ''' <param name="SourceTaskElement">TaskElement instance that mouse entered in</param>
    Public Event Task_MouseEnter(ByVal SourceTaskElement As TaskElement, ByVal e As EventArgs)

    ''' <summary>
    ''' Raises event if a task in this jobrow raises MouseLeave event
    ''' </summary>
    ''' <param name="SourceTaskElement">TaskElement instance that mouse left</param>
    Public Event Task_MouseLeave(ByVal SourceTaskElement As TaskElement, ByVal e As EventArgs)

    ''' <summary>
    ''' Raises event if a task in this jobrow raises MouseUp event
    ''' </summary>
    ''' <param name="SourceTaskElement">TaskElement instance that mouse was raised in</param>
    Public Event Task_MouseUp(ByVal SourceTaskElement As TaskElement, ByVal e As MouseEventArgs)

    ''' <summary>
    ''' Raises event when label column header is clicked within jobrow
    ''' </summary>
    ''' <param name="SourceLabel">Label instance that was clicked</param>
    ''' <param name="SourceJobRow">JobRow instance containing the label</param>
    Public Event TitleClick(ByVal SourceLabel As Label, ByVal SourceJobRow As JobRow, ByVal e As EventArgs)

    ''' <summary>
    ''' Raises event when mouse enters a column within the JobRow
    ''' </summary>
    ''' <param name="SourceLabel">Label instance that mouse entered</param>
    Public Event TitleMouseEnter(ByVal SourceLabel As Label, ByVal e As EventArgs)

    ''' <summary>
    ''' Raises event when mouse leaves a column within the JobRow
    ''' </summary>
    ''' <param name="SourceLabel">Label instance that mouse left</param>
    Public Event TitleMouseLeave(ByVal SourceLabel As Label, ByVal e As EventArgs)

    Private Sub JobRow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The designer enables dropping on both columns, and the row turns it off once loaded.
        rcTasks1.AllowDrop = False
        rcTasks2.AllowDrop = False

        ' Titles added before Load are not counted, so the first AddTitle after Load clears the
        ' column styles again.
        LocalTitleCount = 0

    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        LocalHighlightBackColor = Color.Silver
        LocalHoverForeColor = Color.RoyalBlue
        ' This only reaches controls that exist after InitializeComponent, so labels made later by
        ' AddTitle hook DoubleClick and MouseDown themselves.
        AddControlHandlers(Me)
    End Sub

    Private Sub AddControlHandlers(ByVal oControl As Control)

        For Each oChildControl As Control In oControl.Controls
            AddHandler oChildControl.DoubleClick, AddressOf Me_DoubleClick
            AddHandler oChildControl.MouseDown, AddressOf Me_MouseDown
            ' Controls inside a JobRowColumn are not walked, so its tasks do not raise row events
            ' and instead report through their own Task_ events.
            If oChildControl.Controls.Count > 0 And TypeOf oChildControl Is JobRowColumn = False Then
                AddControlHandlers(oChildControl)
            End If
        Next

    End Sub

#End Region

#Region "Up Events"

    ''' <summary>
    ''' The sender is ignored, so a double-click on the row or any hooked child reports this JobRow.
    ''' </summary>
    Private Sub Me_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        RaiseEvent RowDoubleClick(Me, e)
    End Sub

    Private Sub Me_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseDown
        ' Focusing panTitles is what highlights the row, because its GotFocus swaps in
        ' HighlightBackColor.
        panTitles.Focus()
        RaiseEvent RowMouseDown(Me, e)
    End Sub

    Private Sub rcTasks_OnFocus() Handles rcTasks1.OnFocus, rcTasks2.OnFocus
        panTitles.Focus()
        ' e is passed as Nothing here, so RowMouseDown handlers must not rely on it.
        RaiseEvent RowMouseDown(Me, Nothing)
    End Sub

    Private Sub Raise_Task_MouseDown(ByVal SourceTaskElement As TaskElement, ByVal e As MouseEventArgs) Handles rcTasks1.Task_MouseDown, rcTasks2.Task_MouseDown
        RaiseEvent Task_MouseDown(SourceTaskElement, e)

    End Sub

    Private Sub Raise_Task_MouseEnter(ByVal SourceTaskElement As TaskElement, ByVal e As EventArgs) Handles rcTasks1.Task_MouseEnter, rcTasks2.Task_MouseEnter
        RaiseEvent Task_MouseEnter(SourceTaskElement, e)
    End Sub

    Private Sub Raise_Task_MouseLeave(ByVal SourceTaskElement As TaskElement, ByVal e As EventArgs) Handles rcTasks1.Task_MouseLeave, rcTasks2.Task_MouseLeave
        RaiseEvent Task_MouseLeave(SourceTaskElement, e)
    End Sub

    Private Sub Raise_Task_MouseUp(ByVal SourceTaskElement As TaskElement, ByVal e As MouseEventArgs) Handles rcTasks1.Task_MouseUp, rcTasks2.Task_MouseUp
        RaiseEvent Task_MouseUp(SourceTaskElement, e)
    End Sub


    Private Sub Title_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim oLabel As Label = CType(sender, Label)
        ' Labels left with the Arrow cursor are treated as plain text and never take the hover
        ' colour.
        If Not (oLabel.Cursor = Cursors.Arrow) Then
            ' The hover colour is applied again before TitleClick handlers run, and MouseLeave
            ' still restores the colour saved at enter.
            oLabel.ForeColor = LocalHoverForeColor
        End If
        panTitles.Focus()
        RaiseEvent TitleClick(oLabel, Me, e)
    End Sub

    Private Sub Title_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim oLabel As Label = CType(sender, Label)
        If Not (oLabel.Cursor = Cursors.Arrow) Then
            ' One OriginalForeColor field serves every title, which works because each label's
            ' leave follows its own enter.
            OriginalForeColor = oLabel.ForeColor
            oLabel.ForeColor = LocalHoverForeColor
        End If
        RaiseEvent TitleMouseEnter(oLabel, e)
    End Sub

    Private Sub Title_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim oLabel As Label = CType(sender, Label)
        If Not (oLabel.Cursor = Cursors.Arrow) Then oLabel.ForeColor = OriginalForeColor
        RaiseEvent TitleMouseLeave(oLabel, e)
    End Sub

#End Region

    Private LocalHighlightBackColor As Color
    Public Property HighlightBackColor() As Color
        Get
            Return LocalHighlightBackColor
        End Get
        Set(ByVal value As Color)
            LocalHighlightBackColor = value
        End Set
    End Property

    Private LocalHoverForeColor As Color
    Public Property HoverForeColor() As Color
        Get
            Return LocalHoverForeColor
        End Get
        Set(ByVal value As Color)
            LocalHoverForeColor = value
        End Set
    End Property

    Private LocalHours As Decimal

    Private LocalID As String
    Public Property ID() As String
        Get
            Return LocalID
        End Get
        Set(ByVal value As String)
            LocalID = value
            ' Both task columns carry the row's ID as ParentID, and setting ID keeps them in step.
            rcTasks1.ParentID = LocalID
            rcTasks2.ParentID = LocalID
        End Set
    End Property

    Private LocalSetHeight As Integer
    Public Property SetHeight() As Integer
        Get
            Return LocalSetHeight
        End Get
        Set(ByVal value As Integer)
            LocalSetHeight = value
            Me.Height = LocalSetHeight
        End Set
    End Property

    ''' <summary>
    ''' As the default property, row(label) reads or sets that label's balloon tooltip.
    ''' </summary>
    Default Public Property ToolTip(ByVal oLabel As Label) As String
        Get
            Return ctlToolTip.GetToolTip(oLabel)
        End Get
        Set(ByVal value As String)
            ctlToolTip.SetToolTip(oLabel, value)
        End Set
    End Property

    Public ReadOnly Property TaskPanel() As JobRowColumn
        Get
            Return rcTasks1
        End Get
    End Property

    Public ReadOnly Property TaskPanel2() As JobRowColumn
        Get
            Return rcTasks2
        End Get
    End Property

    Private LocalTitleCount As Integer
    Private LocalTitles As New Collection

    Public ReadOnly Property Title(ByVal sKey As String) As Label
        Get
            For Each oLabel As Label In LocalTitles
                ' The first label whose Name matches wins, so a duplicate key cannot be reached
                ' here, and Nothing is returned when there is no match.
                If oLabel.Name = sKey Then Return oLabel
            Next
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Titles(ByVal iIndex As Integer) As Label
        Get
            ' A VB Collection is 1-based, so index 1 is the first title, and an index outside the
            ' range throws.
            Return LocalTitles.Item(iIndex)
        End Get
    End Property

    Public ReadOnly Property TitlePanel() As TableLayoutPanel
        Get
            Return panTitles
        End Get
    End Property

    Private OriginalBackColor As Color
    Private OriginalForeColor As Color

    Public Function AddTitle(ByVal sKey As String, ByVal sText As String, ByVal iWidth As Integer, Optional ByVal oImage As Image = Nothing) As Label

        Dim oLabel As New Label
        With panTitles
            ' The first title replaces the designer's column styles, and later titles append a
            ' fixed-width column. With widths 100 then 40, the panel has 2 columns and a Width of
            ' 140.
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
            .ImageAlign = ContentAlignment.MiddleLeft
            .TextAlign = ContentAlignment.MiddleLeft
            .Name = sKey
            ' Tag holds the title's 1-based position in the order it was added.
            .Tag = LocalTitleCount
            .Text = sText
            .Image = oImage
            .Top = 0
            .Left = 0
            .Padding = New Padding(0)
            .Margin = New Padding(1)
            .Dock = DockStyle.Fill
        End With

        panTitles.Controls.Add(oLabel)
        LocalTitles.Add(oLabel)

        AddHandler oLabel.Click, AddressOf Title_Click
        AddHandler oLabel.DoubleClick, AddressOf Me_DoubleClick
        AddHandler oLabel.MouseDown, AddressOf Me_MouseDown
        AddHandler oLabel.MouseEnter, AddressOf Title_MouseEnter
        AddHandler oLabel.MouseLeave, AddressOf Title_MouseLeave
        Return oLabel
    End Function

    Public Sub ClearAll()
        rcTasks1.ClearAll()
        rcTasks2.ClearAll()
        ' Disposing a title also takes it out of panTitles, and the next AddTitle is the first again.
        For Each oLabel As Label In LocalTitles
            oLabel.Dispose()
        Next
        LocalTitles = New Collection
        LocalTitleCount = 0
    End Sub

    Private Sub Me_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles panTitles.GotFocus
        ' The back colour is captured on every focus gain, so LostFocus puts back whatever colour
        ' was set before.
        Me.OriginalBackColor = Me.BackColor
        Me.BackColor = Me.LocalHighlightBackColor
    End Sub

    Private Sub Me_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles panTitles.LostFocus
        Me.BackColor = Me.OriginalBackColor
    End Sub

    Private Sub rcTasks_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rcTasks2.SizeChanged, rcTasks1.SizeChanged
        ' rcTasks2 is the last left-docked column, so its right edge keeps the row from shrinking
        ' over the tasks; a height of 0 sets no minimum height.
        Me.MinimumSize = New Size(rcTasks2.Right, 0)
    End Sub

End Class
