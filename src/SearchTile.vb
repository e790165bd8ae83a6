''' <summary>
''' A user control that shows one job's customer, job number, registration, vehicle and task count
''' in labels, and reports clicks on those labels to its owner. Each text property keeps its value
''' in a backing field and copies it into the matching label. Clicking a label focuses the tile and
''' raises TileClicked with the tile itself. Gaining focus switches the background to
''' HighlightBackColour, and losing focus restores the colour saved when focus arrived.
''' </summary>
Public Class SearchTile
    Dim LocalCustomer As String
    Dim LocalJobNum As String
    Dim LocalRego As String
    Dim LocalTaskCount As Integer
    Dim LocalVehicle As String
    ''' <summary>
    ''' Holds the colour saved on GotFocus so that LostFocus can restore it.
    ''' </summary>
    Dim BaseBackColour As Color

    Public Delegate Sub TileClickedEventHandler(ByVal SourceTile As SearchTile)
    Public Event TileClicked As TileClickedEventHandler

    Public Property HighlightBackColour As Color

#Region "External Properties"
    Public Property Customer As String
        Set(value As String)
            LocalCustomer = value
            lblCustomer.Text = value
        End Set
        Get
            Return LocalCustomer
        End Get
    End Property

    ''' <summary>
    ''' Has no backing field. It reads and writes the task count label's Visible flag directly.
    ''' </summary>
    Public Property HideTaskCount As Boolean
        Set(value As Boolean)
            lblTaskCount.Visible = Not value
        End Set
        Get
            Return Not lblTaskCount.Visible
        End Get
    End Property

    Public Property ID As Long

    Public Property JobNum As String
        Set(value As String)
            LocalJobNum = value
            lblJobNum.Text = value
        End Set
        Get
            Return LocalJobNum
        End Get
    End Property

    Public Property Rego As String
        Set(value As String)
            LocalRego = value
            lblRego.Text = value
        End Set
        Get
            Return LocalRego
        End Get
    End Property

    Public Property TaskCount As Integer
        Set(value As Integer)
            LocalTaskCount = value
            ' The Integer is converted implicitly to label text, so 3 shows as "3".
            lblTaskCount.Text = value
        End Set
        Get
            Return LocalTaskCount
        End Get
    End Property

    Public Property Vehicle As String
        Set(value As String)
            LocalVehicle = value
            lblVehicle.Text = value
        End Set
        Get
            Return LocalVehicle
        End Get
    End Property

#End Region

    Private Sub Label_Click(sender As Object, e As EventArgs) Handles lblJobNum.Click, lblCustomer.Click, lblRego.Click, lblVehicle.Click
        ' Focusing first lets GotFocus apply the highlight, so the clicked tile shows as selected.
        Me.Focus()
        RaiseEvent TileClicked(Me)
    End Sub

    Private Sub SearchTile_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus
        ' The colour is captured on every focus, so a BackColor set while the tile was unfocused
        ' survives the highlight.
        BaseBackColour = Me.BackColor
        Me.BackColor = Me.HighlightBackColour
    End Sub

    Private Sub SearchTile_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
        Me.BackColor = BaseBackColour
    End Sub

    Private Sub SearchTile_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
