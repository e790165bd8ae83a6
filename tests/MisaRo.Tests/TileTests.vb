Imports MisaRo

''' <summary>
''' Legend, MessageBubble, MetroButton and the user, notification and search tiles.
''' </summary>
Public Class TileTests

    <Fact>
    Public Sub Legend_PlacesDotsAndLabelsLeftToRight()
        Dim legend As New Legend
        legend.AddLegend(1, Color.Red, "Service")
        legend.AddLegend(2, Color.Blue, "Repair")
        Dim dots As TaskElement() = legend.Controls.OfType(Of TaskElement).ToArray()
        Dim labels As Label() = legend.Controls.OfType(Of Label).ToArray()

        ' Each AddLegend adds one non-interactive, 32-pixel-high TaskElement dot and one label.
        ' LegendCount counts the entries.
        Assert.Equal(2, dots.Length)
        Assert.Equal(2, legend.LegendCount)
        ' Gaps run 8 pixels from the toggle button to the first dot and 8 from each dot to its
        ' label. The next dot starts 12 pixels after the previous label.
        Assert.Equal(Child(Of MetroButton)(legend, "butToggle").Right + 8, dots(0).Left)
        Assert.Equal(dots(0).Right + 8, labels(0).Left)
        Assert.Equal(labels(0).Right + 12, dots(1).Left)
        Assert.Equal({"Service", "Repair"}, labels.Select(Function(l) l.Text))
        Assert.Equal(Color.Blue, dots(1).BaseColor)
        Assert.False(dots(0).Interactive)
        Assert.Equal(32, dots(0).Height)

        ' HighlightItem(2) borders only the dot added with key 2 and colours its label Black.
        ' Every other label turns DimGray.
        legend.HighlightItem(2)
        Assert.Equal({False, True}, dots.Select(Function(d) d.Bordered))
        Assert.Equal({Color.DimGray, Color.Black}, labels.Select(Function(l) l.ForeColor))

        legend.ClearAll()
        legend.SmallMode = True
        legend.OffsetX = 100
        ' After ClearAll, OffsetX sets where the first dot starts instead of the toggle's right
        ' edge. SmallMode makes the dot 20 pixels high at Top 9.
        legend.AddLegend(3, Color.Green, "Wash")
        Dim dot As TaskElement = legend.Controls.OfType(Of TaskElement).Single()
        Assert.Equal(100, dot.Left)
        Assert.Equal(20, dot.Height)
        Assert.Equal(9, dot.Top)
    End Sub

    <Fact>
    Public Sub Legend_ToggleRaisesToggleClickWithItsText()
        Dim legend As New Legend With {.ToggleValue = "A"}
        Dim values As New List(Of String)
        AddHandler legend.ToggleClick, Sub(v) values.Add(v)
        ' The toggle click passes ToggleValue on to ToggleClick.
        Fire(Child(Of MetroButton)(legend, "butToggle"), "OnClick", EventArgs.Empty)
        Assert.Equal({"A"}, values)
    End Sub

    <Fact>
    Public Sub MessageBubble_StaysOnOneLineUntilEightyPercentThenWraps()
        Dim bubble As New MessageBubble With {.Width = 300, .DateTime = #12/15/2026 2:05:00 PM#}
        bubble.MessageText = "Car ready"
        Dim oneLine As Integer = bubble.Height
        ' Short text stays on one line. Text long enough to pass 80 percent of the width wraps,
        ' growing the height by more than 10 pixels to ContentHeight.
        bubble.MessageText = "Your car is ready for pick up at the front desk whenever it suits you today"
        Dim wrapped As Integer = bubble.Height

        Assert.True(wrapped > oneLine + 10)
        Assert.Equal(bubble.ContentHeight, wrapped)
        ' DateTimeString uses the "h:mm tt" format.
        Assert.Equal(#12/15/2026 2:05:00 PM#.ToString("h:mm tt"), bubble.DateTimeString)
    End Sub

    <Fact>
    Public Sub MessageBubble_RightAlignDrawsTheBubbleAtTheRight()
        Dim bubble As New MessageBubble With {.Width = 300, .Padding = New Padding(10), .BubbleColour = Color.Red, .ShowSMSIcon = True}
        bubble.MessageText = "Hi"
        Dim y As Integer = bubble.Height - 5
        ' By default the bubble is drawn at the left, so x = 20 near the bottom is BubbleColour.
        ' RightAlign moves the colour to the right edge at x = 280.
        Assert.Equal(Color.Red.ToArgb(), Pixel(bubble, 20, y).ToArgb())
        bubble.RightAlign = True
        Assert.NotEqual(Color.Red.ToArgb(), Pixel(bubble, 20, y).ToArgb())
        Assert.Equal(Color.Red.ToArgb(), Pixel(bubble, 280, y).ToArgb())
    End Sub

    <Fact>
    Public Sub NotificationTile_ChildClicksReachTheTileButCloseDoesNot()
        Dim tile As New NotificationTile
        Dim seen As New List(Of String)
        AddHandler tile.Click, Sub(s, e) seen.Add("click")
        AddHandler tile.DoubleClick, Sub(s, e) seen.Add("double")
        AddHandler tile.NotificationClosed, Sub(t) seen.Add("closed")
        tile.Line1.Text = "Job 100 is ready"
        tile.HideInitials = True

        ' Clicks and double-clicks on child controls are raised again as the tile's own Click and
        ' DoubleClick. The close button raises only NotificationClosed.
        Fire(tile.Line1, "OnClick", EventArgs.Empty)
        Fire(tile.Initials, "OnDoubleClick", EventArgs.Empty)
        Fire(Child(Of MetroButton)(tile, "butClose"), "OnClick", EventArgs.Empty)

        Assert.Equal({"click", "double", "closed"}, seen)
        ' The date label sits 10 pixels right of Line1. HideInitials hides the container that
        ' holds the initials.
        Assert.Equal(tile.Line1.Right + 10, tile.DateTime.Left)
        Assert.False(tile.Initials.Parent.Visible)
    End Sub

    <Fact>
    Public Sub NotificationTile_HoverAndSelectedColours()
        Dim tile As New NotificationTile
        Using form As Form = Host(tile)
            ' Hovering a child turns the tile WhiteSmoke. Once Selected, leaving gives Gainsboro
            ' with Line1 in RoyalBlue, and deselecting goes back to White and Black.
            Fire(tile.Line2, "OnMouseEnter", EventArgs.Empty)
            Assert.Equal(Color.WhiteSmoke, tile.BackColor)
            tile.Selected = True
            Fire(tile.Line2, "OnMouseLeave", EventArgs.Empty)
            Assert.Equal(Color.Gainsboro, tile.BackColor)
            Assert.Equal(Color.RoyalBlue, tile.Line1.ForeColor)
            tile.Selected = False
            Assert.Equal(Color.White, tile.BackColor)
            Assert.Equal(Color.Black, tile.Line1.ForeColor)
        End Using
    End Sub

    <Fact>
    Public Sub SearchTile_LabelClickFocusesAndHighlightsUntilFocusLeaves()
        Dim tile As New SearchTile With {.JobNum = "J100", .Customer = "Lee", .Rego = "ABC123", .Vehicle = "Corolla", .TaskCount = 3, .HighlightBackColour = Color.LightYellow, .BackColor = Color.White}
        Dim other As New TextBox With {.Top = 300}
        Using form As Form = Host(tile, other)
            Dim clicked As New List(Of SearchTile)
            AddHandler tile.TileClicked, Sub(t) clicked.Add(t)
            ' Hiding the task count leaves the count label's text in place.
            tile.HideTaskCount = True

            ' A label click raises TileClicked with the tile and switches to HighlightBackColour.
            Fire(Child(Of Label)(tile, "lblRego"), "OnClick", EventArgs.Empty)
            Application.DoEvents()
            Assert.Equal({tile}, clicked)
            Assert.Equal(Color.LightYellow, tile.BackColor)
            Assert.Equal("ABC123", Child(Of Label)(tile, "lblRego").Text)
            Assert.Equal("3", Child(Of Label)(tile, "lblTaskCount").Text)
            Assert.True(tile.HideTaskCount)

            ' When focus goes elsewhere, the tile returns to its original White.
            other.Focus()
            Application.DoEvents()
            Assert.Equal(Color.White, tile.BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub UserTile_PaintsTheCounterBubbleAndForwardsClicks()
        Dim tile As New UserTile With {.Size = New Size(200, 40), .Initials = "AL", .InitialsColour = Color.Orange}
        tile.Line1.Text = "Alex"
        Dim clicks As Integer
        AddHandler tile.Click, Sub(s, e) clicks += 1

        ' The point near the right edge is only black once Counter is set, which is when the
        ' counter bubble is painted.
        Assert.NotEqual(Color.Black.ToArgb(), Pixel(tile, 176, 20).ToArgb())
        tile.Counter = "3"
        Assert.Equal(Color.Black.ToArgb(), Pixel(tile, 176, 20).ToArgb())

        ' Clicks on Line1 and Line2 each reach the tile's Click.
        Fire(tile.Line1, "OnClick", EventArgs.Empty)
        Fire(tile.Line2, "OnClick", EventArgs.Empty)
        Assert.Equal(2, clicks)
    End Sub

    <Fact>
    Public Sub UserTile_SelectedWinsOverHover()
        Dim tile As New UserTile
        ' Hovering uses HoverBackColor. Once Selected, hovering gives WhiteSmoke instead, and
        ' Line1 turns RoyalBlue.
        Fire(tile.Line1, "OnMouseEnter", EventArgs.Empty)
        Assert.Equal(tile.HoverBackColor, tile.BackColor)
        tile.Selected = True
        Fire(tile.Line1, "OnMouseLeave", EventArgs.Empty)
        Fire(tile.Line1, "OnMouseEnter", EventArgs.Empty)
        Assert.Equal(Color.WhiteSmoke, tile.BackColor)
        Assert.Equal(Color.RoyalBlue, tile.Line1.ForeColor)
        ' Deselecting returns to White with Line1 in Black.
        tile.Selected = False
        Assert.Equal(Color.White, tile.BackColor)
        Assert.Equal(Color.Black, tile.Line1.ForeColor)
    End Sub

    <Fact>
    Public Sub MetroButton_PaintsTheColourOfItsState()
        Dim button As New MetroButton With {.Size = New Size(40, 40), .BaseColor = Color.Red, .BorderShape = MetroButton.BorderShapeValues.Circular, .ClickBackColor = Color.Blue, .DisabledBackColor = Color.Gray}
        ' The circular shape fills the centre with BaseColor and leaves the corner pixel
        ' unpainted.
        Assert.Equal(Color.Red.ToArgb(), Pixel(button, 20, 20).ToArgb())
        Assert.NotEqual(Color.Red.ToArgb(), Pixel(button, 1, 1).ToArgb())

        ' An Empty hover colour falls back to BaseColor.
        Fire(button, "OnMouseEnter", EventArgs.Empty)
        Assert.Equal(Color.Red.ToArgb(), Pixel(button, 20, 20).ToArgb())
        button.Selected = True
        ' Selected paints ClickBackColor.
        Assert.Equal(Color.Blue.ToArgb(), Pixel(button, 20, 20).ToArgb())
        ' When the button is disabled, DisabledBackColor is painted even though it is still
        ' Selected.
        button.Enabled = False
        Assert.Equal(Color.Gray.ToArgb(), Pixel(button, 20, 20).ToArgb())
    End Sub

End Class
