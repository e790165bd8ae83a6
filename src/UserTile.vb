''' <summary>
''' A clickable tile that shows two text lines, an initials badge and an optional counter bubble,
''' with three background states: base, hover and selected. Mouse-enter, mouse-leave, click and
''' double-click events from the child controls are routed to the tile, so it reacts as one surface.
''' Selected switches between the stored "click" colours and the normal colours. Each colour setter
''' writes to a label only when its own state is active. Hover and focus change the background only
''' while the tile is unselected, and the Paint handler draws the counter bubble itself.
''' </summary>
Public Class UserTile

    Private LocalCounter As String
    Private LocalSelected As Boolean
    Private LocalBaseBackColor As Color = Color.White

    Private LocalLine1ForeColor As Color = Color.Black
    Private LocalLine2ForeColor As Color = Color.DimGray

    Private LocalClickLine1ForeColor As Color = Color.RoyalBlue
    Private LocalClickLine2ForeColor As Color = Color.DimGray

    Private _ClickBackColor As Color = Color.WhiteSmoke
    Private _HoverBackColor As Color = System.Drawing.ColorTranslator.FromHtml("#fafafa")
    Private _ID As Integer
    Private _IsOnline As Boolean

    Sub New()
        MyBase.New()
        InitializeComponent()

        'subscribe to control events
        For Each l As Control In Controls
            AddHandler l.MouseEnter, AddressOf ControlMouseEnter
            AddHandler l.MouseLeave, AddressOf ControlMouseLeave
            AddHandler l.Click, AddressOf Controls_Click
            AddHandler l.DoubleClick, AddressOf Controls_DoubleClick
        Next
    End Sub

#Region " Properties "

    Public Property BaseBackColor() As Color
        Get
            Return LocalBaseBackColor
        End Get
        Set(ByVal value As Color)
            LocalBaseBackColor = value
            ' LocalBaseBackColor is the colour that mouse-leave, lost focus and deselecting
            ' restore.
            Me.BackColor = value
        End Set
    End Property

    Public Property ClickBackColor() As Color
        Get
            Return _ClickBackColor
        End Get
        Set(ByVal value As Color)
            ' The new value shows only on the next assignment of Selected = True.
            _ClickBackColor = value
        End Set
    End Property

    Public Property HoverBackColor() As Color
        Get
            Return _HoverBackColor
        End Get
        Set(ByVal value As Color)
            ' The new value is used from the next mouse-enter or focus while the tile is
            ' unselected.
            _HoverBackColor = value
        End Set
    End Property

    Public Property ID() As Integer
        Get
            Return _ID
        End Get
        Set(ByVal value As Integer)
            _ID = value
        End Set
    End Property

    Public Property ClickLine1ForeColor() As Color
        Get
            Return LocalClickLine1ForeColor
        End Get
        Set(ByVal value As Color)
            LocalClickLine1ForeColor = value
            ' When the tile is unselected, the value is only stored, and the Selected setter
            ' applies it on the next selection.
            If Selected Then lblLine1.ForeColor = value
        End Set
    End Property
    Public Property ClickLine2ForeColor() As Color
        Get
            Return LocalClickLine2ForeColor
        End Get
        Set(ByVal value As Color)
            LocalClickLine2ForeColor = value
            If Selected Then lblLine2.ForeColor = value
        End Set
    End Property

    Public Property Counter() As String
        Get
            Return LocalCounter
        End Get
        Set(ByVal value As String)
            LocalCounter = value
            lblCounter.Text = value
            ' Refresh repaints at once, so the Paint handler draws, updates or removes the bubble
            ' to match the new value.
            Refresh()
        End Set
    End Property

    Public ReadOnly Property Line1() As Label
        Get
            Return lblLine1
        End Get
    End Property

    Public ReadOnly Property Line2() As Label
        Get
            Return lblLine2
        End Get
    End Property

    Public Property Line1ForeColor() As Color
        Get
            Return LocalLine1ForeColor
        End Get
        Set(ByVal value As Color)
            LocalLine1ForeColor = value
            ' This mirrors ClickLine1ForeColor: it writes to the label only in the unselected
            ' state, and deselecting applies it otherwise.
            If Selected = False Then lblLine1.ForeColor = value
        End Set
    End Property

    Public Property Line2ForeColor() As Color
        Get
            Return LocalLine2ForeColor
        End Get
        Set(ByVal value As Color)
            LocalLine2ForeColor = value
            If Selected = False Then lblLine2.ForeColor = value
        End Set
    End Property

    Public Property Initials() As String
        Get
            Return lblInitials.Text
        End Get
        Set(ByVal value As String)
            lblInitials.Text = value
        End Set
    End Property

    Public Property InitialsColour() As Color
        Get
            Return lblInitials.BackColor
        End Get
        Set(ByVal value As Color)
            lblInitials.BackColor = value
        End Set
    End Property

    Public Property IsOnline() As Boolean
        Get
            Return _IsOnline
        End Get
        Set(ByVal value As Boolean)
            _IsOnline = value
        End Set
    End Property

    Public Property Selected() As Boolean
        Get
            Return LocalSelected
        End Get
        Set(ByVal Value As Boolean)
            LocalSelected = Value
            ' Assigning the current value again still reapplies every colour, which brings the
            ' tile back in line after colour properties change.
            If LocalSelected = True Then
                BackColor = ClickBackColor
                lblLine1.ForeColor = ClickLine1ForeColor
                lblLine2.ForeColor = ClickLine2ForeColor
            Else
                BackColor = LocalBaseBackColor
                lblLine1.ForeColor = LocalLine1ForeColor
                lblLine2.ForeColor = LocalLine2ForeColor
            End If
        End Set
    End Property

