' Draws one task as a colored, owner-painted bar and turns its mouse, key and drag-drop input into
' Task* events that carry the element itself, so a container can handle many elements through one
' set of handlers. Most display setters store a value and call RefreshMe, which repaints
' synchronously only while AutoRefresh is on. TaskElement_Paint then reads the Local* fields and
' draws, in order, the progress hatch, edges, icons, flag corners, two text rows, border and fade
' overlay. CompletedRatio is derived when CompletedHours or HiddenHours is set, so Hours must be
' assigned before either. Load measures the fonts that the text layout depends on, and the
' constructor seeds flag positions 1 and 2, which Paint reads unconditionally.
Imports System.Drawing.Drawing2D
Imports System.Threading

''' <summary>
''' Every input handler below checks LocalInteractive first, so a non-interactive element raises no
''' events, does not highlight and ignores drops.
''' </summary>
Public Class TaskElement

    ' run time level variables
    Private CompletedRatio As Decimal
    ''' <summary>
    ''' Highlight color shown while the pointer is over the element or while it stays bordered; the
    ''' BaseColor setter recomputes it.
    ''' </summary>
    Private LighterColor As Color
    Private DarkerColor As Color
    Private FadedColor As System.Drawing.Color
    Private MouseInside As Boolean
    ''' <summary>
    ''' Mouse-down time and X position; Me_MouseMove uses them to delay the start of a drag by 100
    ''' ms and to record where in the element the drag was grabbed.
    ''' </summary>
    Private MouseDownDateTime As Date
    Private MouseDownX As Integer
    Private Text1Font As Font
    Private Text2Font As Font
    ''' <summary>
    ''' Pixel heights of a capital X in each font, measured on Load; Paint stacks the icons and both
    ''' text rows upward from the bottom edge using these, so they are zero until Load has run.
    ''' </summary>
    Private Text1Height As Integer
    Private Text2Height As Integer
    Private MyThread As Thread

    ' pre-open time variables
    Private LocalAutoRefresh As Boolean = True
    Private LocalBaseColor As Color
    Private LocalBevelRight As Boolean
    Private LocalBordered As Boolean
    Private LocalBordered2 As Boolean
    Private LocalNotes As String
    Private LocalCompleted As Boolean
    Private LocalCompletedHours As Decimal
    Private LocalFaded As Boolean
    Private LocalFastTrack As Boolean
    ''' <summary>
    ''' Per-position flag data keyed by a position byte. The constructor adds keys 1 and 2; reading
    ''' any other key throws KeyNotFoundException until a setter has added it.
    ''' </summary>
    Private LocalFlagID As New Dictionary(Of Byte, Integer)
    Private LocalFlagColor As New Dictionary(Of Byte, Color)
    Private LocalFlagText As New Dictionary(Of Byte, String)
    Private LocalFlagDateTime As New Dictionary(Of Byte, DateTime)
    Private LocalHiddenHours As Decimal
    Private LocalIcon As String
    Private LocalInteractive As Boolean
    Private LocalIsReversed As Boolean
    Private LocalIsShrunk As Boolean
    Private LocalOverhang As Boolean
    Private LocalText1 As String
    Private LocalText2 As String
    Private LocalTimeRecording As Boolean
    Private LocalTimeRecorded As Boolean
    Private LocalVehicle As String

    ' run time level variables
    Private _ActualHours As Decimal
    Private _FixedHours As Boolean
    Private _ClaimableHours As Decimal
    Private _DayDate As DateTime
    Private _DragDropDisabled As Boolean
    ''' <summary>
    ''' Horizontal grab offset captured when a drag starts, published for whoever handles TaskDrop.
    ''' </summary>
    Private _DragOffsetX As Decimal
    Private _EntitledHours As Decimal
    Private _ExpectedHours As Decimal
    Private _HiddenHoursBefore As Decimal
    Private _HideFlags As Boolean
    Private _HideIcons As Boolean
    Private _HideNotesIndicator As Boolean
    Private _Highlighted As Boolean
    Private _Hours As Decimal
    Private _HoursVisible As Decimal
    Private _ID As Integer
    Private _Index As Integer
    Private _IsAdministrative As Boolean
    Private _IsSyncJob As Boolean
    Private _JobID As Integer
    Private _Overrun As Boolean
    Private _ParentID As Integer
    Private _ParentTaskID As Integer
    Private _Pos As Decimal
    Private _Rego As String
    Private _TaskID As Integer

    ' route events
    Public Event TaskClick(ByVal SourceTaskElement As TaskElement, ByVal e As EventArgs)
    Public Event TaskDrop(ByVal SourceTaskElement As TaskElement, ByVal TargetTaskElement As TaskElement, ByVal e As System.Windows.Forms.DragEventArgs)
    Public Event TaskDoubleClick(ByVal SourceTaskElement As TaskElement, ByVal e As EventArgs)
    Public Event TaskGotFocus(ByVal SourceTaskElement As TaskElement, ByVal e As EventArgs)
    Public Event TaskMouseDown(ByVal SourceTaskElement As TaskElement, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event TaskMouseEnter(ByVal SourceTaskElement As TaskElement, ByVal e As System.EventArgs)
    Public Event TaskMouseLeave(ByVal SourceTaskElement As TaskElement, ByVal e As System.EventArgs)
    Public Event TaskMouseMove(ByVal SourceTaskElement As TaskElement, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event TaskMouseUp(ByVal SourceTaskElement As TaskElement, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event TaskKeyDown(ByVal SourceTaskElement As TaskElement, ByVal e As KeyEventArgs)

    Private Sub TaskElement_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' size fonts
        Dim g As Graphics = Me.CreateGraphics
        ' Each font is measured once per load with a temporary Graphics. MeasureString returns a
        ' Single, which VB rounds when it is assigned to the Integer heights.
        Me.Text1Font = New Font("Arial Narrow", 8)
        Me.Text1Height = g.MeasureString("X", Me.Text1Font).Height
        Me.Text2Font = New Font("Arial Narrow", 7)
        Me.Text2Height = g.MeasureString("X", Me.Text2Font).Height
        g.Dispose()

    End Sub

    Private Sub Me_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click

        ' Click is not wired to child controls in AddControlHandlers, so only clicks on the
        ' element's own surface reach this handler.
        If Me.LocalInteractive Then RaiseEvent TaskClick(Me, e)

    End Sub

    Private Sub Me_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DoubleClick

        If Me.LocalInteractive Then RaiseEvent TaskDoubleClick(Me, e)

    End Sub

    Private Sub Me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        If Me.LocalInteractive Then RaiseEvent TaskKeyDown(Me, e)

    End Sub

    Private Sub Me_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown

        ' Records when and where the press happened before raising the event, so Me_MouseMove can
        ' tell a press-and-drag from a click.
        If Me.LocalInteractive Then
            Me.MouseDownDateTime = Now
            Me.MouseDownX = e.X
            RaiseEvent TaskMouseDown(Me, e)
        End If

    End Sub

    Private Sub Me_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseEnter

        If Me.LocalInteractive Then
            Me.MouseInside = True
            ' Highlighted is set directly and then applied, because the Highlighted setter does
            ' not recolor anything itself.
            Me.Highlighted = True
            Me.UpdateBackColor()
            RaiseEvent TaskMouseEnter(Me, e)
        End If

    End Sub

    Private Sub Me_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave

        If Me.LocalInteractive Then
            Me.MouseInside = False
            ' A bordered element keeps its highlight after the pointer leaves; the Bordered setter
            ' clears it once the border is removed.
            If Not Me.LocalBordered Then
                Me.Highlighted = False
                Me.UpdateBackColor()
            End If
            RaiseEvent TaskMouseLeave(Me, e)
        End If

    End Sub

    Private Sub Me_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove

        If Me.LocalInteractive Then
            RaiseEvent TaskMouseMove(Me, e)
            ' A drag starts only while the left button is held and the modifier state is not
            ' exactly Ctrl. Ctrl alone suppresses the drag, while Ctrl+Shift does not.
            If e.Button = MouseButtons.Left And (Control.ModifierKeys <> Keys.Control) Then
                ' At least 100 ms must pass after mouse-down. For a press at t=0 ms, a move at 50
                ' ms is ignored and a move at 150 ms starts the drag, so a quick click with slight
                ' movement does not drag.
                If Me.MouseDownDateTime < Now.AddMilliseconds(-100) Then
                    ' An overhanging element reports offset 0 wherever it was grabbed. IIf returns
                    ' Object, which is converted here to Decimal.
                    Me.DragOffsetX = IIf(Me.Overhang, 0, Me.MouseDownX)
                    ' Do drag drop
                    Me.Visible = False
                    ' Hiding the element and pumping messages first lets the gap appear before
                    ' DoDragDrop, which blocks until the drop or cancel finishes. The element
                    ' becomes visible again afterward whether or not it was dropped.
                    Application.DoEvents()
                    Me.DoDragDrop(Me, Windows.Forms.DragDropEffects.Move)
                    Me.Visible = True
                End If
            End If
        End If

    End Sub

    Private Sub Me_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus

        If Me.LocalInteractive Then RaiseEvent TaskGotFocus(Me, e)

    End Sub

    Private Sub Me_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp

        If Me.LocalInteractive Then RaiseEvent TaskMouseUp(Me, e)

    End Sub

    Private Sub Me_TaskDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragDrop

        ' A disabled element ignores the drop here; Me_DragEnter has already set Effect to None in
        ' that case.
        If Not Me.LocalInteractive Or Me.DragDropDisabled Then Exit Sub

        ' is TaskElement dragged?
        If e.Data.GetDataPresent("MisaRo.TaskElement") Then
            ' The format name must match the one DoDragDrop stores the dragged element under,
            ' which for a plain object is its full type name. BackColor reverts to the base color
            ' to undo DragEnter's white, ignoring any highlight.
            Me.BackColor = Me.LocalBaseColor
            Dim TaskElementDragged As TaskElement = e.Data.GetData("MisaRo.TaskElement")
            ' The source is the dragged element and the target is this element receiving the drop.
            RaiseEvent TaskDrop(TaskElementDragged, Me, e)
            ' Adds a null entry to the drag data only after the event, so any TaskDrop handlers
            ' have already run, because RaiseEvent is synchronous.
            e.Data.SetData("System.Null", Nothing)
        End If

    End Sub

    Public Property ActualHours() As Decimal
        Get
            ActualHours = Me._ActualHours
        End Get
        Set(ByVal Value As Decimal)
            Me._ActualHours = Value
        End Set
    End Property

    ''' <summary>
    ''' The property is exposed as Decimal over a Boolean field. Setting any nonzero value enables
    ''' it and zero disables it; under VB conversion rules, reading returns -1 for True and 0 for
    ''' False.
    ''' </summary>
    Public Property AutoRefresh() As Decimal
        Get
            AutoRefresh = Me.LocalAutoRefresh
        End Get
        Set(ByVal Value As Decimal)
            Me.LocalAutoRefresh = CType(Value, Boolean)
            ' Turning it on repaints at once, so callers can switch it off, set many properties
            ' and then switch it on for a single repaint.
            If Me.LocalAutoRefresh Then Me.RefreshMe()
        End Set
    End Property

    Public Property FixedHours() As Boolean
        Get
            FixedHours = Me._FixedHours
        End Get
        Set(ByVal Value As Boolean)
            Me._FixedHours = Value
        End Set
    End Property

    Public Property BaseColor() As Color
        Get
            BaseColor = Me.LocalBaseColor
        End Get
        Set(ByVal Value As Color)
            Me.LocalBaseColor = Value
            ' Light with 0.8 gives the highlight color that UpdateBackColor uses. Both derived
            ' colors are recomputed on every set, so the highlight always follows the current
            ' base.
            Me.LighterColor = ControlPaint.Light(Me.LocalBaseColor, 0.8)
            Me.DarkerColor = ControlPaint.Dark(Me.LocalBaseColor, 0.05)
            Me.UpdateBackColor()
        End Set
    End Property

    Public Property BevelRight() As Boolean
        Get
            BevelRight = Me.LocalBevelRight
        End Get
        Set(ByVal Value As Boolean)
            Me.LocalBevelRight = Value
            Me.RefreshMe()
        End Set
    End Property

    Public Property Bordered() As Boolean
        Get
            Bordered = Me.LocalBordered
        End Get
        Set(ByVal Value As Boolean)
            Me.LocalBordered = Value
            ' Removing the border drops a highlight that Me_MouseLeave left in place, but only if
            ' the pointer has already left; otherwise the next MouseLeave clears it.
            If Not Me.LocalBordered And Not Me.MouseInside Then
                Me.Highlighted = False
                Me.UpdateBackColor()
            End If
            Me.RefreshMe()
        End Set
    End Property

    Public Property Bordered2() As Boolean
        Get
            Bordered2 = Me.LocalBordered2
        End Get
        Set(ByVal Value As Boolean)
            Me.LocalBordered2 = Value
            Me.RefreshMe()
        End Set
    End Property

    Public Property ClaimableHours() As Decimal
        Get
            ClaimableHours = Me._ClaimableHours
        End Get
        Set(ByVal Value As Decimal)
            Me._ClaimableHours = Value
        End Set
    End Property

    Public Property Completed() As Boolean
        Get
            Completed = Me.LocalCompleted
        End Get
        Set(ByVal Value As Boolean)
            Me.LocalCompleted = Value
            ' UpdateIcon assigns Icon, whose setter repaints only when the icon name actually
            ' changes.
            Me.UpdateIcon()
        End Set
    End Property

    Public Property CompletedHours() As Decimal
        Get
            CompletedHours = Me.LocalCompletedHours
        End Get
        Set(ByVal Value As Decimal)
            Me.LocalCompletedHours = Value
            ' The ratio is computed here, not in Paint: the hours beyond the hidden part, divided
            ' by Hours and clamped to 0..1. With Hours 4 and HiddenHours 2, CompletedHours 5 gives
            ' (5-2)/4 = 0.75, 7 gives 1.25, clamped to 1, and 2 or less gives 0. Hours must be
            ' nonzero whenever completed exceeds hidden. Changing Hours later leaves the ratio
            ' stale until CompletedHours or HiddenHours is set again.
            If Me.LocalCompletedHours > Me.HiddenHours Then
                Me.CompletedRatio = (Me.LocalCompletedHours - Me.HiddenHours) / Me.Hours
                If Me.CompletedRatio > 1 Then Me.CompletedRatio = 1
                If Me.CompletedRatio < 0 Then Me.CompletedRatio = 0
            Else
                Me.CompletedRatio = 0
            End If
            Me.RefreshMe()
        End Set
    End Property

    Public Property DayDate() As Date
        Get
            DayDate = Me._DayDate
        End Get
        Set(ByVal Value As Date)
            Me._DayDate = Value
        End Set
    End Property

    Public Property DragDropDisabled() As Boolean
        Get
            DragDropDisabled = Me._DragDropDisabled
        End Get
        Set(ByVal Value As Boolean)
            Me._DragDropDisabled = Value
        End Set
    End Property

    Public Property DragOffsetX() As Decimal
        Get
            DragOffsetX = Me._DragOffsetX
        End Get
        Set(ByVal Value As Decimal)
            Me._DragOffsetX = Value
        End Set
    End Property

    Public Property EntitledHours() As Decimal
        Get
            Return Me._EntitledHours
        End Get
        Set(ByVal Value As Decimal)
            Me._EntitledHours = Value
        End Set
    End Property

    Public Property ExpectedHours() As Decimal
        Get
            Return Me._ExpectedHours
        End Get
        Set(ByVal Value As Decimal)
            Me._ExpectedHours = Value
        End Set
    End Property

    Public Property Faded() As Boolean
        Get
            Return Me.LocalFaded
        End Get
        Set(ByVal Value As Boolean)
            Me.LocalFaded = Value
            Me.RefreshMe()
        End Set
    End Property

    Public Property FastTrack() As Boolean
        Get
            Return Me.LocalFastTrack
        End Get
        Set(ByVal Value As Boolean)
            Me.LocalFastTrack = Value
            Me.RefreshMe()
        End Set
    End Property

    Default Public Property FlagID(ByVal bPosition As Byte) As Integer
        Get
            ' This is the default property, so element(1) reads FlagID for position 1.
            Return Me.LocalFlagID.Item(bPosition)
        End Get
        Set(ByVal Value As Integer)
            ' Assigning through Item adds the key if it is absent, so setting a new position
            ' creates it.
            Me.LocalFlagID.Item(bPosition) = Value
        End Set
    End Property

    Public Property FlagColor(ByVal bPosition As Byte) As Color
        Get
            Return Me.LocalFlagColor.Item(bPosition)
        End Get
        Set(ByVal Value As Color)
            Me.LocalFlagColor.Item(bPosition) = Value
            Me.RefreshMe()
        End Set
    End Property

    Public Property FlagText(ByVal bPosition As Byte) As String
        Get
            Return Me.LocalFlagText.Item(bPosition)
        End Get
        Set(ByVal Value As String)
            Me.LocalFlagText.Item(bPosition) = Value
            Me.RefreshMe()
        End Set
    End Property

    Public Property FlagDateTime(ByVal bPosition As Byte) As DateTime
        Get
            Return Me.LocalFlagDateTime.Item(bPosition)
        End Get
        Set(ByVal Value As DateTime)
            Me.LocalFlagDateTime.Item(bPosition) = Value
            Me.RefreshMe()
        End Set
    End Property

    Public Property HiddenHours() As Decimal
        Get
            HiddenHours = Me.LocalHiddenHours
        End Get
        Set(ByVal Value As Decimal)
            Me.LocalHiddenHours = Value
            ' Reassigning CompletedHours to its own value reruns the ratio calculation against the
            ' new hidden hours and repaints.
            Me.CompletedHours = Me.LocalCompletedHours
        End Set
    End Property

    Public Property HiddenHoursBefore() As Decimal
        Get
            HiddenHoursBefore = Me._HiddenHoursBefore
        End Get
        Set(ByVal Value As Decimal)
            Me._HiddenHoursBefore = Value
        End Set
    End Property

    Public Property HideFlags() As Boolean
        Get
            HideFlags = Me._HideFlags
        End Get
        Set(ByVal Value As Boolean)
            Me._HideFlags = Value
        End Set
    End Property

    Public Property HideIcons() As Boolean
        Get
            HideIcons = Me._HideIcons
        End Get
        Set(ByVal Value As Boolean)
            Me._HideIcons = Value
        End Set
    End Property

    Public Property HideNotesIndicator() As Boolean
        Get
            HideNotesIndicator = Me._HideNotesIndicator
        End Get
        Set(ByVal Value As Boolean)
            Me._HideNotesIndicator = Value
        End Set
    End Property

    Public Property Highlighted() As Boolean
        Get
            Highlighted = Me._Highlighted
        End Get
        Set(ByVal Value As Boolean)
            ' Only stores the flag. BackColor changes when UpdateBackColor next runs, which
            ' happens on the mouse enter and leave, Bordered, BaseColor and DragLeave paths.
            Me._Highlighted = Value
        End Set
    End Property

    Public Property Hours() As Decimal
        Get
            Hours = Me._Hours
        End Get
        Set(ByVal Value As Decimal)
            Me._Hours = Value
        End Set
    End Property

    Public Property HoursVisible() As Decimal
        Get
            HoursVisible = Me._HoursVisible
        End Get
        Set(ByVal Value As Decimal)
            Me._HoursVisible = Value
        End Set
    End Property

    Public Property Icon() As String
        Get
            Icon = Me.LocalIcon
        End Get
        Set(ByVal Value As String)
            ' VB's <> treats Nothing and an empty string as equal, so switching between them does
            ' not repaint.
            If Me.LocalIcon <> Value Then
                Me.LocalIcon = Value
                Me.RefreshMe()
            End If
        End Set
    End Property

    Public Property ID() As Integer
        Get
            ID = Me._ID
        End Get
        Set(ByVal Value As Integer)
            Me._ID = Value
        End Set
    End Property

    Public Property Index() As Integer
        Get
            Index = Me._Index
        End Get
        Set(ByVal Value As Integer)
            Me._Index = Value
        End Set
    End Property

    Public Property Interactive() As Boolean
        Get
            Interactive = Me.LocalInteractive
        End Get
        Set(ByVal Value As Boolean)
            Me.LocalInteractive = Value
            ' AllowDrop follows Interactive, so a non-interactive element receives no drag events
            ' at all.
            Me.AllowDrop = Me.LocalInteractive
        End Set
    End Property

    Public Property IsAdministrative() As Boolean
        Get
            IsAdministrative = Me._IsAdministrative
        End Get
        Set(ByVal Value As Boolean)
            Me._IsAdministrative = Value
        End Set
    End Property

    Public Property IsReversed() As Boolean
        Get
            IsReversed = Me.LocalIsReversed
        End Get
        Set(ByVal Value As Boolean)
            Me.LocalIsReversed = Value
            Me.RefreshMe()
        End Set
    End Property


    Public Property IsSyncJob() As Boolean
        Get
            IsSyncJob = Me._IsSyncJob
        End Get
        Set(ByVal Value As Boolean)
            Me._IsSyncJob = Value
        End Set
    End Property


    Public Property IsShrunk() As Boolean
        Get
            IsShrunk = Me.LocalIsShrunk
        End Get
        Set(ByVal Value As Boolean)
            Me.LocalIsShrunk = Value
            Me.RefreshMe()
        End Set
    End Property

    Public Property JobID() As Integer
        Get
            JobID = Me._JobID
        End Get
        Set(ByVal Value As Integer)
            Me._JobID = Value
        End Set
    End Property

    Public Property Notes() As String
        Get
            Notes = Me.LocalNotes
        End Get
        Set(ByVal Value As String)
            Me.LocalNotes = Value
            Me.RefreshMe()
        End Set
    End Property

    Public Property Overhang() As Boolean
        Get
            Return Me.LocalOverhang
        End Get
        Set(ByVal Value As Boolean)
            Me.LocalOverhang = Value
            Me.RefreshMe()
        End Set
    End Property

    Public Property Overrun() As Boolean
        Get
            Overrun = Me._Overrun
        End Get
        Set(ByVal Value As Boolean)
            Me._Overrun = Value
        End Set
    End Property

    Public Property ParentID() As Integer
        Get
            ParentID = Me._ParentID
        End Get
        Set(ByVal Value As Integer)
            Me._ParentID = Value
        End Set
    End Property

    Public Property ParentTaskID() As Integer
        Get
            ParentTaskID = Me._ParentTaskID
        End Get
        Set(ByVal Value As Integer)
            Me._ParentTaskID = Value
        End Set
    End Property


    Public ReadOnly Property PercentageCompleted() As Decimal
        Get
            ' A CompletedRatio of 0.75 yields 75.0. The ratio is already clamped, so the result
            ' stays within 0 to 100, and Math.Round on Decimal rounds a midpoint to even.
            Return Math.Round(Me.CompletedRatio * 100, 1)
        End Get
    End Property


    Public Property Pos() As Decimal
        Get
            Pos = Me._Pos
        End Get
        Set(ByVal Value As Decimal)
            Me._Pos = Value
        End Set
    End Property

    Public Property Rego() As String
        Get
            Rego = Me._Rego
        End Get
        Set(ByVal Value As String)
            Me._Rego = Value
        End Set
    End Property

    Public Property TaskID() As Integer
        Get
            TaskID = Me._TaskID
        End Get
        Set(ByVal Value As Integer)
            Me._TaskID = Value
        End Set
    End Property


    Public Property Text1() As String
        Get
            Text1 = Me.LocalText1
        End Get
        Set(ByVal Value As String)
            Me.LocalText1 = Value
            Me.RefreshMe()
        End Set
    End Property


    Public Property Text2() As String
        Get
            Text2 = Me.LocalText2
        End Get
        Set(ByVal Value As String)
            Me.LocalText2 = Value
            Me.RefreshMe()
        End Set
    End Property

    Public Property TimeRecording() As Boolean
        Get
            TimeRecording = Me.LocalTimeRecording
        End Get
        Set(ByVal Value As Boolean)
            Me.LocalTimeRecording = Value
            Me.UpdateIcon()
        End Set
    End Property


    Public Property TimeRecorded() As Boolean
        Get
            TimeRecorded = Me.LocalTimeRecorded
        End Get
        Set(ByVal Value As Boolean)
            Me.LocalTimeRecorded = Value
            Me.UpdateIcon()
        End Set
    End Property

    Private Sub Me_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragEnter

        If Not Me.LocalInteractive Then Exit Sub

        ' is TaskElement dragged?
        If Not Me.DragDropDisabled And e.Data.GetDataPresent("MisaRo.TaskElement") Then

            ' dragging into self?
            Dim TaskElementDragged As TaskElement = e.Data.GetData("MisaRo.TaskElement")
            ' An element cannot be its own drop target. Effect None shows the no-drop cursor, and
            ' DragDrop does not fire here.
            If TaskElementDragged Is Me Then
                e.Effect = DragDropEffects.None
                Exit Sub
            End If

            e.Effect = DragDropEffects.Move
            ' White marks the current drop target until DragLeave or DragDrop restores the color.
            Me.BackColor = Color.White

        Else

            e.Effect = DragDropEffects.None

        End If

    End Sub

    Private Sub Me_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DragLeave

        ' Restores the base or highlight color after DragEnter's white.
        If Me.LocalInteractive Then Me.UpdateBackColor()

    End Sub

    Public Sub Flash()

        ' Runs synchronously on the caller's thread and blocks it for about 1.2 seconds.
        DoFlash()

    End Sub


    ''' <summary>
    ''' Draws six rectangle outlines straight onto the control, alternating white and black with a
    ''' 200 ms pause after each, so the last outline is black. It stays visible until the next
    ''' repaint.
    ''' </summary>
    Private Sub DoFlash()
        Dim g As Graphics = Me.CreateGraphics
        Dim Pen As Pen = New Pen(Color.White, 2)
        Dim PaneLeft As Integer = Me.Width
        Dim PaneTop As Integer = Me.Height
        Dim PaneWidth As Integer
        Dim PaneHeight As Integer
        ' The 2 px pen is centered on its path, so a 1 px offset with size Width-2 by Height-2
        ' keeps the stroke inside the control. For a 100 by 30 element, the path runs from (1,1)
        ' to (99,29).
        Dim PenMargin As Integer = Pen.Width / 2
        Dim NextColor As Byte = 0
        Dim Flashes As Byte = 0

        PaneWidth = PaneLeft - Pen.Width
        PaneHeight = PaneTop - Pen.Width

        ' Flashes counts up to 6, and NextColor toggles so that passes 1, 3 and 5 draw white and
        ' passes 2, 4 and 6 draw black.
        While Flashes <> 6

            If NextColor = 0 Then
                Pen.Color = Color.White
                NextColor = 1
            Else
                Pen.Color = Color.Black
                NextColor = 0
            End If

            g.DrawRectangle(Pen, PenMargin, PenMargin, PaneWidth, PaneHeight)
            Flashes += 1

            ' sleep for 200ms
            Thread.Sleep(200)

        End While
        Pen.Dispose()
        g.Dispose()

    End Sub

    Private Sub UpdateBackColor()

        ' The only place that maps Highlighted to BackColor. Paint's progress hatch derives from
        ' BackColor, while the edges use LocalBaseColor, so only the hatch follows the highlight.
        If Me.Highlighted Then
            Me.BackColor = Me.LighterColor
        Else
            Me.BackColor = Me.LocalBaseColor
        End If

    End Sub

    Private Sub TaskElement_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        ' A failing drawing step is skipped and painting continues with the next statement. For
        ' example, an icon name with no matching resource leaves the rest of the element drawn.
        On Error Resume Next
        Dim g As Graphics = e.Graphics
        Dim PaneLeft As Integer = Me.Width
        Dim PaneTop As Integer = Me.Height
        Dim PaneBottom As Integer = Me.Height
        Dim PaneWidth As Integer
        Dim PaneHeight As Integer
        Dim PenMargin As Integer
        Dim PenWidth As Integer
        Dim Pen As Pen
        Dim Brush As Brush
        Dim Point1 As Point
        Dim Point2 As Point
        Dim PointArray(2) As Point

        ' fill completed ratio
        If Me.LocalCompletedHours > 0 Then
            ' The progress hatch covers the top half plus one pixel, with its width scaled by
            ' CompletedRatio. Width 120, Height 30 and ratio 0.75 give 90 by 16, drawn from x=1 as
            ' 89 wide. It is painted first, so the edges, icons and text lie over it.
            PaneWidth = Me.Width * Me.CompletedRatio
            PaneHeight = CInt(PaneTop / 2 + 1)
            Brush = New HatchBrush(HatchStyle.Percent20, ColorMix(Me.BackColor, Color.Black, 0.3), Color.Transparent)
            g.FillRectangle(Brush, 1, 0, PaneWidth - 1, PaneHeight)
        End If

        ' draw borders
        If Not (Me.LocalBordered Or Me.LocalBordered2) Then

            ' Edges are drawn only when neither border style is on, because the bordered outline
            ' replaces them. Their ColorMix tints come from LocalBaseColor, so they ignore the
            ' highlight.
            PaneHeight = PaneTop
            PaneWidth = PaneLeft

            ' right
            If Me.LocalBevelRight Then
                Brush = New LinearGradientBrush(New Point(0, 0), New Point(0, PaneHeight), ColorMix(Me.LocalBaseColor, Color.Black, 0.05), ColorMix(Me.LocalBaseColor, Color.Black, 0.25))
                Pen = New Pen(Brush, 1)
                ' The pen is 1 px wide, so the right edge falls on the last pixel column, x =
                ' Width-1, shading vertically through the gradient.
                Point1 = New Point(PaneLeft - Pen.Width, 0)
                Point2 = New Point(PaneLeft - Pen.Width, PaneHeight)
                g.DrawLine(Pen, Point1, Point2)
            End If

            ' bottom
            Brush = New SolidBrush(ColorMix(Me.LocalBaseColor, Color.Black, 0.25))
            Pen = New Pen(Brush, 1)
            Point1 = New Point(0, PaneTop - Pen.Width)
            Point2 = New Point(PaneWidth, PaneTop - Pen.Width)
            g.DrawLine(Pen, Point1, Point2)

            ' top
            Brush = New SolidBrush(ColorMix(Me.LocalBaseColor, Color.White, 0.25))
            Pen = New Pen(Brush, 1)
            Point1 = New Point(0, 0)
            Point2 = New Point(PaneWidth, 0)
            g.DrawLine(Pen, Point1, Point2)

            ' left
            If Not Me.LocalOverhang Then
                ' The left edge reuses the top pen and is left out for overhanging elements,
                ' leaving that side open.
                Point1 = New Point(0, 0)
                Point2 = New Point(0, PaneHeight)
                g.DrawLine(Pen, Point1, Point2)
            End If

        End If

        ' draw shrunk icons
        If Me.LocalIsShrunk Then
            ' Tiles the image down the right edge from y=1, one image height apart, until a tile
            ' would start at or below the bottom edge; the last tile may be clipped.
            Dim img As Image = My.Resources.task_shrunk
            Dim p As New Point(PaneLeft - img.Width - 1, 1)
            While p.Y < PaneTop
                g.DrawImage(img, p)
                p = New Point(p.X, p.Y + img.Height)
            End While
        End If

        ' draw top-right-corner triangle
        If Me.LocalFlagText(1) <> "" And Not Me.HideFlags Then
            ' A 12 px triangle in the top-right corner in flag 1's color, drawn only while flag 1
            ' has text. Reading keys 1 and 2 relies on the constructor having added them.
            PointArray(0) = New Point(PaneLeft - 12, 0)
            PointArray(1) = New Point(PaneLeft, 0)
            PointArray(2) = New Point(PaneLeft, 12)
            g.FillPolygon(New SolidBrush(Me.LocalFlagColor(1)), PointArray)
        End If

        ' draw bottom-right-corner triangle
        If Me.LocalFlagText(2) <> "" And Not Me.HideFlags Then
            ' The same 12 px triangle in the bottom-right corner, in flag 2's color and keyed on
            ' flag 2's text.
            PointArray(0) = New Point(PaneLeft - 12, PaneTop)
            PointArray(1) = New Point(PaneLeft, PaneTop)
            PointArray(2) = New Point(PaneLeft, PaneTop - 12)
            g.FillPolygon(New SolidBrush(Me.LocalFlagColor(2)), PointArray)
        End If

        ' draw icon
        If Me.LocalIcon <> "" And Not Me.HideIcons Then
            ' The icon name is a resource key, such as the ones UpdateIcon assigns, and the image
            ' is drawn unscaled at the top-left corner.
            Dim img As Image = My.Resources.ResourceManager.GetObject(Me.LocalIcon)
            g.DrawImage(img, New Point(0, 0))
        End If

        ' draw fast track
        If Me.LocalFastTrack And Not Me.HideIcons Then
            ' The fast-track image sits at x=3, bottom-aligned with the text-1 row. Text 1 is
            ' indented past it.
            Dim img As Image = My.Resources.fasttrack
            PaneHeight = PaneBottom - Me.Text2Height - img.Height - 3
            g.DrawImage(img, New Point(3, PaneHeight))
        End If

        ' draw reversed
        If Me.LocalIsReversed And Not Me.HideIcons Then
            ' The reversed image sits at x=3, 5 px above the bottom edge on the text-2 row. Text 2
            ' is indented past it.
            Dim img As Image = My.Resources.reversed
            PaneHeight = PaneBottom - img.Height - 5
            g.DrawImage(img, New Point(3, PaneHeight))
        End If

        ' draw text 1
        If Me.LocalText1 <> "" Then
            ' Rows stack up from the bottom using the Load measurements. With Height 40,
            ' Text1Height 14 and Text2Height 12, text 1 starts at y = 40-12-14-3 = 11 and text 2
            ' at y = 40-12-4 = 24. IIf evaluates both branches, so the fasttrack resource is read
            ' even when it is not used.
            PaneHeight = PaneBottom - Me.Text2Height - Me.Text1Height - 3
            PenMargin = 3 + IIf(Me.LocalFastTrack, My.Resources.fasttrack.Width - 1, 0)
            g.DrawString(Me.LocalText1, Me.Text1Font, Brushes.Black, PenMargin, PaneHeight)
        End If

        ' draw text 2
        If Me.LocalText2 <> "" And Not Me.LocalOverhang Then
            ' Overhanging elements show only text 1.
            PaneHeight = PaneBottom - Me.Text2Height - 4
            PenMargin = 3 + IIf(Me.LocalIsReversed, My.Resources.reversed.Width - 1, 0)
            g.DrawString(Me.LocalText2, Me.Text2Font, Brushes.Black, PenMargin, PaneHeight)
        End If

        ' draw notes indicator
        If Me.LocalNotes <> "" And Not Me.HideNotesIndicator Then
            Dim img As Image = My.Resources.task_notes
            ' The notes marker sits 9 px in from the right edge and is vertically centered.
            Dim p As New Point(PaneLeft - 9, Me.Height / 2 - (img.Height / 2))
            g.DrawImage(img, p)
        End If

        ' draw bordered
        If Me.LocalBordered Or Me.LocalBordered2 Then
            ' Bordered2 draws the same 2 px black outline but dashed, and it takes precedence when
            ' both are set. The inset arithmetic matches DoFlash, so the stroke stays inside the
            ' control.
            If Me.LocalBordered2 Then
                Pen = New Pen(Color.Black, 2)
                Pen.DashStyle = DashStyle.Dash
            Else
                Pen = New Pen(Color.Black, 2)
            End If
            PenMargin = Pen.Width / 2
            PenWidth = Pen.Width / 2
            PaneWidth = PaneLeft - Pen.Width
            PaneHeight = PaneTop - Pen.Width
            g.DrawRectangle(Pen, PenMargin, PenWidth, PaneWidth, PaneHeight)
        End If

        ' draw faded
        If Me.LocalFaded Then
            ' Drawn last, so a half-transparent white wash (alpha 125 of 255) lightens everything
            ' painted before it, including the border and text.
            Me.FadedColor = Color.FromArgb(125, Color.White)
            g.FillRectangle(New SolidBrush(Me.FadedColor), Me.ClientRectangle)
        End If

    End Sub

    ''' <summary>
    ''' Picks one status icon by priority: completed, then recording, then recorded, else none. For
    ''' example, with Completed and TimeRecording both true, the element shows task_completed.
    ''' </summary>
    Private Sub UpdateIcon()

        If Me.LocalCompleted Then
            Me.Icon = "task_completed"
        ElseIf Me.LocalTimeRecording Then
            Me.Icon = "task_recording"
        ElseIf Me.LocalTimeRecorded Then
            Me.Icon = "task_recorded"
        Else
            Me.Icon = Nothing
        End If

    End Sub

    Private Sub RefreshMe()

        ' Refresh invalidates and repaints immediately, so while AutoRefresh is on, each setter
        ' that calls this costs a full Paint.
        If Me.LocalAutoRefresh Then Me.Refresh()

    End Sub

    Public Sub New()

        ' initialize
        MyBase.New()
        InitializeComponent()

        ' set flag defaults
        Dim bPosition As Byte
        ' Seeds positions 1 and 2, which Paint reads. Nothing becomes 0, Color.Empty and
        ' DateTime.MinValue, and the empty text keeps both flag triangles hidden.
        For bPosition = 1 To 2
            Me.LocalFlagID.Item(bPosition) = Nothing
            Me.LocalFlagColor.Item(bPosition) = Nothing
            Me.LocalFlagText.Item(bPosition) = ""
            Me.LocalFlagDateTime.Item(bPosition) = Nothing
        Next

        ' initial defaults
        Me.LocalBevelRight = True
        ' Sets the field directly, so the Interactive setter's AllowDrop update does not run here.
        Me.LocalInteractive = True
        Me.LocalOverhang = False

        ' add the mouse, drag and double-click handlers to all controls that are directly or indirectly
        ' contained in Me
        AddControlHandlers(Me)

    End Sub


    ''' <summary>
    ''' Walks the child control tree depth-first and routes each child's double-click, drag and
    ''' mouse events to this element's handlers. Those handlers act on Me rather than the sender, so
    ''' input on a child counts as input on the element. Forwarded MouseEventArgs keep the child's
    ''' coordinates, so MouseDownX is then relative to that child. Click, KeyDown and GotFocus are
    ''' not forwarded. Children added after construction are not covered, since this runs only once,
    ''' from New.
    ''' </summary>
    Private Sub AddControlHandlers(ByVal oControl As Control)
        ' Recursively search for controls and add the handlers to all
        Dim oChildControl As Control

        For Each oChildControl In oControl.Controls
            AddHandler oChildControl.DoubleClick, AddressOf Me_DoubleClick
            AddHandler oChildControl.DragDrop, AddressOf Me_TaskDrop
            AddHandler oChildControl.DragEnter, AddressOf Me_DragEnter
            AddHandler oChildControl.DragLeave, AddressOf Me_DragLeave
            AddHandler oChildControl.MouseDown, AddressOf Me_MouseDown
            AddHandler oChildControl.MouseUp, AddressOf Me_MouseUp
            AddHandler oChildControl.MouseEnter, AddressOf Me_MouseEnter
            AddHandler oChildControl.MouseLeave, AddressOf Me_MouseLeave
            AddHandler oChildControl.MouseMove, AddressOf Me_MouseMove

            If oChildControl.Controls.Count > 0 Then
                AddControlHandlers(oChildControl)
            End If
        Next

    End Sub


End Class
