''' <summary>
''' Lays out a horizontal legend of coloured dots and text labels to the right of a toggle button.
''' Each AddLegend call adds one dot and one label, both tagged with a task ID. A shared NextX
''' cursor moves past every dot and label, so each new entry starts where the previous one ended.
''' ClearAll disposes the entries and moves the cursor back to the offset. HighlightItem uses the
''' tags to emphasise the pair belonging to one task, and clicking the toggle button raises
''' ToggleClick with the button's current text.
''' </summary>
Public Class Legend
    Public Event ToggleClick(ByVal value As String)

    'local variables
    Private LocalLegendCount As Integer
    Private LocalSmallMode As Boolean
    Private LocalOffsetX As Decimal
    Private LocalOffsetY As Decimal
    Private LocalLabels As New Collection
    Private LocalTasks As New Collection
    'calculated variables
    Private NextX As Decimal

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub Legend_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub butToggle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butToggle.Click
        RaiseEvent ToggleClick(butToggle.Text)
    End Sub

    '--------------------------------------------------------------------------------
    Public ReadOnly Property LegendCount() As Integer
        Get
            Return LocalLegendCount
        End Get
    End Property

    Public Property OffsetX() As Decimal
        Get
            Return LocalOffsetX
        End Get
        Set(ByVal Value As Decimal)
            LocalOffsetX = Value
            ' Only sets the cursor while nothing has placed it yet; an offset set after entries
            ' exist takes effect at the next ClearAll.
            If NextX = 0 Then NextX = LocalOffsetX
        End Set
    End Property

    Public Property SmallMode() As Boolean
        Get
            Return LocalSmallMode
        End Get
        Set(ByVal Value As Boolean)
            LocalSmallMode = Value
            If LocalSmallMode Then
                ' A maximum width of 0 leaves the width unlimited, so only the height is capped.
                ' The control is then set to that height, which AddLegend uses to centre the
                ' entries.
                Me.MaximumSize = New Size(0, 38)
            Else
                Me.MaximumSize = New Size(0, 50)
            End If
            Me.Height = Me.MaximumSize.Height
        End Set
    End Property

    Public Property ToggleValue() As String
        Get
            Return butToggle.Text
        End Get
        Set(ByVal value As String)
            butToggle.Text = value
        End Set
    End Property

    Public Sub AddLegend(ByVal iTaskID As Integer, ByVal cColor As System.Drawing.Color, ByVal sText As String)
        'make vars
        Dim tskNew As New TaskElement
        Dim lblNew As New Label
        'error trapping
        On Error Resume Next
        'size
        Dim DotSize As Decimal = IIf(LocalSmallMode, 20, 32)
        ' Centres entries vertically: at the normal height of 50 with 32-pixel dots, the top is
        ' (50 - 32) / 2 = 9.
        LocalOffsetY = (Me.Height - DotSize) / 2
        'the offset
        If NextX = 0 Then NextX = butToggle.Right + 8
        'place the TaskElement (dot)
        With tskNew
            .BaseColor = cColor
            .Top = LocalOffsetY
            .Left = NextX
            .Width = DotSize
            .Height = DotSize
            ' The same ID goes on the matching label, and HighlightItem pairs them through it.
            .Tag = iTaskID
            'advance the next offset
            NextX = .Left + .Width + 8
            'other props
            .Interactive = False
            .Visible = True
        End With
        'place the label
        With lblNew
            Dim sFont As System.Drawing.Font
            If LocalSmallMode Then
                sFont = New Font("Open Sans", 10, FontStyle.Regular)
            Else
                sFont = New Font("Open Sans", 12, FontStyle.Regular)
            End If
            Dim g As Graphics = Me.CreateGraphics
            ' Label width is the measured text plus 10 pixels, so labels of different lengths sit
            ' close together.
            Dim sTextWidth As Decimal = g.MeasureString(sText, sFont).Width
            g.Dispose()
            'other props
            .AutoSize = False
            .AutoEllipsis = True
            .Font = sFont
            .ForeColor = Drawing.Color.DimGray
            .Margin = New Windows.Forms.Padding(0)
            .Padding = New Windows.Forms.Padding(0)
            .UseMnemonic = False
            'this is the ID of the task that allows linked higlighting
            .Tag = iTaskID
            'the text
            .Text = sText
            .TextAlign = ContentAlignment.MiddleLeft
            'the offset
            .Top = LocalOffsetY
            .Left = NextX
            'size
            .Width = sTextWidth + 10
            .Height = DotSize
            'advance the next offset
            NextX = .Left + .Width + 12
        End With
        'add items to two collections
        LocalTasks.Add(tskNew)
        LocalLabels.Add(lblNew)
        'add the controls and count
        Me.Controls.Add(tskNew)
        Me.Controls.Add(lblNew)
        LocalLegendCount = LocalLegendCount + 1
    End Sub

    Public Sub ClearAll()
        'clear
        Dim x As Integer = LocalTasks.Count
        ' Disposing removes each dot from this control; both collections are walked backwards over
        ' their 1-based indexes.
        While x >= 1
            CType(LocalTasks.Item(x), TaskElement).Dispose()
            x = x - 1
        End While
        x = LocalLabels.Count
        While x >= 1
            CType(LocalLabels.Item(x), Label).Dispose()
            x = x - 1
        End While
        LocalTasks = New Collection
        LocalLabels = New Collection
        LocalLegendCount = 0
        'reset next x offset
        NextX = LocalOffsetX
    End Sub

    ''' <summary>
    ''' The matching dot gets a border and its label turns black, while every other entry is reset,
    ''' so only the entries tagged with this ID stay highlighted.
    ''' </summary>
    Public Sub HighlightItem(ByVal iTaskID As Integer)
        For Each T As TaskElement In LocalTasks
            'if the task tag = iTaskID then bordered = true
            T.Bordered = (T.Tag = iTaskID)
        Next
        For Each l As Label In LocalLabels
            'if the label tag = iTaskID then highlight it
            l.ForeColor = IIf(l.Tag = iTaskID, Drawing.Color.Black, Drawing.Color.DimGray)
        Next
    End Sub

End Class
