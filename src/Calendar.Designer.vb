<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Calendar
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Calendar))
        Me.lblCalendarMY = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblSun = New System.Windows.Forms.Label()
        Me.lblSat = New System.Windows.Forms.Label()
        Me.lblFri = New System.Windows.Forms.Label()
        Me.lblThu = New System.Windows.Forms.Label()
        Me.lblWed = New System.Windows.Forms.Label()
        Me.lblTue = New System.Windows.Forms.Label()
        Me.lblMon = New System.Windows.Forms.Label()
        Me.grdCalendar = New System.Windows.Forms.DataGridView()
        Me.sunday = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Moday = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Tuesday = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Wednesday = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Thursday = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Friday = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Saturday = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.butBackMonth = New MisaRo.MetroButton()
        Me.butNextMonth = New MisaRo.MetroButton()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.grdCalendar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblCalendarMY
        '
        Me.lblCalendarMY.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCalendarMY.Font = New System.Drawing.Font("Open Sans", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCalendarMY.Location = New System.Drawing.Point(38, 0)
        Me.lblCalendarMY.Name = "lblCalendarMY"
        Me.lblCalendarMY.Size = New System.Drawing.Size(293, 38)
        Me.lblCalendarMY.TabIndex = 63
        Me.lblCalendarMY.Text = "..."
        Me.lblCalendarMY.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 7
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.32!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblSun, 6, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblSat, 5, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblFri, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblThu, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblWed, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblTue, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblMon, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 45)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(369, 26)
        Me.TableLayoutPanel1.TabIndex = 62
        '
        'lblSun
        '
        Me.lblSun.AutoSize = True
        Me.lblSun.BackColor = System.Drawing.Color.Transparent
        Me.lblSun.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSun.Location = New System.Drawing.Point(315, 0)
        Me.lblSun.Name = "lblSun"
        Me.lblSun.Size = New System.Drawing.Size(51, 26)
        Me.lblSun.TabIndex = 35
        Me.lblSun.Text = "Sun"
        Me.lblSun.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSat
        '
        Me.lblSat.AutoSize = True
        Me.lblSat.BackColor = System.Drawing.Color.Transparent
        Me.lblSat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSat.Location = New System.Drawing.Point(263, 0)
        Me.lblSat.Name = "lblSat"
        Me.lblSat.Size = New System.Drawing.Size(46, 26)
        Me.lblSat.TabIndex = 34
        Me.lblSat.Text = "Sat"
        Me.lblSat.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFri
        '
        Me.lblFri.AutoSize = True
        Me.lblFri.BackColor = System.Drawing.Color.Transparent
        Me.lblFri.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblFri.Location = New System.Drawing.Point(211, 0)
        Me.lblFri.Name = "lblFri"
        Me.lblFri.Size = New System.Drawing.Size(46, 26)
        Me.lblFri.TabIndex = 33
        Me.lblFri.Text = "Fri"
        Me.lblFri.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblThu
        '
        Me.lblThu.AutoSize = True
        Me.lblThu.BackColor = System.Drawing.Color.Transparent
        Me.lblThu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblThu.Location = New System.Drawing.Point(159, 0)
        Me.lblThu.Name = "lblThu"
        Me.lblThu.Size = New System.Drawing.Size(46, 26)
        Me.lblThu.TabIndex = 32
        Me.lblThu.Text = "Thu"
        Me.lblThu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblWed
        '
        Me.lblWed.AutoSize = True
        Me.lblWed.BackColor = System.Drawing.Color.Transparent
        Me.lblWed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblWed.Location = New System.Drawing.Point(107, 0)
        Me.lblWed.Name = "lblWed"
        Me.lblWed.Size = New System.Drawing.Size(46, 26)
        Me.lblWed.TabIndex = 31
        Me.lblWed.Text = "Wed"
        Me.lblWed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTue
        '
        Me.lblTue.AutoSize = True
        Me.lblTue.BackColor = System.Drawing.Color.Transparent
        Me.lblTue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTue.Location = New System.Drawing.Point(55, 0)
        Me.lblTue.Name = "lblTue"
        Me.lblTue.Size = New System.Drawing.Size(46, 26)
        Me.lblTue.TabIndex = 30
        Me.lblTue.Text = "Tue"
        Me.lblTue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMon
        '
        Me.lblMon.AutoSize = True
        Me.lblMon.BackColor = System.Drawing.Color.Transparent
        Me.lblMon.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMon.Location = New System.Drawing.Point(3, 0)
        Me.lblMon.Name = "lblMon"
        Me.lblMon.Size = New System.Drawing.Size(46, 26)
        Me.lblMon.TabIndex = 29
        Me.lblMon.Text = "Mon"
        Me.lblMon.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grdCalendar
        '
        Me.grdCalendar.AllowUserToAddRows = False
        Me.grdCalendar.AllowUserToDeleteRows = False
        Me.grdCalendar.AllowUserToResizeColumns = False
        Me.grdCalendar.AllowUserToResizeRows = False
        Me.grdCalendar.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.grdCalendar.BackgroundColor = System.Drawing.SystemColors.HighlightText
        Me.grdCalendar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grdCalendar.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.grdCalendar.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        Me.grdCalendar.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdCalendar.ColumnHeadersVisible = False
        Me.grdCalendar.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sunday, Me.Moday, Me.Tuesday, Me.Wednesday, Me.Thursday, Me.Friday, Me.Saturday})
        Me.grdCalendar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdCalendar.Location = New System.Drawing.Point(6, 71)
        Me.grdCalendar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grdCalendar.MinimumSize = New System.Drawing.Size(117, 131)
        Me.grdCalendar.Name = "grdCalendar"
        Me.grdCalendar.ReadOnly = True
        Me.grdCalendar.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Open Sans", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Desktop
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdCalendar.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.grdCalendar.RowHeadersVisible = False
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle10.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.LightCyan
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.Color.Black
        Me.grdCalendar.RowsDefaultCellStyle = DataGridViewCellStyle10
        Me.grdCalendar.RowTemplate.Height = 28
        Me.grdCalendar.RowTemplate.ReadOnly = True
        Me.grdCalendar.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.grdCalendar.Size = New System.Drawing.Size(369, 197)
        Me.grdCalendar.TabIndex = 61
        '
        'sunday
        '
        Me.sunday.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.sunday.HeaderText = "Sun"
        Me.sunday.Name = "sunday"
        Me.sunday.ReadOnly = True
        Me.sunday.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.sunday.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.sunday.ToolTipText = "Sunday"
        '
        'Moday
        '
        Me.Moday.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Moday.HeaderText = "Mon"
        Me.Moday.Name = "Moday"
        Me.Moday.ReadOnly = True
        Me.Moday.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Moday.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Moday.ToolTipText = "Monday"
        '
        'Tuesday
        '
        Me.Tuesday.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Tuesday.HeaderText = "Tue"
        Me.Tuesday.Name = "Tuesday"
        Me.Tuesday.ReadOnly = True
        Me.Tuesday.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Tuesday.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Tuesday.ToolTipText = "Tuesday"
        '
        'Wednesday
        '
        Me.Wednesday.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Wednesday.HeaderText = "Wed"
        Me.Wednesday.Name = "Wednesday"
        Me.Wednesday.ReadOnly = True
        Me.Wednesday.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Wednesday.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Wednesday.ToolTipText = "Wednesday"
        '
        'Thursday
        '
        Me.Thursday.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Thursday.HeaderText = "Thu"
        Me.Thursday.Name = "Thursday"
        Me.Thursday.ReadOnly = True
        Me.Thursday.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Thursday.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Thursday.ToolTipText = "Thursday"
        '
        'Friday
        '
        Me.Friday.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Friday.HeaderText = "Fri"
        Me.Friday.Name = "Friday"
        Me.Friday.ReadOnly = True
        Me.Friday.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Friday.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Friday.ToolTipText = "Friday"
        '
        'Saturday
        '
        Me.Saturday.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Saturday.HeaderText = "Sat"
        Me.Saturday.Name = "Saturday"
        Me.Saturday.ReadOnly = True
        Me.Saturday.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Saturday.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Saturday.ToolTipText = "Saturday"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblCalendarMY)
        Me.Panel1.Controls.Add(Me.butBackMonth)
        Me.Panel1.Controls.Add(Me.butNextMonth)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(6, 7)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(369, 38)
        Me.Panel1.TabIndex = 64
        '
        'butBackMonth
        '
        Me.butBackMonth.Alignment = MisaRo.MetroButton.AlignmentValues.Center
        Me.butBackMonth.AlignmentOffsetX = 8
        Me.butBackMonth.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.butBackMonth.BaseColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.butBackMonth.BorderColor = System.Drawing.Color.Empty
        Me.butBackMonth.BorderShape = MisaRo.MetroButton.BorderShapeValues.Circular
        Me.butBackMonth.BorderSize = 2.0!
        Me.butBackMonth.ClickBackColor = System.Drawing.Color.Empty
        Me.butBackMonth.ClickBorderColor = System.Drawing.Color.Empty
        Me.butBackMonth.ClickForeColor = System.Drawing.Color.Empty
        Me.butBackMonth.DisabledBackColor = System.Drawing.Color.Empty
        Me.butBackMonth.DisabledBorderColor = System.Drawing.Color.Empty
        Me.butBackMonth.DisabledForeColor = System.Drawing.Color.Empty
        Me.butBackMonth.DisabledOpacity = 35.0!
        Me.butBackMonth.Dock = System.Windows.Forms.DockStyle.Left
        Me.butBackMonth.FocusBackColor = System.Drawing.Color.Empty
        Me.butBackMonth.FocusBorderColor = System.Drawing.Color.Empty
        Me.butBackMonth.FocusForeColor = System.Drawing.Color.Empty
        Me.butBackMonth.HoverBackColor = System.Drawing.Color.White
        Me.butBackMonth.HoverBorderColor = System.Drawing.Color.Empty
        Me.butBackMonth.HoverForeColor = System.Drawing.Color.Empty
        Me.butBackMonth.Icon = My.Resources.Resources.back4
        Me.butBackMonth.IconScaling = 100
        Me.butBackMonth.InvertIconColours = True
        Me.butBackMonth.Location = New System.Drawing.Point(0, 0)
        Me.butBackMonth.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.butBackMonth.Name = "butBackMonth"
        Me.butBackMonth.Selected = False
        Me.butBackMonth.Size = New System.Drawing.Size(38, 38)
        Me.butBackMonth.TabIndex = 59
        Me.butBackMonth.Text = Nothing
        '
        'butNextMonth
        '
        Me.butNextMonth.Alignment = MisaRo.MetroButton.AlignmentValues.Center
        Me.butNextMonth.AlignmentOffsetX = 8
        Me.butNextMonth.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.butNextMonth.BaseColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.butNextMonth.BorderColor = System.Drawing.Color.Empty
        Me.butNextMonth.BorderShape = MisaRo.MetroButton.BorderShapeValues.Circular
        Me.butNextMonth.BorderSize = 2.0!
        Me.butNextMonth.ClickBackColor = System.Drawing.Color.Empty
        Me.butNextMonth.ClickBorderColor = System.Drawing.Color.Empty
        Me.butNextMonth.ClickForeColor = System.Drawing.Color.Empty
        Me.butNextMonth.DisabledBackColor = System.Drawing.Color.Empty
        Me.butNextMonth.DisabledBorderColor = System.Drawing.Color.Empty
        Me.butNextMonth.DisabledForeColor = System.Drawing.Color.Empty
        Me.butNextMonth.DisabledOpacity = 35.0!
        Me.butNextMonth.Dock = System.Windows.Forms.DockStyle.Right
        Me.butNextMonth.FocusBackColor = System.Drawing.Color.Empty
        Me.butNextMonth.FocusBorderColor = System.Drawing.Color.Empty
        Me.butNextMonth.FocusForeColor = System.Drawing.Color.Empty
        Me.butNextMonth.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.butNextMonth.HoverBackColor = System.Drawing.Color.White
        Me.butNextMonth.HoverBorderColor = System.Drawing.Color.Empty
        Me.butNextMonth.HoverForeColor = System.Drawing.Color.Empty
        Me.butNextMonth.Icon = CType(resources.GetObject("butNextMonth.Icon"), System.Drawing.Image)
        Me.butNextMonth.IconScaling = 100
        Me.butNextMonth.InvertIconColours = True
        Me.butNextMonth.Location = New System.Drawing.Point(331, 0)
        Me.butNextMonth.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.butNextMonth.Name = "butNextMonth"
        Me.butNextMonth.Selected = False
        Me.butNextMonth.Size = New System.Drawing.Size(38, 38)
        Me.butNextMonth.TabIndex = 60
        Me.butNextMonth.Text = Nothing
        '
        'Calendar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.Controls.Add(Me.grdCalendar)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Open Sans", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "Calendar"
        Me.Padding = New System.Windows.Forms.Padding(6, 7, 6, 7)
        Me.Size = New System.Drawing.Size(381, 275)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.grdCalendar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents butNextMonth As MisaRo.MetroButton
    Friend WithEvents butBackMonth As MisaRo.MetroButton
    Friend WithEvents lblCalendarMY As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblSun As System.Windows.Forms.Label
    Friend WithEvents lblSat As System.Windows.Forms.Label
    Friend WithEvents lblFri As System.Windows.Forms.Label
    Friend WithEvents lblThu As System.Windows.Forms.Label
    Friend WithEvents lblWed As System.Windows.Forms.Label
    Friend WithEvents lblTue As System.Windows.Forms.Label
    Friend WithEvents lblMon As System.Windows.Forms.Label
    Friend WithEvents grdCalendar As System.Windows.Forms.DataGridView
    Friend WithEvents sunday As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Moday As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Tuesday As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Wednesday As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Thursday As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Friday As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Saturday As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

End Class