#End Region

#Region " Event Handling "

    Private Sub UserTile_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        ' Focus reuses the hover look, so keyboard focus shows as hover colouring while the tile
        ' is unselected.
        ControlMouseEnter()
    End Sub

    Private Sub UserTile_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        ControlMouseLeave()
    End Sub

    Private Sub UserTile_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter
        ControlMouseEnter()
    End Sub

    Private Sub UserTile_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        ControlMouseLeave()
    End Sub

    Private Sub Controls_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' OnClick raises the tile's own Click event with the child's arguments, so subscribers
        ' handle a single event whichever child was clicked.
        OnClick(e)
    End Sub

    Private Sub Controls_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        OnDoubleClick(e)
    End Sub

    Private Sub ControlMouseEnter()
        If LocalSelected = False Then BackColor = HoverBackColor
    End Sub

    Private Sub ControlMouseLeave()
        If LocalSelected = False Then BackColor = LocalBaseBackColor
    End Sub

    Private Sub UserTile_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        On Error Resume Next
        Dim g As Graphics = e.Graphics
        ' In Visual Basic, Nothing compares equal to "", so a counter that is unset or empty draws
        ' no bubble.
        If LocalCounter <> "" Then
            ' The bubble size follows the counter font. For example, an 8-point font gives 20 px.
            ' The bubble sits 4 px from the right edge and is centred vertically, so a 60 px tall
            ' tile puts its top at 30 - 10 = 20.
            Dim Diameter As Integer = CInt(lblCounter.Font.Size * 2.5)
            Dim r As New Rectangle(Width - Diameter - 4, CInt(Height / 2 - Diameter / 2), Diameter, Diameter)
            g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            g.FillEllipse(Brushes.Black, r)
            ' The text is centred using lblCounter's size rather than a measured string, then
            ' nudged 2 px right and 1 px down. For example, r.Left 100, width 20 and label width
            ' 10 give 100 + 5 + 2 = 107.
            Dim TextX As Integer = CInt((r.Left + (r.Width / 2 - lblCounter.Width / 2)) + 2)
            Dim TextY As Integer = CInt((r.Top + (r.Height / 2 - lblCounter.Height / 2)) + 1)
            g.DrawString(LocalCounter, lblCounter.Font, Brushes.White, TextX, TextY)
        End If
    End Sub

#End Region

End Class
