' Draws one chat-style message as a rounded bubble below a small time label, set at the right or
' left edge of the control. Setting MessageText sizes the control at once, and each paint sizes it
' again with the paint Graphics. ResizeToContent stores BubbleWidth and BubbleHeight, and the
' Paint handler reads them to place the time label, bubble, text and optional icon. The control's
' Height is set to the time row plus the bubble.
Imports System.Drawing.Drawing2D
Imports XsysConverter.cConverter

Public Class MessageBubble

    ''' <summary>
    ''' Backing fields for DateTime and MessageText, whose setters keep derived state up to date.
    ''' </summary>
    Dim LocalDateTime As DateTime
    Dim LocalMessageText As String

    ''' <summary>
    ''' Written only by ResizeToContent and read by the Paint handler, so sizing must run before
    ''' drawing.
    ''' </summary>
    Dim BubbleHeight As Integer
    Dim BubbleWidth As Integer

    Public Property BubbleColour() As Color = Color.LightBlue
    Public Property DateTime() As DateTime
        Get
            Return LocalDateTime
        End Get
        Set(ByVal value As DateTime)
            LocalDateTime = value
            ' Keeps the display string in step with each DateTime set, using an hour:minute AM/PM
            ' pattern. DateTimeString can still be assigned on its own afterwards.
            Me.DateTimeString = ToDateStr(value, "h:mm tt", "", Nothing)
        End Set
    End Property
    Public Property DateTimeColour() As Color = Color.Gray
    Public Property ContentHeight() As Integer
    Public Property DateTimeString() As String
    Public Property ID() As Long

    Public Property MessageText() As String
        Get
            Return LocalMessageText
        End Get
        Set(ByVal value As String)
            LocalMessageText = value
            ' Resizing here means Height matches the new text before the control is next painted.
            ResizeToContent()
        End Set
    End Property
    Public Property MessageTextColour() As Color = Color.Black

    Public Property RightAlign() As Boolean
    Public Property ShowSMSIcon() As Boolean

    Private Sub MessageBubble_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Public Sub ResizeToContent(Optional ByVal G As Graphics = Nothing)
        ' The setter of MessageText calls this outside a paint, so there is no Graphics to pass
        ' in. One made here is disposed at the end.
        Dim OwnGraphics As Boolean = G Is Nothing
        If OwnGraphics Then G = CreateGraphics()

        Dim MessageDateFont As New Font(Me.Font.Name, Me.Font.Size * 0.8)

        Dim PaddingL As Integer = Me.Padding.Left
        Dim PaddingR As Integer = Me.Padding.Right
        Dim PaddingT As Integer = Me.Padding.Top
        Dim PaddingB As Integer = Me.Padding.Bottom

        ' The conversion to Integer rounds to the nearest whole number. For example, a client
        ' width of 300 gives 240, and 301 gives 241.
        Dim MaxMessageTextWidth As Integer = Me.ClientSize.Width * 0.8  ' The max width of the message bubble will be 80% of the client width
        ' The time row is the smaller font's height plus a 4 px gap. The Paint handler uses the
        ' same formula, so the bubble starts in the space reserved here.
        Dim MessageDateHeight As Integer = MessageDateFont.GetHeight + 4
        MessageDateFont.Dispose()

        ' We first want to get the width of the text string
        Dim MessageTextSize As Integer = G.MeasureString(MessageText, Me.Font).Width + 1


        ' Use graphics path to check string width, may be different to above due to kerning
        Dim MessageGP As New GraphicsPath
        MessageGP.AddString(MessageText, Me.Font.FontFamily, Me.Font.Style, Me.Font.Size, New Point(0, 0), Nothing)
        Dim MessagePathWidth As Integer = MessageGP.GetBounds.Width
        MessageGP.Dispose()


        ' Measure the width of the string
        Dim BubbleMessageHeight As Integer
        ' With client width 300 the cap is 240. Text 100 px wide gives a bubble 100 plus the side
        ' padding wide on one line, while text 260 px wide is capped at 240 and wrapped, so its
        ' measured height grows.
        If MessageTextSize < MaxMessageTextWidth Then
            BubbleWidth = MessageTextSize + PaddingL + PaddingR
            BubbleMessageHeight = G.MeasureString(MessageText, Me.Font, MessageTextSize).Height
        Else
            ' Text will span multiple lines
            BubbleWidth = MaxMessageTextWidth + PaddingL + PaddingR
            BubbleMessageHeight = G.MeasureString(MessageText, Me.Font, MaxMessageTextWidth).Height
        End If

        BubbleHeight = BubbleMessageHeight + PaddingT + PaddingB
        If OwnGraphics Then G.Dispose()

        ' The control's height is set from its content, so a parent stacking bubbles can use
        ' ContentHeight or Height directly.
        ContentHeight = MessageDateHeight + BubbleHeight
        Me.Height = ContentHeight
    End Sub

    Private Sub MessageBubble_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim G As Graphics = e.Graphics

        ' Resizing with the paint Graphics makes the drawing use the current width, font and
        ' padding.
        ResizeToContent(G)

        Dim Rect As Rectangle
        Dim P As Point

        Dim DateFont As New Font(Me.Font.Name, Me.Font.Size * 0.8)

        Dim PaddingR As Integer = Me.Padding.Right
        Dim PaddingL As Integer = Me.Padding.Left
        Dim PaddingT As Integer = Me.Padding.Top
        Dim PaddingB As Integer = Me.Padding.Bottom

        ' Must match the date row height in ResizeToContent, or the bubble would not line up with
        ' the space reserved for it.
        Dim DateHeight As Integer = DateFont.GetHeight + 4
        Dim DateWidth As Integer = G.MeasureString(DateTimeString, DateFont).Width

        If RightAlign Then
            ' Right bubble

            ' Display message date
            G.DrawString(DateTimeString, DateFont, New SolidBrush(DateTimeColour), New Point(Me.Width - DateWidth - PaddingR / 2, 0))

            ' Draw bubble
            Rect = New Rectangle(Me.Width - BubbleWidth, DateHeight, BubbleWidth, BubbleHeight)

            ' A corner radius of 10 gives 20×20 arc squares at each corner.
            FillRoundedRectangle(G, Rect, 10, New SolidBrush(BubbleColour))

            ' Draw text
            G.DrawString(MessageText, Me.Font, New SolidBrush(MessageTextColour), New RectangleF(Me.Width - BubbleWidth + PaddingL, DateHeight + PaddingT, BubbleWidth - PaddingL - PaddingR, BubbleHeight - PaddingT - PaddingB))

            ' Draw icon for sms flag
            If ShowSMSIcon Then
                ' Puts the icon 6 px to the left of the bubble, centred vertically on it.
                P = New Point(Rect.X - My.Resources.mobile2.Width - 6, Rect.Y + CInt(Rect.Height / 2 - My.Resources.mobile2.Height / 2))
                G.DrawImage(My.Resources.mobile2, P)
            End If
        Else
            ' Left bubble

            ' Display message date
            G.DrawString(DateTimeString, DateFont, New SolidBrush(DateTimeColour), New Point(PaddingL / 2, 0))

            ' Draw bubble
            Rect = New Rectangle(0, DateHeight, BubbleWidth, BubbleHeight)
            FillRoundedRectangle(G, Rect, 10, New SolidBrush(BubbleColour))

            ' Draw text
            G.DrawString(MessageText, Me.Font, New SolidBrush(MessageTextColour), New RectangleF(PaddingL, DateHeight + PaddingT, BubbleWidth - PaddingL - PaddingR, BubbleHeight - PaddingT - PaddingB))

            ' Draw icon for sms flag
            If ShowSMSIcon Then
                ' Mirrors the right-side case: 6 px past the bubble's right edge, since the bubble
                ' starts at x = 0.
                P = New Point(Rect.Width + 6, Rect.Y + CInt(Rect.Height / 2 - My.Resources.mobile2.Height / 2))
                G.DrawImage(My.Resources.mobile2, P)
            End If
        End If
        DateFont.Dispose()
    End Sub

    ''' <summary>
    ''' D is the corner radius. Each corner gets a quarter-circle arc of diameter 2D, added
    ''' clockwise from the top-left. FillPath joins the arcs with straight edges to close the shape.
    ''' </summary>
    Private Sub FillRoundedRectangle(ByVal G As Graphics, ByVal R As Rectangle, ByVal D As Integer, ByVal B As Brush)
        Dim Old As Drawing2D.SmoothingMode
        Old = G.SmoothingMode
        Dim GP As New Drawing2D.GraphicsPath
        G.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        GP.AddArc(R.Left, R.Top, D * 2, D * 2, 180, 90)
        GP.AddArc(R.Right - D * 2, R.Top, D * 2, D * 2, 270, 90)
        GP.AddArc(R.Right - D * 2, R.Bottom - D * 2, D * 2, D * 2, 0, 90)
        GP.AddArc(R.Left, R.Bottom - D * 2, D * 2, D * 2, 90, 90)
        G.FillPath(B, GP)
        GP.Dispose()
        ' Restores the caller's smoothing mode so the antialiasing does not carry over into later
        ' drawing on the same Graphics.
        G.SmoothingMode = Old
    End Sub
End Class
