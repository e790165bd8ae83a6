''' <summary>
''' Builds a row of day columns in a table panel beside a title panel, with one HeaderColumn for
''' each AddColumn call. The columns are kept in a 1-based Collection, and a dictionary keyed by
''' date holds each column's hours and times. AddColumn alternates the two column colours, extends
''' the date range and adds to the total hours. ResizeColumns later uses that total to size each
''' column, either as a share of the total or at a fixed rate per hour. Clicks on a column's due-in
''' or due-out links are raised again as this control's own events. ClearColumns resets all of this
''' state.
''' </summary>
Public Class Header

    ''' <summary>
    ''' Copied into each column when it is added, so changing it later does not affect columns
    ''' already present.
    ''' </summary>
    Public Property ShortcutHours As Boolean
    Public Event Column_DueInClick(ByVal SourceHeaderColumn As HeaderColumn, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    Public Event Column_DueOutClick(ByVal SourceHeaderColumn As HeaderColumn, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
    ''' <summary>
    ''' 1-based collection of HeaderColumn controls in insertion order; the indexed properties and
    ''' ResizeColumns read it by position.
    ''' </summary>
    Private LocalColumns As New Collection
    Private LocalColumnColor1 As System.Drawing.Color
    Private LocalColumnColor2 As System.Drawing.Color
    ''' <summary>
    ''' Keyed by column date, and each entry holds Hours, StartTime and EndTime; a later column with
    ''' the same date replaces the earlier entry.
    ''' </summary>
    Private LocalColumnInfo As New Dictionary(Of DateTime, Dictionary(Of String, Object))
    Private LocalDateStart As String
    Private LocalDateEnd As String
    Private LocalShowColumns, LocalShrinkToFit As Boolean
    Private LocalSmallMode As Boolean
    Private LocalTitleBackColor As System.Drawing.Color
    ''' <summary>
    ''' Sum of every added column's hours, including columns whose date repeated; ResizeColumns
    ''' divides by it in shrink mode.
    ''' </summary>
    Private TotalHourSpan As Decimal
    ''' <summary>
    ''' Colour the next added column will get; it switches between the two column colours on each
    ''' add.
    ''' </summary>
    Private NextColor As System.Drawing.Color

    Private Sub Header_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'init
        NextColor = LocalColumnColor1
    End Sub

    ''' <summary>
    ''' Attached to each column in AddColumn; forwards the click with the column itself as the event
    ''' source.
    ''' </summary>
    Private Sub HeaderColumn_DueInClick(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        RaiseEvent Column_DueInClick(sender, e)
    End Sub

    Private Sub HeaderColumn_DueOutClick(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        RaiseEvent Column_DueOutClick(sender, e)
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LocalTitleBackColor = Drawing.Color.White
        LocalColumnColor1 = Color.Gainsboro
        LocalColumnColor2 = Color.LightBlue
    End Sub

    Public ReadOnly Property Columns() As Collection
        Get
            Return LocalColumns
        End Get
    End Property

    Public ReadOnly Property ColumnCount As Integer
        Get
            Return LocalColumns.Count
        End Get
    End Property

    Public Property ColumnColor1() As System.Drawing.Color
        Get
            Return LocalColumnColor1
        End Get
        Set(ByVal Value As System.Drawing.Color)
            LocalColumnColor1 = Value
        End Set
    End Property

    Public Property ColumnColor2() As System.Drawing.Color
        Get
            Return LocalColumnColor2
        End Get
        Set(ByVal Value As System.Drawing.Color)
            LocalColumnColor2 = Value
        End Set
    End Property

    ''' <summary>
    ''' The index is 1-based, following the Collection, and errors from reading it are suppressed
    ''' rather than thrown.
    ''' </summary>
    Default Public ReadOnly Property ColumnDate(ByVal iColumnIndex As Integer) As Date
        Get
            'error handling
            On Error Resume Next
            Dim HeaderCol As HeaderColumn
            HeaderCol = LocalColumns.Item(iColumnIndex)
            Return HeaderCol.DayDate
        End Get
    End Property

    Public ReadOnly Property ColumnInfo() As Dictionary(Of DateTime, Dictionary(Of String, Object))
        Get
            Return LocalColumnInfo
        End Get
    End Property

    Public ReadOnly Property ColumnHours(ByVal iColumnIndex As Integer) As Decimal
        Get
            'error handling
            On Error Resume Next
            Dim HeaderCol As HeaderColumn
            HeaderCol = LocalColumns.Item(iColumnIndex)
            Return HeaderCol.Hours
        End Get
    End Property

    Public Readonly Property ColumnPanel As Panel
        Get
            Return panColumns
        End Get
    End Property

    Public ReadOnly Property DateStart() As String
        Get
            Return LocalDateStart
        End Get
    End Property

    Public ReadOnly Property DateEnd() As String
        Get
            Return LocalDateEnd
        End Get
    End Property

    Public Property ShowColumns() As Boolean
        Get
            Return LocalShowColumns
        End Get
        Set(ByVal Value As Boolean)
            LocalShowColumns = Value
            For Each oColumn As HeaderColumn In LocalColumns
                oColumn.Visible = LocalShowColumns
            Next
        End Set
    End Property

    Public Property ShrinkToFit() As Boolean
        Get
            Return LocalShrinkToFit
        End Get
        Set(ByVal Value As Boolean)
            LocalShrinkToFit = Value
            ResizeColumns()
        End Set
    End Property

    Public Property SmallMode() As Boolean
        Get
            Return LocalSmallMode
        End Get
        Set(ByVal Value As Boolean)
            LocalSmallMode = Value
            If LocalSmallMode Then
                ' Narrower title panel in small mode; AbsoluteLeft adds this width to column
                ' positions.
                panTitle.Width = 125
            Else
                panTitle.Width = 175
            End If
            For Each oColumn As HeaderColumn In LocalColumns
                oColumn.SmallMode = LocalSmallMode
            Next
        End Set
    End Property

    Public ReadOnly Property TotalHours() As Decimal
        Get
            Return TotalHourSpan
        End Get
    End Property

    Public ReadOnly Property TitleLabel As Label
        Get
            Return lblTitle
        End Get
    End Property

    Public ReadOnly Property TitlePanel As Panel
        Get
            Return panTitle
        End Get
    End Property

    Public Sub AddColumn(ByVal dDate As Date, ByVal dStartTime As DateTime, ByVal dEndTime As DateTime, _
                         ByVal sHeaderText As String, ByVal sDueInText As String, ByVal sDueOutText As String)
        Dim oHeaderColumn As HeaderColumn
        oHeaderColumn = New HeaderColumn
        Dim ColInfo As Dictionary(Of String, Object)
        'vars
        oHeaderColumn.Visible = LocalShowColumns
        oHeaderColumn.SmallMode = LocalSmallMode
        oHeaderColumn.BackColor = NextColor
        With oHeaderColumn
            ' The current colour was already applied above, so this only prepares the next column:
            ' with the default colours, columns go Gainsboro, LightBlue, Gainsboro and so on.
            NextColor = IIf(NextColor = LocalColumnColor1, LocalColumnColor2, LocalColumnColor1)
            .DayDate = dDate
            .HeaderText = sHeaderText
            .DueInText = sDueInText
            .DueOutText = sDueOutText
            .ShortcutHours = Me.ShortcutHours
            ' The column derives its hours from these times, and the value read back below feeds
            ' ColumnInfo and the total.
            .SetHours(dStartTime, dEndTime)
            .Margin = New Padding(0)
            .Dock = DockStyle.Fill
            ' DateStart keeps the first added column's date and DateEnd the most recent one, both
            ' as yyyy-MM-dd text, so together they span the range only when columns are added in
            ' date order.
            If LocalDateStart = "" Then LocalDateStart = Format(dDate, "yyyy-MM-dd")
            LocalDateEnd = Format(dDate, "yyyy-MM-dd")
        End With
        ' The table starts with one column, which the first header fills, so each later header
        ' needs one more table column before it is added.
        If panColumns.Controls.Count > 0 Then panColumns.ColumnCount = panColumns.ColumnCount + 1
        panColumns.Controls.Add(oHeaderColumn)
        LocalColumns.Add(oHeaderColumn)
        'link
        AddHandler oHeaderColumn.DueInClick, AddressOf HeaderColumn_DueInClick
        AddHandler oHeaderColumn.DueOutClick, AddressOf HeaderColumn_DueOutClick
        'add to the dictionary of columns' start times, end times, hours
        ColInfo = New Dictionary(Of String, Object)
        ColInfo.Item("Hours") = oHeaderColumn.Hours
        ColInfo.Item("StartTime") = dStartTime
        ColInfo.Item("EndTime") = dEndTime
        LocalColumnInfo.Item(dDate) = ColInfo
        'update total hours
        TotalHourSpan = TotalHourSpan + oHeaderColumn.Hours
    End Sub

    ''' <summary>
    ''' Walks the columns until it reaches the given one and takes its Left within the column panel,
    ''' then adds the title panel width to get a position across the whole header. If the column is
    ''' not in the collection, the last column's Left is used.
    ''' </summary>
    Public Function AbsoluteLeft(ByRef oColumnHeader As HeaderColumn)
        'returns the column's position on the table
        Dim Position As Decimal = 0
        For Each c As HeaderColumn In LocalColumns
            Position = c.Left
            If c Is oColumnHeader Then
                Exit For
            End If
        Next
        Position = Position + panTitle.Width
        Return Position
    End Function

    Public Sub ClearColumns()
        'columns
        For x As Integer = LocalColumns.Count To 1 Step -1
            ' Disposing removes each control from the table panel; the loop walks the 1-based
            ' collection backwards.
            CType(LocalColumns.Item(x), HeaderColumn).Dispose()
        Next
        LocalColumns = New Collection
        LocalColumnInfo = New Dictionary(Of DateTime, Dictionary(Of String, Object))
        ' Back to the single starting column, which matches the check in AddColumn.
        panColumns.ColumnCount = 1
        NextColor = LocalColumnColor1
        TotalHourSpan = 0
        LocalDateStart = ""
        LocalDateEnd = ""
    End Sub

    Public Sub ResizeColumns()
        'go through all columns and resize them
        Dim Column As HeaderColumn
        Dim ColumnWidth As Decimal
        Dim TotalWidth As Decimal = 0
        For Each Column In LocalColumns
            ' Columns stop resizing themselves while the table's column styles are rebuilt.
            Column.AutoResizeDisabled = True
        Next
        With panColumns
            .Dock = IIf(ShrinkToFit, DockStyle.Fill, DockStyle.Left)
            .ColumnStyles.Clear()
            For x As Integer = 1 To LocalColumns.Count
                Column = LocalColumns.Item(x)
                If ShrinkToFit Then
                    ' Share of the total hours as a percentage: an 8-hour column out of 40 total
                    ' hours gets 20 percent of the panel width.
                    ColumnWidth = (Column.Hours / TotalHourSpan * 100)
                    .ColumnStyles.Add(New ColumnStyle(SizeType.Percent, ColumnWidth))
                Else
                    ' Fixed 30 pixels per hour: an 8-hour column is 240 pixels wide, and the panel
                    ' width is then set to the sum of all column widths.
                    ColumnWidth = Column.Hours * 30
                    .ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, ColumnWidth))
                End If
                TotalWidth = TotalWidth + ColumnWidth
            Next
            If Not ShrinkToFit Then .Width = TotalWidth
        End With
        'done adjusting total view size, finally adjust columns to new hour distribution
        For Each Column In LocalColumns
            Column.AutoResizeDisabled = True
            ' Runs only after the table widths are final, so each column lays out its contents
            ' against its new size.
            Column.ResizeAll()
        Next
    End Sub

End Class
