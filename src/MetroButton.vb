''' <summary>
''' A flat button that paints its own shape, icon and text in the colours of its state: normal,
''' hover, pressed or selected, focused and disabled. Click and MouseUp are the control's own
''' events.
''' </summary>
Public Class MetroButton
    Inherits Control

    Public Enum AlignmentValues
        Left
        Center
        Right
    End Enum

    Public Enum BorderShapeValues
        Rectangle
        Circular
    End Enum

#Region "Variables"
    Private LocalAlignment As AlignmentValues = AlignmentValues.Center
    Private LocalAlignmentOffsetX As Integer
    Private LocalBaseColor As Color
    Private LocalBorderColor As Color
    Private LocalBorderShape As BorderShapeValues
    Private LocalBorderSize As Single
    Private LocalClickBackColor As Color
    Private LocalClickBorderColor As Color
    Private LocalClickForeColor As Color
    Private LocalDisabledBackColor As Color
    Private LocalDisabledBorderColor As Color
    Private LocalDisabledForeColor As Color
    Private LocalDisabledOpacity As Single
    Private LocalFocusBackColor As Color
    Private LocalFocusBorderColor As Color
    Private LocalFocusForeColor As Color
    Private LocalHoverBackColor As Color
    Private LocalHoverBorderColor As Color
    Private LocalHoverForeColor As Color
    Private LocalIcon As Image
    Private LocalIconScaling As Integer = 100
    Private LocalInvertIconColours As Boolean
    Private LocalSelected As Boolean
    'state variables
    Private MouseInside As Boolean
    Private MousePressed As Boolean
#End Region

    Public Sub New()
        MyBase.New()
        ' The button paints everything itself, double buffered, and repaints whenever it is resized.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                    ControlStyles.ResizeRedraw Or ControlStyles.Selectable Or ControlStyles.SupportsTransparentBackColor, True)
    End Sub

#Region "Properties"
    Public Property Alignment() As AlignmentValues
        Get
            Return LocalAlignment
        End Get
        Set(ByVal value As AlignmentValues)
            LocalAlignment = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The gap that Alignment keeps from the left or right edge, and between the icon and the text.
    ''' </summary>
    Public Property AlignmentOffsetX() As Integer
        Get
            Return LocalAlignmentOffsetX
        End Get
        Set(ByVal value As Integer)
            LocalAlignmentOffsetX = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The fill in the normal state. An Empty colour fills nothing, so BackColor shows through.
    ''' </summary>
    Public Property BaseColor() As Color
        Get
            Return LocalBaseColor
        End Get
        Set(ByVal value As Color)
            LocalBaseColor = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The outline in the normal state. An Empty colour draws no border.
    ''' </summary>
    Public Property BorderColor() As Color
        Get
            Return LocalBorderColor
        End Get
        Set(ByVal value As Color)
            LocalBorderColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Property BorderShape() As BorderShapeValues
        Get
            Return LocalBorderShape
        End Get
        Set(ByVal value As BorderShapeValues)
            LocalBorderShape = value
            UpdateRegion()
            Me.Invalidate()
        End Set
    End Property

    Public Property BorderSize() As Single
        Get
            Return LocalBorderSize
        End Get
        Set(ByVal value As Single)
            LocalBorderSize = value
            Me.Invalidate()
        End Set
    End Property

    Public Property ClickBackColor() As Color
        Get
            Return LocalClickBackColor
        End Get
        Set(ByVal value As Color)
            LocalClickBackColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Property ClickBorderColor() As Color
        Get
            Return LocalClickBorderColor
        End Get
        Set(ByVal value As Color)
            LocalClickBorderColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Property ClickForeColor() As Color
        Get
            Return LocalClickForeColor
        End Get
        Set(ByVal value As Color)
            LocalClickForeColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Property DisabledBackColor() As Color
        Get
            Return LocalDisabledBackColor
        End Get
        Set(ByVal value As Color)
            LocalDisabledBackColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Property DisabledBorderColor() As Color
        Get
            Return LocalDisabledBorderColor
        End Get
        Set(ByVal value As Color)
            LocalDisabledBorderColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Property DisabledForeColor() As Color
        Get
            Return LocalDisabledForeColor
        End Get
        Set(ByVal value As Color)
            LocalDisabledForeColor = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The icon's opacity in percent while the button is disabled, so 35 leaves it at alpha 89.
    ''' </summary>
    Public Property DisabledOpacity() As Single
        Get
            Return LocalDisabledOpacity
        End Get
        Set(ByVal value As Single)
            LocalDisabledOpacity = value
            Me.Invalidate()
        End Set
    End Property

    Public Property FocusBackColor() As Color
        Get
            Return LocalFocusBackColor
        End Get
        Set(ByVal value As Color)
            LocalFocusBackColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Property FocusBorderColor() As Color
        Get
            Return LocalFocusBorderColor
        End Get
        Set(ByVal value As Color)
            LocalFocusBorderColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Property FocusForeColor() As Color
        Get
            Return LocalFocusForeColor
        End Get
        Set(ByVal value As Color)
            LocalFocusForeColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Property HoverBackColor() As Color
        Get
            Return LocalHoverBackColor
        End Get
        Set(ByVal value As Color)
            LocalHoverBackColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Property HoverBorderColor() As Color
        Get
            Return LocalHoverBorderColor
        End Get
        Set(ByVal value As Color)
            LocalHoverBorderColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Property HoverForeColor() As Color
        Get
            Return LocalHoverForeColor
        End Get
        Set(ByVal value As Color)
            LocalHoverForeColor = value
            Me.Invalidate()
        End Set
    End Property

    Public Property Icon() As Image
        Get
            Return LocalIcon
        End Get
        Set(ByVal value As Image)
            LocalIcon = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The icon's drawn size in percent of its own size, so 50 draws a 16 pixel icon at 8.
    ''' </summary>
    Public Property IconScaling() As Integer
        Get
            Return LocalIconScaling
        End Get
        Set(ByVal value As Integer)
            LocalIconScaling = value
            Me.Invalidate()
        End Set
    End Property

    Public Property InvertIconColours() As Boolean
        Get
            Return LocalInvertIconColours
        End Get
        Set(ByVal value As Boolean)
            LocalInvertIconColours = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' A selected button keeps the pressed (Click...) colours until it is deselected.
    ''' </summary>
    Public Property Selected() As Boolean
        Get
            Return LocalSelected
        End Get
        Set(ByVal value As Boolean)
            LocalSelected = value
            Me.Invalidate()
        End Set
    End Property
#End Region

#Region "State Events"
    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        MouseInside = True
        Me.Invalidate()
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MouseInside = False
        Me.Invalidate()
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            MousePressed = True
            Me.Focus()
            Me.Invalidate()
        End If
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MousePressed = False
        Me.Invalidate()
        MyBase.OnMouseUp(e)
    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
        Me.Invalidate()
        MyBase.OnGotFocus(e)
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
        Me.Invalidate()
        MyBase.OnLostFocus(e)
    End Sub

    Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
        Me.Invalidate()
        MyBase.OnEnabledChanged(e)
    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        Me.Invalidate()
        MyBase.OnTextChanged(e)
    End Sub

    Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
        UpdateRegion()
        MyBase.OnSizeChanged(e)
    End Sub
#End Region

#Region "Paint"
    ''' <summary>
    ''' A Circular button is clipped to its circle, so that its parent shows outside it rather than
    ''' its BackColor. A Rectangle button fills the whole control.
    ''' </summary>
    Private Sub UpdateRegion()
        If LocalBorderShape = BorderShapeValues.Circular Then
            Using oPath As New Drawing2D.GraphicsPath
                oPath.AddEllipse(Me.ClientRectangle)
                Me.Region = New Region(oPath)
            End Using
        Else
            Me.Region = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Picks the colour of the current state: disabled, then pressed or selected, then hover, then
    ''' focused. An Empty state colour falls back to the normal one.
    ''' </summary>
    Private Function StateColor(ByVal cNormal As Color, ByVal cHover As Color, ByVal cClick As Color, ByVal cFocus As Color, ByVal cDisabled As Color) As Color
        Dim cState As Color = Color.Empty
        If Not Me.Enabled Then
            cState = cDisabled
        ElseIf MousePressed Or LocalSelected Then
            cState = cClick
        ElseIf MouseInside Then
            cState = cHover
        ElseIf Me.Focused Then
            cState = cFocus
        End If
        If cState.IsEmpty Then cState = cNormal
        Return cState
    End Function

    ''' <summary>
    ''' The icon as it is drawn: inverted when InvertIconColours, scaled, and faded to
    ''' DisabledOpacity while the button is disabled. Inverting comes first because it copies the
    ''' source's resolution, which a freshly resized bitmap may lack.
    ''' </summary>
    Private Function StateIcon() As Image
        If LocalIcon Is Nothing Then Return Nothing
        Dim oImage As Image = LocalIcon
        If LocalInvertIconColours Then oImage = InvertImageColors(oImage)
        oImage = ResizeImage(oImage, LocalIconScaling)
        If Not Me.Enabled Then oImage = FadeImage(CType(oImage, Bitmap), LocalDisabledOpacity)
        Return oImage
    End Function

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim cBack As Color = StateColor(LocalBaseColor, LocalHoverBackColor, LocalClickBackColor, LocalFocusBackColor, LocalDisabledBackColor)
        Dim cBorder As Color = StateColor(LocalBorderColor, LocalHoverBorderColor, LocalClickBorderColor, LocalFocusBorderColor, LocalDisabledBorderColor)
        Dim cFore As Color = StateColor(Me.ForeColor, LocalHoverForeColor, LocalClickForeColor, LocalFocusForeColor, LocalDisabledForeColor)

        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        ' The pixels at the rim of a Circular button's Region take its parent's colour, not BackColor.
        If LocalBorderShape = BorderShapeValues.Circular And Me.Parent IsNot Nothing Then g.Clear(Me.Parent.BackColor)
        ' The outline is centred on the shape's edge, so the shape is inset by half the border to
        ' keep the whole stroke inside the control.
        Dim rShape As New RectangleF(LocalBorderSize / 2, LocalBorderSize / 2, Me.Width - LocalBorderSize - 1, Me.Height - LocalBorderSize - 1)
        Using oPath As New Drawing2D.GraphicsPath
            If LocalBorderShape = BorderShapeValues.Circular Then
                oPath.AddEllipse(rShape)
            Else
                oPath.AddRectangle(rShape)
            End If
            If Not cBack.IsEmpty Then
                Using oBrush As New SolidBrush(cBack)
                    g.FillPath(oBrush, oPath)
                End Using
            End If
            If Not cBorder.IsEmpty And LocalBorderSize > 0 Then
                Using oPen As New Pen(cBorder, LocalBorderSize)
                    g.DrawPath(oPen, oPath)
                End Using
            End If
        End Using

        ' Icon and text are laid out as one block, with AlignmentOffsetX between them when both
        ' are shown.
        Dim oIcon As Image = StateIcon()
        Dim szText As SizeF = SizeF.Empty
        If Me.Text <> "" Then szText = g.MeasureString(Me.Text, Me.Font)
        Dim dContentWidth As Single = szText.Width
        If oIcon IsNot Nothing Then
            dContentWidth += oIcon.Width
            If Me.Text <> "" Then dContentWidth += LocalAlignmentOffsetX
        End If

        Dim dLeft As Single
        Select Case LocalAlignment
            Case AlignmentValues.Left
                dLeft = LocalAlignmentOffsetX
            Case AlignmentValues.Right
                dLeft = Me.Width - LocalAlignmentOffsetX - dContentWidth
            Case Else
                dLeft = (Me.Width - dContentWidth) / 2
        End Select

        If oIcon IsNot Nothing Then
            g.DrawImage(oIcon, CInt(dLeft), CInt((Me.Height - oIcon.Height) / 2), oIcon.Width, oIcon.Height)
            dLeft += oIcon.Width + LocalAlignmentOffsetX
        End If
        If Me.Text <> "" Then
            Using oBrush As New SolidBrush(cFore)
                g.DrawString(Me.Text, Me.Font, oBrush, dLeft, (Me.Height - szText.Height) / 2)
            End Using
        End If

        MyBase.OnPaint(e)
    End Sub
#End Region

End Class
