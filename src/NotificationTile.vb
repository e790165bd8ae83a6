''' <summary>
''' A list tile control that shows two text lines, a date label and an initials panel, highlights
''' itself while hovered or focused, and shows a separate colour scheme when selected. The
''' constructor wires every child control so that hovering or clicking it behaves like hovering or
''' clicking the tile itself. Hover and focus changes go through ControlMouseEnter and
''' ControlMouseLeave, which defer to the Selected state so a selection highlight is never
''' overwritten. The close button raises NotificationClosed and leaves removing the tile to the
''' listener.
''' </summary>
Public Class NotificationTile

    ' STANDARD EVENTS
    Private LocalBackColor As Color
    Private LocalSelected As Boolean
    Private LocalHideInitials As Boolean = False

    Private Sub NotificationTile_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The colour captured at load is what both un-hovering and deselecting restore, so it must
        ' be taken before any hover or selection changes BackColor.
        LocalBackColor = Me.BackColor
    End Sub

    Private Sub NotificationTile_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Keeps the details panel ending at the close button's left edge; with panDetails.Left 40
        ' and butClose.Left 300 the width becomes 260.
        Me.panDetails.Width = Me.butClose.Left - panDetails.Left
    End Sub

    Private Sub NotificationTile_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        Me.ControlMouseEnter()
    End Sub

    Private Sub NotificationTile_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        Me.ControlMouseLeave()
    End Sub

    Private Sub NotificationTile_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter
        Me.ControlMouseEnter()
    End Sub

    Private Sub NotificationTile_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        Me.ControlMouseLeave()
    End Sub

    Private Sub Controls_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.OnClick(e)
    End Sub

    Private Sub Controls_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.OnDoubleClick(e)
    End Sub

    Private Sub ControlMouseEnter()
        ' While selected, hovering leaves the click colours in place.
        If Not LocalSelected Then Me.BackColor = HoverBackColor
    End Sub

    Private Sub ControlMouseLeave()
        If Not LocalSelected Then Me.BackColor = LocalBackColor
    End Sub

    Private Sub lblLine1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblLine1.TextChanged, lblLine1.SizeChanged
        ' Keeps the date label 10 pixels right of the first line; if lblLine1.Right is 120,
        ' lblDateTime.Left becomes 130.
        Me.lblDateTime.Left = Me.lblLine1.Right + 10
    End Sub

    Private Sub butClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butClose.Click
        RaiseEvent NotificationClosed(Me)
    End Sub

    Public Event NotificationClosed(ByVal sender As NotificationTile)

    Public Sub New()
        InitializeComponent()
        ' Must follow InitializeComponent, because the child controls to be wired exist only after
        ' it runs.
        AddHandlers(Me)
    End Sub

    Private Sub AddHandlers(ByRef oParent As Control)
        For Each oControl As Control In oParent.Controls
            ' MetroButton controls are skipped, and so are their children, so their clicks stay
            ' their own and do not also fire the tile's Click.
            If TypeOf oControl IsNot MetroButton Then
                AddHandler oControl.MouseEnter, AddressOf ControlMouseEnter
                AddHandler oControl.MouseLeave, AddressOf ControlMouseLeave
                AddHandler oControl.Click, AddressOf Controls_Click
                AddHandler oControl.DoubleClick, AddressOf Controls_DoubleClick
                If oControl.HasChildren Then
                    AddHandlers(oControl)
                End If
            End If
        Next
    End Sub

    ' MODIFIED COMPONENTS
    Public Property ClickBackColor As Color = Color.Gainsboro
    Public Property ClickForeColor As Color = Color.RoyalBlue

    Public ReadOnly Property DateTime As Label
        Get
            Return Me.lblDateTime
        End Get
    End Property

    Public Property HoverBackColor As Color = Color.WhiteSmoke
    Public Property ID As Integer
    Public ReadOnly Property Line1 As Label
        Get
            Return Me.lblLine1
        End Get
    End Property

    Public ReadOnly Property Line2 As Label
        Get
            Return Me.lblLine2
        End Get
    End Property

    Public Property HideInitials As Boolean
        Get
            Return LocalHideInitials
        End Get
        Set(ByVal value As Boolean)
            LocalHideInitials = value
            Me.panInitials.Visible = Not LocalHideInitials
        End Set
    End Property

    Public ReadOnly Property Initials As Label
        Get
            Return Me.lblInitials
        End Get
    End Property

    Public Property RelatedID As Long
    Public Property Selected As Boolean
        Get
            Return LocalSelected
        End Get
        Set(ByVal value As Boolean)
            ' Selecting applies ClickBackColor and ClickForeColor; deselecting restores the
            ' load-time background and black text on the first line.
            LocalSelected = value
            If LocalSelected Then
                Me.BackColor = Me.ClickBackColor
                lblLine1.ForeColor = Me.ClickForeColor
            Else
                Me.BackColor = LocalBackColor
                lblLine1.ForeColor = Color.Black
            End If
        End Set
    End Property
    
End Class
